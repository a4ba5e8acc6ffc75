Namespace Global.App
    Public NotInheritable Class NodeInnerTextReader
        Public Shared Function GetNodeText(node As Object) As String
            ' Returns the node's InnerText, converted to String on return.
            Return node.InnerText
        End Function
    End Class
End Namespace
