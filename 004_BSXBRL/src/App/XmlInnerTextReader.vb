Namespace Global.App
    Public NotInheritable Class XmlInnerTextReader
        ''' <summary>
        ''' InnerText is read late-bound and converted to String on return.
        ''' </summary>
        Public Shared Function GetText(node As Object) As String
            Return node.InnerText
        End Function
    End Class
End Namespace
