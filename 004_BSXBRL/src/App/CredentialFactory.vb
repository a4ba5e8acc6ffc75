Namespace Global.App
    Public NotInheritable Class CredentialFactory
        ''' <summary>
        ''' Both values pass through CStr. The domain is left unset, so only the user name and
        ''' password are sent.
        ''' </summary>
        Public Shared Function CreateCredential(userName As Object, password As Object) As Net.NetworkCredential
            Return New Net.NetworkCredential(CStr(userName), CStr(password))
        End Function
    End Class
End Namespace
