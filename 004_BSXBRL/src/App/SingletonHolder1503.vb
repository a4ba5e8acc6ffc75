Namespace Global.App
    Public NotInheritable Class SingletonHolder1503
        Public Shared Sub SaveDocument(document As Object, path As Object, format As Object)
            document.SaveDocument(path, format)
        End Sub
    End Class
End Namespace
