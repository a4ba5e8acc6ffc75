Namespace Global.App
    Public NotInheritable Class ChildNodeChecker
        ''' <summary>
        ''' Reads HasChildNodes, converted to Boolean on return.
        ''' </summary>
        Public Shared Function HasChildNodes(node As Object) As Boolean
            Return node.HasChildNodes
        End Function
    End Class
End Namespace
