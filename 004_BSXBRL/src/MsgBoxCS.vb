''' <summary>
''' Shows a plain message box with OK and no caption.
''' </summary>
Public Class MsgBoxCS
    Public Shared Function Show(ByVal message As String) As DialogResult
        Return MessageBox.Show(message)
    End Function
End Class
