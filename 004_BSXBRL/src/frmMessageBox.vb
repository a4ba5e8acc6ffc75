''' <summary>The message window frm_TagNotes opens through My.Forms to report a spreadsheet file it could not open.</summary>
Public Class frmMessageBox
    Inherits Form
    Public Function mb_ShowDialog(ByVal message As String) As DialogResult
        Return MessageBox.Show(message)
    End Function
End Class
