Namespace Global.App
    Public NotInheritable Class SingletonHolder1493
        Public Shared Sub AddHeader(headers As Object, name As Object, value As Object)
            headers.Add(name, value)
        End Sub
    End Class
End Namespace
