' Stand-in for the AdvancedDataGridView expand/collapse event arguments (third-party tree grid, not served here).
' The expanding/collapsing ones derive from DataGridViewCellCancelEventArgs, as some callers' handlers take that type.
Namespace AdvancedDataGridView

    Public Class ExpandingEventArgs
        Inherits DataGridViewCellCancelEventArgs
        Public ReadOnly Property Node As TreeGridNode
        Public Sub New(ByVal node As TreeGridNode)
            MyBase.New(0, node.RowIndex)
            Me.Node = node
        End Sub
    End Class

    Public Class CollapsingEventArgs
        Inherits DataGridViewCellCancelEventArgs
        Public ReadOnly Property Node As TreeGridNode
        Public Sub New(ByVal node As TreeGridNode)
            MyBase.New(0, node.RowIndex)
            Me.Node = node
        End Sub
    End Class

    Public Class ExpandedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Node As TreeGridNode
        Public Sub New(ByVal node As TreeGridNode)
            Me.Node = node
        End Sub
    End Class

    Public Class CollapsedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Node As TreeGridNode
        Public Sub New(ByVal node As TreeGridNode)
            Me.Node = node
        End Sub
    End Class

End Namespace
