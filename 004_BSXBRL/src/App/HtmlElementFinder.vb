Namespace Global.App
    Public NotInheritable Class HtmlElementFinder
        Public Shared Function GetElementsByTagName(element, tag)
            ' Searches beneath the element passed in; pass the document itself to search the whole
            ' page.
            Return element.GetElementsByTagName(tag)
        End Function
    End Class
End Namespace
