Namespace Global.App
    Public NotInheritable Class NodeAccessor
        ''' <summary>
        ''' Late-bound read of the node's Cells, returned as an untyped Object.
        ''' </summary>
        Public Shared Function GetCells(node)
            Return node.Cells
        End Function
    End Class
End Namespace
