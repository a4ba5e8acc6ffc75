Namespace Global.App
    Public NotInheritable Class SingletonHolder2984
        Public Shared Sub SetProxy(service As Object, proxy As Object)
            service.Proxy = proxy
        End Sub
    End Class
End Namespace
