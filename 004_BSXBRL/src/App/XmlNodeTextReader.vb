Namespace Global.App
    Public NotInheritable Class XmlNodeTextReader
        ''' <summary>
        ''' GetText, GetValue and Decode all return node.InnerText unchanged. Decode does no
        ''' decoding beyond what InnerText gives.
        ''' </summary>
        Public Shared Function GetText(node) As String
            Return node.InnerText
        End Function
        Public Shared Function GetValue(node) As String
            Return node.InnerText
        End Function
        Public Shared Function Decode(node) As String
            Return node.InnerText
        End Function
    End Class
End Namespace
