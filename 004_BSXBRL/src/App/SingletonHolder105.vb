Namespace Global.App
    Public NotInheritable Class SingletonHolder105
        Public Shared Function GetDefaultCredentials() As Net.ICredentials
            Return Net.CredentialCache.DefaultCredentials
        End Function
    End Class
End Namespace
