Namespace Global.App
    Public NotInheritable Class SingletonHolder407
        Public Shared Function IsElementNode(node As Object) As Boolean
            Return node IsNot Nothing AndAlso node.GetType().Name = "ElementNode"
        End Function
    End Class
End Namespace
