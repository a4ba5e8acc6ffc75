Namespace Global.App
    Public NotInheritable Class XmlDocumentFactory
        ''' <summary>
        ''' Each call returns a new, empty XmlDocument, so no instance is shared between callers.
        ''' CreateXmlDocument is identical.
        ''' </summary>
        Public Shared Function CreateDocument() As System.Xml.XmlDocument
            Return New System.Xml.XmlDocument()
        End Function
        Public Shared Function CreateXmlDocument() As System.Xml.XmlDocument
            Return New System.Xml.XmlDocument()
        End Function
    End Class
End Namespace
