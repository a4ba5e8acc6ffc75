Namespace Global.App
    Public NotInheritable Class BodyTextReader
        Public Shared Function GetText(element As Object) As String
            ' InnerText gives the element's text with the markup stripped, read by late binding.
            Return element.InnerText
        End Function
    End Class
End Namespace
