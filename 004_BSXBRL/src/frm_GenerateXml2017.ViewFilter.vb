' Sets how much of the taxonomy tree grid is shown, driven by the WebCombo1 selection. On each
' change, the node at rownode_table is fully expanded and the root node is opened. Each child of
' the root is then fully expanded or collapsed: option 0 uses IsExpandNeeded, option 1 uses
' IsCollapseNeeded, and option 2 expands every child.
Imports AdvancedDataGridView

Partial Public Class frm_GenerateXml2017
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any error, such as an index outside tgv_Taxonomy.Nodes, is shown and then yields False, the
    ''' Boolean default.
    ''' </summary>
    Private Function IsExpandNeeded(ByVal ind_row As Integer) As Boolean
        Try

            ' The trimmed name matches if the Thai marker appears anywhere in it, not only at the
            ' start.
            If Global_Base.get_String(Global_Base.EmptyUncheck(tgv_Taxonomy.Nodes(ind_row).Cells(COL_TAXONOMY_NAME).Value, "")).ToString.Trim.IndexOf("ตารางที่") >= 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Global_Base.MsgBoxError(ex)
        End Try
    End Function
    Private Function IsCollapseNeeded(ByVal ind_row As Integer) As Boolean
        Try
            ' Unlike IsExpandNeeded, this tests the untrimmed XSD name with a case-sensitive
            ' search.
            If Global_Base.get_String(Global_Base.EmptyUncheck(tgv_Taxonomy.Nodes(ind_row).Cells(COL_XSD_NAME).Value, "")).ToString.IndexOf("Table") >= 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Global_Base.MsgBoxError(ex)
        End Try
    End Function

    Private Sub OnWebComboSelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles WebCombo1.SelectedIndexChanged
        If WebCombo1.SelectedIndex = 2 Then
            SAction.expandsAll(tgv_Taxonomy.Nodes(rownode_table), True)

            For Each row1 As TreeGridNode In tgv_Taxonomy.Nodes(0).Nodes

                SAction.expandsAll(row1, True)

            Next
        ElseIf WebCombo1.SelectedIndex = 1 Then
            SAction.expandsAll(tgv_Taxonomy.Nodes(rownode_table), True)

            tgv_Taxonomy.Nodes(0).Expand()
            For Each row1 As TreeGridNode In tgv_Taxonomy.Nodes(0).Nodes
                Dim dts As DataGridViewCell = row1.Cells(COL_TAXONOMY_NAME)
                ' The tested row index comes from the leading number in the child's name cell: "12
                ' x" gives 12, and text with no number gives 0.
                If IsCollapseNeeded(CInt(Val(dts.Value))) Then
                    SAction.expandsAll(row1, True)
                Else
                    row1.Collapse()
                    ' Collapsing alone leaves inner nodes open, so expandsAll with False also
                    ' closes them.
                    SAction.expandsAll(row1, False)
                End If
            Next

        ElseIf WebCombo1.SelectedIndex = 0 Then
            SAction.expandsAll(tgv_Taxonomy.Nodes(rownode_table), True)

            tgv_Taxonomy.Nodes(0).Expand()
            For Each row1 As TreeGridNode In tgv_Taxonomy.Nodes(0).Nodes
                Dim dts As DataGridViewCell = row1.Cells(COL_TAXONOMY_NAME)
                If IsExpandNeeded(CInt(Val(dts.Value))) Then
                    SAction.expandsAll(row1, True)
                Else
                    row1.Collapse()
                    SAction.expandsAll(row1, False)
                End If
            Next

        End If

    End Sub
End Class
