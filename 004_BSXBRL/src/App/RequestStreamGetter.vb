Namespace Global.App
    Public NotInheritable Class RequestStreamGetter
        Public Shared Function GetStream(request) As IO.Stream
            ' Opens the stream that the request body is written to. It should be closed before the
            ' response is fetched.
            Return request.GetRequestStream()
        End Function
    End Class
End Namespace
