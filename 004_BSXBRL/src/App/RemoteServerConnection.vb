Imports BSXBRL
Namespace Global.App
Module RemoteServerConnection
    ''' <summary>
    ''' One private instance, created on first use and reachable only inside this module.
    ''' </summary>
    Private remoteServer As New RemoteClass.RemoteServer

End Module
End Namespace
