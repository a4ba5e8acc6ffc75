Partial Public Class Frm_CustomCalSchema
    ''' <summary>The child nodes of a node.</summary>
    Private Function GetNodeChildren(ByVal node As TreeGridNode) As TreeGridNodeCollection
        Return node.Nodes
    End Function

    ''' <summary>Redraws the taxonomy grid after the mapped nodes changed.</summary>
    Private Sub RefreshtaxonomyNode(ByVal nodes As TreeGridNodeCollection, ByVal args As Object())
        tgv_taxonomy.Refresh()
    End Sub
End Class
