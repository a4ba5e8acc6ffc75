Namespace Global.App
    Public NotInheritable Class DocumentSaver
        Public Shared Sub SaveDocument(document As Object, path As Object, format As Object)
            ' Late-bound save that passes the path and format through as given.
            document.SaveDocument(path, format)
        End Sub
    End Class
End Namespace
