Namespace Global.App
    Public NotInheritable Class RemoteInfoReader
        Public Shared Function GetRemoteInfo(manager)
            ' Returns the manager's RemoteInfo as an untyped Object.
            Return manager.RemoteInfo
        End Function
    End Class
End Namespace
