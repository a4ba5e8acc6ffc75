Namespace Global.App
    Public NotInheritable Class EditorToolbarAccessor
        ''' <summary>
        ''' Returns the editor's member named Toolbar1, read late-bound, without converting it.
        ''' </summary>
        Public Shared Function [Get](editor)
            Return editor.Toolbar1
        End Function
    End Class
End Namespace
