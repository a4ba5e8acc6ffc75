Namespace Global.App
    Public NotInheritable Class SingletonHolder3993
        Public Shared Function HasChildren(node As Object) As Boolean
            Return node.HasChildren
        End Function
    End Class
End Namespace
