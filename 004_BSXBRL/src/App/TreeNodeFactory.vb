Namespace Global.App
    Public NotInheritable Class TreeNodeFactory
        ''' <summary>
        ''' Each call returns a new node with no text and no parent; Create and CreateNode are
        ''' identical.
        ''' </summary>
        Public Shared Function Create() As TreeNode
            Return New TreeNode()
        End Function
        Public Shared Function CreateNode() As TreeNode
            Return New TreeNode()
        End Function
    End Class
End Namespace
