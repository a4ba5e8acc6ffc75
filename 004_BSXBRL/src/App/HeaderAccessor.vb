Namespace Global.App
    Public NotInheritable Class HeaderAccessor
        Public Shared Function GetHeaders(request)
            ' Returns the request's header collection late-bound and unchanged.
            Return request.Headers
        End Function
    End Class
End Namespace
