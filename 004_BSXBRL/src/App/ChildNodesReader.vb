Namespace Global.App
    Public NotInheritable Class ChildNodesReader
        ''' <summary>
        ''' Returns the node's ChildNodes collection as Object.
        ''' </summary>
        Public Shared Function GetChildNodes(node As Object) As Object
            Return node.ChildNodes
        End Function
    End Class
End Namespace
