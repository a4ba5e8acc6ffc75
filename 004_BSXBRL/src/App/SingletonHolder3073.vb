Namespace Global.App
    Public NotInheritable Class SingletonHolder3073
        Public Shared Sub SetProxy(client As Object, proxy As Object)
            client.Proxy = proxy
        End Sub
    End Class
End Namespace
