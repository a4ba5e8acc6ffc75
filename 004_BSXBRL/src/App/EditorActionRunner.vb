Namespace Global.App
    ''' <summary>
    ''' Prepare, Activate and Apply each only move focus to the editor; Paste is the only method
    ''' here that changes content, pasting into the editor.
    ''' </summary>
    Public NotInheritable Class EditorActionRunner
        Public Shared Sub Prepare(editor As Object)
            editor.Focus()
        End Sub
        Public Shared Sub Activate(editor As Object)
            editor.Focus()
        End Sub
        Public Shared Sub Apply(editor As Object)
            editor.Focus()
        End Sub
        Public Shared Sub Paste(editor As Object)
            editor.Paste()
        End Sub
    End Class
End Namespace
