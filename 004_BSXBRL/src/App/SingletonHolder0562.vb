Namespace Global.App
    Public NotInheritable Class SingletonHolder0562
        Public Shared Function HasChildNodes(node As Object) As Boolean
            Return node.HasChildNodes
        End Function
    End Class
End Namespace
