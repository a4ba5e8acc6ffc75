' Changing the period choice in WebCombo1 reshapes the tgv_Taxonomy tree grid. The selected index
' picks which top-level root (1, 2 or 3) is folded shut, and which test (none, getSuperP or
' getSuperP2) decides which sections under root 0 open or close. Each section is judged by the
' numeric value of its sAttrib cell.
Imports AdvancedDataGridView

Partial Public Class frm_GenerateXml2012_14
    Inherits System.Windows.Forms.Form

    Private Sub ApplyPeriodSelection(ByVal e As Object, ByVal f As EventArgs) Handles WebCombo1.SelectedIndexChanged
        If WebCombo1.SelectedIndex = 0 Then
            ' For index 0, only root 1 and the children of root 0 are folded, and roots 2 and 3
            ' keep their state.
            Call SAction.expandsAll(tgv_Taxonomy.Nodes(1), False)
            ' Index 0 collapses every section and the nodes under it, with no attribute check.
            For Each oNode As TreeGridNode In tgv_Taxonomy.Nodes(0).Nodes
                Call SAction.expandsAll(oNode, False)

            Next
        ElseIf WebCombo1.SelectedIndex = 1 Then
            Call SAction.expandsAll(tgv_Taxonomy.Nodes(2), False)
            ' Root 0 is opened first, so the sections expanded below become visible.
            tgv_Taxonomy.Nodes(0).Expand()
            For Each oNode As TreeGridNode In tgv_Taxonomy.Nodes(0).Nodes

                ' Val turns the sAttrib text into a number before the test, so "12abc" gives 12
                ' and empty or non-numeric text gives 0.
                If getSuperP(Val(oNode.Cells(tgv_Taxonomy.Columns("sAttrib").Index).Value)) Then
                    Call SAction.expandsAll(oNode, True)
                Else
                    ' Sections lacking the chosen period attribute are collapsed together with
                    ' every node under them.
                    oNode.Collapse()
                    Call SAction.expandsAll(oNode, False)
                End If
            Next
        ElseIf WebCombo1.SelectedIndex = 2 Then
            ' This follows the index 1 pattern, but root 3 is folded and getSuperP2 makes the
            ' decision.
            Call SAction.expandsAll(tgv_Taxonomy.Nodes(3), False)
            tgv_Taxonomy.Nodes(0).Expand()
            For Each oNode As TreeGridNode In tgv_Taxonomy.Nodes(0).Nodes

                If getSuperP2(Val(oNode.Cells(tgv_Taxonomy.Columns("sAttrib").Index).Value)) Then
                    Call SAction.expandsAll(oNode, True)
                Else
                    oNode.Collapse()
                    Call SAction.expandsAll(oNode, False)
                End If
            Next
        End If
    End Sub
End Class
