Namespace Global.App
    Public NotInheritable Class ResponseFetcher
        Public Shared Function GetResponse(request As Object) As Object
            ' For a WebRequest, GetResponse sends the request and waits until the reply arrives.
            Return request.GetResponse()
        End Function
    End Class
End Namespace
