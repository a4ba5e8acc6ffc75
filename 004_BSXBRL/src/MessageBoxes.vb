''' <summary>
''' Shows a status or error text the database call left behind.
''' </summary>
Module MessageBoxes
    Public Function MsgBox_CnfSaveFalse(ByVal message As String) As DialogResult
        Return MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Function

    Public Function MsgrWRN(ByVal message As String) As DialogResult
        Return MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Function

    Public Sub MSGError(ByVal message As String)
        MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
End Module
