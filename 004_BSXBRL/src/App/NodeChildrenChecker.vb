Namespace Global.App
    Public NotInheritable Class NodeChildrenChecker
        ''' <summary>
        ''' Late-bound read of HasChildren, converted to Boolean on return.
        ''' </summary>
        Public Shared Function HasChildren(node As Object) As Boolean
            Return node.HasChildren
        End Function
    End Class
End Namespace
