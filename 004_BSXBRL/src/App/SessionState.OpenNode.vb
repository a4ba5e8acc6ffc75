Namespace Global.App
Partial Module SessionState
    ''' <summary>
    ''' Opens the tagging window on the node with this id, the way Frm_ErrReport opens it for a
    ''' tagging error: a new window moves to the node when it loads, an open one is brought forward.
    ''' </summary>
    Public Sub OpenNode(ByVal id As Integer)
        If FormRegistry.NewTagging1Form Is Nothing OrElse FormRegistry.NewTagging1Form.IsDisposed Then
            FormRegistry.NewTagging1Form = New Global.BSXBRL.frm_NewTagging1
            FormRegistry.NewTagging1Form.MdiParent = FormRegistry.MainForm
        End If
        FormRegistry.NewTagging1Form.MoveFocusToNode = id
        FormRegistry.NewTagging1Form.Show()
        FormRegistry.NewTagging1Form.Focus()
    End Sub
End Module
End Namespace
