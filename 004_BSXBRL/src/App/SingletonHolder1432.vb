Namespace Global.App
    Public NotInheritable Class SingletonHolder1432
        Public Shared Sub SetCredentials(proxy As Object, credentials As Object)
            proxy.Credentials = credentials
        End Sub
    End Class
End Namespace
