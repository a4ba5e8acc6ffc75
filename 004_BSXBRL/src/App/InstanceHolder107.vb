Namespace Global.App
    Public NotInheritable Class InstanceHolder107
        Public Shared Function GetRemoteInfo(manager)
            Return manager.RemoteInfo
        End Function
    End Class
End Namespace
