Namespace Global.App
    Public NotInheritable Class NodeKeyProvider
        Public Shared Function GetText(node) As String
            ' Returns the node's Text, not its Name.
            Return node.Text
        End Function
    End Class
End Namespace
