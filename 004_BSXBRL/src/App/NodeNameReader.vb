Namespace Global.App
    Public NotInheritable Class NodeNameReader
        Public Shared Function GetName(node) As String
            ' Late-bound read of the node's Name, converted to String.
            Return node.Name
        End Function
    End Class
End Namespace
