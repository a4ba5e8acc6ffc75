Namespace Global.App
    Public NotInheritable Class SingletonHolder0333
        Public Shared Sub SetProperty(request As Object, contentType As Object)
            request.ContentType = contentType
        End Sub
    End Class
End Namespace
