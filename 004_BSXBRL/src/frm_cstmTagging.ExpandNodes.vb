' Walks the taxonomy grid depth-first, passing each visited node to OnNodeExpanding and descending
' only into expanded nodes.
Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form

#Region "   TaxonOmy   "
    ''' <summary>
    ''' With no argument the walk starts at the grid's top-level nodes; given a node, it handles
    ''' that node's children.
    ''' </summary>
    Private Sub RaiseExpandingForNodes(Optional ByVal e As AdvancedDataGridView.TreeGridNode = Nothing)
        If e IsNot Nothing Then
            For Each t As AdvancedDataGridView.TreeGridNode In e.Nodes
                Me.OnNodeExpanding(Nothing, New AdvancedDataGridView.ExpandingEventArgs(t))
                ' Expanded is read after OnNodeExpanding runs, so children of collapsed nodes are
                ' never visited.
                If t.Expanded Then
                    Call RaiseExpandingForNodes(t)
                End If
            Next
        Else
            For Each i As AdvancedDataGridView.TreeGridNode In tgv_Taxonomy.Nodes
                Me.OnNodeExpanding(Nothing, New AdvancedDataGridView.ExpandingEventArgs(i))
                If i.Expanded Then
                    Call RaiseExpandingForNodes(i)
                End If
            Next
        End If
    End Sub
#End Region

End Class
