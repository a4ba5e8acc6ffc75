Namespace Global.App
    Public NotInheritable Class XmlTextLoader
        ''' <summary>
        ''' LoadXml and LoadDocument both call LoadXml on document with the same xml text.
        ''' </summary>
        Public Shared Sub LoadXml(document As Object, xml As Object)
            document.LoadXml(xml)
        End Sub
        Public Shared Sub LoadDocument(document As Object, xml As Object)
            document.LoadXml(xml)
        End Sub
    End Class
End Namespace
