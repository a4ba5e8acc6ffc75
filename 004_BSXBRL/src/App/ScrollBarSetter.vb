Namespace Global.App
    Public NotInheritable Class ScrollBarSetter
        ''' <summary>
        ''' Assigns the scroll bar setting to the editor's ScrollBars member at run time.
        ''' </summary>
        Public Shared Sub Apply(editor As Object, scrollBars As Object)
            editor.ScrollBars = scrollBars
        End Sub
    End Class
End Namespace
