Namespace Global.App
    Public NotInheritable Class ToolStripAccessor
        ''' <summary>
        ''' Reads the editor's EditorToolStripItems late-bound and returns it unchanged.
        ''' </summary>
        Public Shared Function GetItems(editor)
            Return editor.EditorToolStripItems
        End Function
    End Class
End Namespace
