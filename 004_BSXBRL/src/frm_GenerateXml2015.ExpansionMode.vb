' Sets the expansion state of the taxonomy tree grid when Button1 is clicked, according to the
' value read from WebCombo1. Each branch first acts on a top-level node of tgv_Taxonomy and then
' walks only that node's direct children, not deeper levels. In the second and third branches,
' each child's cell value is turned into an integer and tested with IsNodeMarked or
' CheckNodeChain. Children that fail the test are collapsed before their state is set. Each child
' enumerator is disposed in a Finally block, even if the walk throws.
Imports AdvancedDataGridView
Partial Class frm_GenerateXml2015
    Inherits System.Windows.Forms.Form

    Private Sub ApplyExpansionMode(sender As Object, e As System.EventArgs) Handles Button1.Click
        Dim rootEnumerator As IEnumerator(Of TreeGridNode) = Nothing, markedEnumerator As IEnumerator(Of TreeGridNode) = Nothing
        Dim node As TreeGridNode
        Dim chainEnumerator As IEnumerator(Of TreeGridNode) = Nothing
        ' The branches are tested in order, so only the first one that matches runs. A combo value
        ' that matches none of them leaves the tree unchanged.
        If AppHelpers.ComboSelectedIndexReader.GetValue(WebCombo1) = AppHelpers.EnumLookup.GetInt(573592) Then
            AppHelpers.TreeNodeExpander.SetState(tgv_Taxonomy.Nodes(AppHelpers.EnumLookup.GetInt(573596)), AppHelpers.EnumLookup.GetInt(573600) <> 0)
            Try
                ' In this branch every direct child gets the same looked-up flag, with no per-node
                ' test.
                rootEnumerator = tgv_Taxonomy.Nodes(AppHelpers.EnumLookup.GetInt(573604)).Nodes.GetEnumerator()
                While AppHelpers.EnumeratorMoveNext.MoveNext(rootEnumerator)
                    AppHelpers.TreeNodeExpander.SetState(AppHelpers.EnumeratedNodeReader.GetCurrent(rootEnumerator), AppHelpers.EnumLookup.GetInt(573608) <> 0)
                End While
            Finally
                If rootEnumerator IsNot Nothing Then
                    AppHelpers.ComponentCleaner.DisposeUtil(rootEnumerator)
                End If
            End Try
        ElseIf AppHelpers.ComboSelectedIndexReader.GetValue(WebCombo1) = AppHelpers.EnumLookup.GetInt(573612) Then
            AppHelpers.TreeNodeExpander.SetState(tgv_Taxonomy.Nodes(AppHelpers.EnumLookup.GetInt(573616)), AppHelpers.EnumLookup.GetInt(573620) <> 0)
            ' The top node is expanded explicitly here, so its children are shown before each one
            ' is tested.
            Dim rootExpanded As Boolean = tgv_Taxonomy.Nodes(AppHelpers.EnumLookup.GetInt(573624)).Expand()
            Try
                markedEnumerator = tgv_Taxonomy.Nodes(AppHelpers.EnumLookup.GetInt(573628)).Nodes.GetEnumerator()
                While AppHelpers.EnumeratorMoveNext.MoveNext(markedEnumerator)
                    node = AppHelpers.EnumeratedNodeReader.GetCurrent(markedEnumerator)
                    Dim cells As Object = AppHelpers.NodeAccessor.GetCells(node)
                    ' The argument array's size and the slot filled come from the lookup, so the
                    ' late-bound cell read depends on those values staying consistent.
                    Dim args As Object() = New Object(AppHelpers.EnumLookup.GetInt(573632) - 1) {}
                    args(AppHelpers.EnumLookup.GetInt(573636)) = AppHelpers.EnumLookup.GetInt(573640)
                    ' The cell value is unwrapped, converted to Double, made whole and then cast
                    ' with CInt. For example, a cell holding "7" becomes 7.0 and then 7 before
                    ' IsNodeMarked sees it. A non-numeric cell would fail at the Double conversion
                    ' and end the loop through the Finally.
                    If IsNodeMarked(CInt(AppHelpers.IntegerConverter.ToWhole(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(cells, args, Nothing)))))) Then
                        AppHelpers.TreeNodeExpander.SetState(node, AppHelpers.EnumLookup.GetInt(573644) <> 0)
                    Else
                        ' Collapse runs before SetState, so an unmarked node's own children are
                        ' folded away whatever flag SetState then applies.
                        Dim collapsed As Boolean = node.Collapse()
                        AppHelpers.TreeNodeExpander.SetState(node, AppHelpers.EnumLookup.GetInt(573648) <> 0)
                    End If
                End While
            Finally
                If markedEnumerator IsNot Nothing Then
                    AppHelpers.ComponentCleaner.DisposeUtil(markedEnumerator)
                End If
            End Try
        ElseIf AppHelpers.ComboSelectedIndexReader.GetValue(WebCombo1) = 0 Then
            AppHelpers.TreeNodeExpander.SetState(tgv_Taxonomy.Nodes(AppHelpers.EnumLookup.GetInt(573652)), AppHelpers.EnumLookup.GetInt(573656) <> 0)
            Dim topExpanded As Boolean = tgv_Taxonomy.Nodes(AppHelpers.EnumLookup.GetInt(573660)).Expand()
            Try
                chainEnumerator = tgv_Taxonomy.Nodes(AppHelpers.EnumLookup.GetInt(573664)).Nodes.GetEnumerator()
                While AppHelpers.EnumeratorMoveNext.MoveNext(chainEnumerator)
                    Dim childNode As TreeGridNode = AppHelpers.EnumeratedNodeReader.GetCurrent(chainEnumerator)
                    Dim childCells As Object = AppHelpers.NodeAccessor.GetCells(childNode)
                    Dim childArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(573668) - 1) {}
                    childArgs(AppHelpers.EnumLookup.GetInt(573672)) = AppHelpers.EnumLookup.GetInt(573676)
                    ' This works the same way as the marked branch, except the integer read from
                    ' the cell is tested with CheckNodeChain.
                    If CheckNodeChain(CInt(AppHelpers.IntegerConverter.ToWhole(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(childCells, childArgs, Nothing)))))) Then
                        AppHelpers.TreeNodeExpander.SetState(childNode, AppHelpers.EnumLookup.GetInt(573680) <> 0)
                    Else
                        Dim childCollapsed As Boolean = childNode.Collapse()
                        AppHelpers.TreeNodeExpander.SetState(childNode, AppHelpers.EnumLookup.GetInt(573684) <> 0)
                    End If
                End While
            Finally
                ' The null check covers the case where reading the top node or getting its
                ' enumerator threw before the assignment.
                If chainEnumerator IsNot Nothing Then
                    AppHelpers.ComponentCleaner.DisposeUtil(chainEnumerator)
                End If
            End Try
        End If
    End Sub
End Class
