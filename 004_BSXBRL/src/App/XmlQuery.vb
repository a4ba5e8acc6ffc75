Namespace Global.App
    Public NotInheritable Class XmlQuery
        ''' <summary>
        ''' The late-bound result is converted to XmlNodeList, so any other result type throws.
        ''' </summary>
        Public Shared Function SelectNodes(node, xpath) As Xml.XmlNodeList
            Return node.SelectNodes(xpath)
        End Function
    End Class
End Namespace
