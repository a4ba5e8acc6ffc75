Namespace Global.App
    Public NotInheritable Class BrowserDocumentReader
        Public Shared Function GetDocument(browser As Object) As Object
            ' Reads Document by late binding on each call, so it reflects whatever page is loaded
            ' at that moment.
            Return browser.Document
        End Function
    End Class
End Namespace
