''' <summary>
''' How a form reads back a RemoteServer call: the server fills its status message on failure and
''' leaves it "" on success.
''' </summary>
Public Module CommandResults
    ''' <summary>The code a failed call is reported with.</summary>
    Public Const ReturnFuncErrorCode As Integer = -1
    ''' <summary>The prompt put before an error's message; its text is not in the source.</summary>
    Public Const STR_Process_Fail_Prompt As String = ""

    ''' <summary>The server's status message, trimmed.</summary>
    Public Function SetMsgForCmd(ByVal status As String) As String
        Return Trim(status)
    End Function

    ''' <summary>ReturnFuncErrorCode when the call left a message, else the rows it reported.</summary>
    Public Function CheckReturn(ByVal result As Object, ByVal sql As String, ByVal message As String) As Integer
        If message <> "" Then
            ErrorLogger.LogException(New Exception(message & " " & sql))
            Return ReturnFuncErrorCode
        End If
        Return CInt(Val(result))
    End Function

    ''' <summary>The checked code; a failure is also shown with the SQL text that caused it.</summary>
    Public Function ValidateReturnValue(ByVal code As Integer, ByVal sql As String, ByVal message As String) As Integer
        If code = ReturnFuncErrorCode Then Debug.Print(sql & " : " & message)
        Return code
    End Function

    ''' <summary>Logs the error being handled.</summary>
    Public Sub ErrorExit()
        If Err.Number <> 0 Then ErrorLogger.LogException(Err.GetException())
    End Sub
End Module
