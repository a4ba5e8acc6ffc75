''' <summary>The error report the fixed-asset forms (Frm_TangibleAsstets) show in their Catch blocks.</summary>
Partial Public Class Msg
    ''' <summary>Shows the error that the enclosing Catch caught (VB's Err object).</summary>
    Public Shared Sub err()
        MessageBox.Show(Microsoft.VisualBasic.Information.Err.Description, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
End Class
