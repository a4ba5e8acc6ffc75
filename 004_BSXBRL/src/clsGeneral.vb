''' <summary>
''' General shared state and helpers, written from their callers: the current and prior sub-currency
''' contexts frm_cstmTagging fetches with, and the close frm_Main runs before it re-opens its connection.
''' </summary>
Public NotInheritable Class clsGeneral
    Public Shared gsubCurr As String
    Public Shared grsubCurr As String

    ''' <summary>Closes the remote server's open connection (AppSettings.Connection); the caller re-opens it.</summary>
    Public Shared Sub ConnClose()
        Dim remoteServer As New RemoteClass.RemoteServer()
        remoteServer.CloseConnections(App.AppSettings.Connection)
    End Sub
End Class
