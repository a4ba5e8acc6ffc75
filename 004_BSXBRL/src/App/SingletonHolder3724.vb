Namespace Global.App
    Public NotInheritable Class SingletonHolder3724
        Public Shared Sub SetMethod(request As Object, method As Object)
            request.Method = method
        End Sub
    End Class
End Namespace
