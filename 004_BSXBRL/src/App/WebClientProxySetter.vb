Namespace Global.App
    Public NotInheritable Class WebClientProxySetter
        Public Shared Sub SetProxy(client As Object, proxy As Object)
            ' Sends the client's later requests through the proxy, and Nothing means no proxy is
            ' used.
            client.Proxy = proxy
        End Sub
    End Class
End Namespace
