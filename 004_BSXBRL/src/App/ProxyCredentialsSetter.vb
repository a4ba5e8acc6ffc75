Namespace Global.App
    Public NotInheritable Class ProxyCredentialsSetter
        Public Shared Sub SetCredentials(proxy As Object, credentials As Object)
            ' Assigns the credentials to the proxy through late binding.
            proxy.Credentials = credentials
        End Sub
    End Class
End Namespace
