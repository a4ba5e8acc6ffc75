Namespace Global.App
    Public NotInheritable Class DocumentBodyReader
        Public Shared Function GetBody(document)
            ' Late-bound read of the document's body.
            Return document.Body
        End Function
    End Class
End Namespace
