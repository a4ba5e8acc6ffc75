Namespace Global.App
    Public NotInheritable Class RequestMethodSetter
        Public Shared Sub SetMethod(request As Object, method As Object)
            ' Sets Method, for example "POST", before the request is sent.
            request.Method = method
        End Sub
    End Class
End Namespace
