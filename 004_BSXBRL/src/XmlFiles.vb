Imports System.Xml

''' <summary>Makes an XML document and loads a settings file into it.</summary>
Public NotInheritable Class se
    Public Shared Function createXMLDoc() As XmlDocument
        Return New XmlDocument()
    End Function
    Public Shared Sub readx(ByVal doc As XmlDocument, ByVal path As String)
        doc.Load(path)
    End Sub
End Class

''' <summary>Reads the text of a named element of a loaded settings document ("" when it is absent).</summary>
Public NotInheritable Class xnh
    Public Shared Function readxml(ByVal doc As XmlDocument, ByVal name As String) As String
        Dim nodes As XmlNodeList = doc.GetElementsByTagName(name)
        Return If(nodes.Count > 0, nodes(0).InnerText, "")
    End Function
End Class

''' <summary>The nodes an XPath selects in a document.</summary>
Public NotInheritable Class XmlDataExtractor
    Public Shared Function GetValueByXpath(ByVal doc As XmlDocument, ByVal xpath As String) As XmlNodeList
        Return doc.SelectNodes(xpath)
    End Function
End Class
