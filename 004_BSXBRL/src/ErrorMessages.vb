''' <summary>Error text of exceptions and of the remote server's status message, shown or logged.</summary>
Public Module ErrorMessages
    Public Function GetExceptionDetail(ByVal ex As Exception) As String
        Return ex.Message
    End Function
    Public Function GetExceptionString(ByVal ex As Exception) As String
        Return ex.Message
    End Function
    Public Function GetExceptionDetails(ByVal ex As Exception) As String
        Return ex.Message & " " & ex.StackTrace
    End Function
    ''' <summary>The server's status message; "" when the call went well.</summary>
    Public Function getMessage(ByVal status As String) As String
        Return Trim(status)
    End Function
    Public Function getErrMessage(ByVal status As String) As DialogResult
        Return MessageBox.Show(status, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Function
    Public Sub LogException(ByVal ex As Exception)
        ErrorLogger.LogException(ex)
    End Sub
    Public Function LogAndShowMsg(ByVal message As String) As DialogResult
        ErrorLogger.LogException(New Exception(message))
        Return MessageBox.Show(message, Application.ProductName)
    End Function
End Module
