''' <summary>
''' The help window notes tagging opens as a dialog (frm_TagNotes ShowHelp).
''' </summary>
Public Class frm_help
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Text = "Help"
        Me.StartPosition = FormStartPosition.CenterParent
    End Sub
End Class
