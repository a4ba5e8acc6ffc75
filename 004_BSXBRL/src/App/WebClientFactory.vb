Namespace Global.App
    Public NotInheritable Class WebClientFactory
        ''' <summary>
        ''' Each call returns a new client, which the caller must dispose.
        ''' </summary>
        Public Shared Function CreateWebClient() As Net.WebClient
            Return New Net.WebClient()
        End Function
    End Class
End Namespace
