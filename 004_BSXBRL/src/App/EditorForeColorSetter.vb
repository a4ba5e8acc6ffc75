Namespace Global.App
    Public NotInheritable Class EditorForeColorSetter
        ''' <summary>
        ''' Sets EditorForeColor late-bound, unlike ForeColorSetter, which sets a control's
        ''' ForeColor.
        ''' </summary>
        Public Shared Sub Apply(editor As Object, color As Object)
            editor.EditorForeColor = color
        End Sub
    End Class
End Namespace
