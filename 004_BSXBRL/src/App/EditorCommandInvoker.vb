Namespace Global.App
    ''' <summary>
    ''' Copy and CopySelection both call the editor's Copy; Focus only moves input focus to the
    ''' editor.
    ''' </summary>
    Public NotInheritable Class EditorCommandInvoker
        Public Shared Sub Copy(editor As Object)
            editor.Copy()
        End Sub
        Public Shared Sub CopySelection(editor As Object)
            editor.Copy()
        End Sub
        Public Shared Sub Focus(editor As Object)
            editor.Focus()
        End Sub
    End Class
End Namespace
