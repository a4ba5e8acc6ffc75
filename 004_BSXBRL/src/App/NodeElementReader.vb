Namespace Global.App
    Public NotInheritable Class NodeElementReader
        Public Shared Function GetElement(node As Object) As Object
            ' Returns whatever the caller stored in the node's Tag, untyped.
            Return node.Tag
        End Function
    End Class
End Namespace
