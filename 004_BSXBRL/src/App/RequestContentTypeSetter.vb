Namespace Global.App
    Public NotInheritable Class RequestContentTypeSetter
        Public Shared Sub SetProperty(request As Object, contentType As Object)
            ' Assigns ContentType through late binding. For a web request it has to be set before
            ' the request stream is opened.
            request.ContentType = contentType
        End Sub
    End Class
End Namespace
