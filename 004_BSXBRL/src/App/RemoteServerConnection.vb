Imports BSXBRL
Namespace Global.App
NotInheritable Class RemoteServerConnection
    ''' <summary>
    ''' One private instance, created on first use and reachable only inside this module.
    ''' </summary>
    Private Shared remoteServer As New RemoteClass.RemoteServer

    ''' <summary>True when the XBRL server answers.</summary>
    Public Shared Function IsConnected() As Boolean
        Try
            Dim name As String = remoteServer.getServerName()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function ConnectionStatus(Optional ByVal code As Object = Nothing) As Boolean
        Return IsConnected()
    End Function

    ''' <summary>True when this client works with the XBRL server (the generate forms ask before writing).</summary>
    Public Shared Function IsServerMode() As Boolean
        Return IsConnected()
    End Function
End Class
End Namespace
