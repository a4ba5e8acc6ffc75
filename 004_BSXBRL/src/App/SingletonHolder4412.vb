Namespace Global.App
    Public NotInheritable Class SingletonHolder4412
        Public Shared Sub ExtractAll(zip As Object, path As Object, action As Object)
            zip.ExtractAll(path, action)
        End Sub
    End Class
End Namespace
