''' <summary>Expands a tree-grid node and all nodes under it.</summary>
Public Module TreeExpand
    Public Sub FullExpandTreeView(ByVal node As TreeGridNode)
        node.Expand()
        For Each child As TreeGridNode In node.Nodes
            FullExpandTreeView(child)
        Next
    End Sub

    Public Sub ExpandAllNodes(ByVal node As TreeGridNode)
        FullExpandTreeView(node)
    End Sub

    ''' <summary>Expands the whole branch, or collapses the node when collapse is True.</summary>
    Public Sub ExpandAllNode(ByVal node As TreeGridNode, ByVal collapse As Boolean)
        If collapse Then
            node.Collapse()
        Else
            FullExpandTreeView(node)
        End If
    End Sub
End Module
