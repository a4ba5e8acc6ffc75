Namespace Global.App
    Public NotInheritable Class DefaultCredentialsProvider
        Public Shared Function GetDefaultCredentials() As Net.ICredentials
            ' The current Windows security context, used for integrated authentication; it is not
            ' a user name and password pair.
            Return Net.CredentialCache.DefaultCredentials
        End Function
    End Class
End Namespace
