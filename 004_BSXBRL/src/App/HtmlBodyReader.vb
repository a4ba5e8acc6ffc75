Namespace Global.App
    Public NotInheritable Class HtmlBodyReader
        Public Shared Function GetBody(document As Object) As Object
            ' Returns the document's body element as Object for late-bound use.
            Return document.Body
        End Function
    End Class
End Namespace
