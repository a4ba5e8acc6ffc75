Imports AdvancedDataGridView

Partial Public Class frm_GenerateXmlNewCi
    ''' <summary>AddTaxonomyNodes3: the filter on dt_taxonomy's identifier path, closed by the caller's "'".</summary>
    Private strWhere1 As String = "IdentifierPath = '"
    ''' <summary>AddTaxonomyNodes3: the context id a new node shows in cell 78.</summary>
    Private RowId As String = ""

    ''' <summary>AddTaxonomyNodes3: inserts a child row under node at position, holding the element id (cell 36) and the context key (cell 78).</summary>
    Private Sub InsertChildRow1(ByVal node As TreeGridNode, ByVal elementId As String, ByVal position As Integer, ByVal contextKey As String)
        Dim child As New TreeGridNode
        node.Nodes.Insert(position, child)
        child.Cells(36).Value = elementId
        child.Cells(78).Value = contextKey
        child.Tag = elementId
    End Sub

    ''' <summary>BuildTaxonomyNodes: the axis step; adds the children of parentKey under node through BuildTaxonomyNodes.</summary>
    Private Sub AddTaxonomyNodes(ByVal node As TreeGridNode, ByVal parentKey As Integer, ByVal table As DataTable, ByVal parentText As String, ByVal depth As Integer, ByVal parentLevel As Integer, ByVal sheetName As String, ByVal filterKey As String)
        BuildTaxonomyNodes(node, parentKey, table, depth, parentLevel, sheetName, filterKey)
    End Sub
End Class
