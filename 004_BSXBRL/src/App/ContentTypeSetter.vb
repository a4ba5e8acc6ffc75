Namespace Global.App
    Public NotInheritable Class ContentTypeSetter
        ''' <summary>
        ''' Sets the request's ContentType by late binding at run time.
        ''' </summary>
        Public Shared Sub SetContentType(request, contentType)
            request.ContentType = contentType
        End Sub
    End Class
End Namespace
