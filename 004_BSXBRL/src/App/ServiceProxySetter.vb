Namespace Global.App
    Public NotInheritable Class ServiceProxySetter
        ''' <summary>
        ''' Assigns the proxy to the service's Proxy member, looked up at run time.
        ''' </summary>
        Public Shared Sub SetProxy(service As Object, proxy As Object)
            service.Proxy = proxy
        End Sub
    End Class
End Namespace
