Namespace Global.App
    Public NotInheritable Class NodeIdReader
        Public Shared Function GetId(node As Object) As String
            ' Late-bound read of the node's Id, converted to String.
            Return node.Id
        End Function
    End Class
End Namespace
