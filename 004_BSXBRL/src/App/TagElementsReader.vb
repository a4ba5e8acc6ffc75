Namespace Global.App
    ''' <summary>
    ''' Returns the document's elements that have the given tag name. On an XmlDocument, "*" matches
    ''' every element.
    ''' </summary>
    Public NotInheritable Class TagElementsReader
        Public Shared Function GetElementsByTagName(document As Object, tagName As Object) As Object
            Return document.GetElementsByTagName(tagName)
        End Function
    End Class
End Namespace
