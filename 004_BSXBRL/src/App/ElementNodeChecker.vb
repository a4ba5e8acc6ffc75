Namespace Global.App
    Public NotInheritable Class ElementNodeChecker
        Public Shared Function IsElementNode(node As Object) As Boolean
            ' Checks the type's short name only, so an ElementNode from any namespace matches;
            ' AndAlso makes Nothing return False.
            Return node IsNot Nothing AndAlso node.GetType().Name = "ElementNode"
        End Function
    End Class
End Namespace
