' Builds the taxonomy tree grid recursively from a flat element table, with one grid node for each
' row that points to its parent through Parent_Id. Each node's cells are filled from the element
' row, from a data-type row in ds, and from the dimension, domain, standard label and validation
' tables. Every added element is also written as a row in dt_taxonomy, numbered by _nodeCounter.
' The first index path seen for each element is kept in ht_TaxonomyNodePath and _nodeIndexPaths. A
' repeated element is logged to _keyBuilder instead.
Imports System.Text

Partial Public Class frm_TagTrial
    Inherits Form

    ''' <summary>
    ''' Adds the rows of dtbl whose Parent_Id equals SelectedItemIndex under node, then recurses
    ''' into each one. For example, a row with Element_Id 10 is added and then becomes the parent
    ''' for the Parent_Id = 10 rows. i_Element_Id, Role_Text and SubRole_text are passed down
    ''' unchanged.
    ''' </summary>
    Private Sub LoadTaxonomyNodes(ByVal node As AdvancedDataGridView.TreeGridNode, ByVal SelectedItemIndex As Integer, _
                                    ByVal dtbl As DataTable, ByVal i_Element_Id As Integer, Optional ByVal i_Level_Type As Integer = 0, _
                                    Optional ByVal Role_Text As String = "", Optional ByVal SubRole_text As String = "")
        ' A parent with no child rows takes the Else branch, so every leaf reached by the
        ' recursion is filled through fnc_FillGrid instead.
        If dtbl.Select("Parent_Id = " & CStr(SelectedItemIndex)).Length > 0 Then

            For Each dr As DataRow In dtbl.Select("Parent_Id = " & CStr(SelectedItemIndex))
                ' An exception anywhere in a row stops that row's remaining steps and is
                ' swallowed. The node may stay in the grid partly filled, and the loop moves on to
                ' the next sibling.
                Try
                    Dim n As AdvancedDataGridView.TreeGridNode = node.Nodes.Add(CStr(Trim(dr("Element_Name"))))
                    ' Nodes.Add appends, so the last node in the collection is the one just
                    ' created.
                    Dim CurrentNode As AdvancedDataGridView.TreeGridNode = node.Nodes(node.Nodes.Count - 1)
                    CurrentNode.Cells(ColumnIndex.Lable).Value = GeneralProcedure.GetLabelName("1")
                    Dim c As Boolean = CBool(CurrentNode.Cells(ColumnIndex.Selected).Value)
                    If c = True Then
                        CurrentNode.Cells(ColumnIndex.Selected).Value = CellSeltion(CurrentNode.Cells(ColumnIndex.Selected).Value)
                    End If
                    Dim str_Role As String = CurrentNode.Cells(ColumnIndex.Role).Value
                    str_Role = GetTextFromCombo(CStr(cmb_Role.ComboBox.SelectedItem), CStr(dr("Element_Name")))

                    CurrentNode.Cells(ColumnIndex.Element).Value = CStr(Trim(dr("Element_Name")))

                    ' The type-dependent cells are set only when a ds row has an Id equal to the
                    ' element's Data_type. Rounding is set either way.
                    If ds.Select("Id = " & CStr(dr("Data_type")), "").Length > 0 Then
                        Dim dr_DataType As DataRow = ds.Select("Id = " & CStr(dr("Data_type")), "")(0)
                        ' FindString returns the first combo item that starts with the cleaned
                        ' type name, or -1 when none does. So a match at index 3 selects item 3,
                        ' and no match falls back to item 0.
                        If cmb_ItemPro.ComboBox.FindString(CommaCodeRemove(CStr(dr_DataType("Type_Name")))) = -1 Then
                            CurrentNode.Cells(ColumnIndex.InitialValue).Value = cmb_ItemPro.ComboBox.Items(0)
                        ElseIf cmb_ItemPro.ComboBox.FindString(CommaCodeRemove(CStr(dr_DataType("Type_Name")))) > -1 Then
                            CurrentNode.Cells(ColumnIndex.InitialValue).Value = cmb_ItemPro.ComboBox.Items(cmb_ItemPro.ComboBox.FindString(CommaCodeRemove(CStr(dr_DataType("Type_Name")))))
                        Else
                            CurrentNode.Cells(ColumnIndex.InitialValue).Value = cmb_ItemPro.ComboBox.Items(0)
                        End If
                        CurrentNode.Cells(ColumnIndex.Period).Value = CStr(CommaCodeRemove(dr("Period_Type")))

                        Dim str_ItemType As String = GetTextFromCombo(CommaCodeRemove(CStr(dr_DataType("Type"))), CStr(dr_DataType("Type_Name")))

                        CurrentNode.Cells(ColumnIndex.ItemType).Value = str_ItemType
                        CurrentNode.Cells(ColumnIndex.BalanceSheet).Value = CBool(dr("Balance_Type"))
                        CurrentNode.Cells(ColumnIndex.Credit).Value = CBool(CommaCodeRemove(dr("Credit_Debit")))
                        CurrentNode.Cells(ColumnIndex.Nature).Value = CBool(CStr(dr("Nature_Of_Item")))
                        CurrentNode.Cells(ColumnIndex.Print).Value = CBool(CStr(dr("Print")))
                    End If
                    CurrentNode.Cells(ColumnIndex.Rounding).Value = CommaCodeRemove(CStr(dr("Balance_Rounding")))
                    LoadNodeCellValue(CurrentNode)
                    ' Only the first grid path for an Element_Id is stored. A later occurrence
                    ' appends an "id~name~parent element" line to _keyBuilder instead, and the
                    ' stored path is kept.
                    If ht_TaxonomyNodePath.Item(CStr(CommaCodeRemove(dr("Element_Id")))) Is Nothing Then
                        ht_TaxonomyNodePath.Item(CStr(CommaCodeRemove(dr("Element_Id")))) = tgv_Taxonomy.FullIndexPath(CurrentNode)
                    Else
                        _keyBuilder = _keyBuilder.Append(CStr(String.Concat(CommaCodeRemove(dr("Element_Id")), "~",
                        CStr(dr("Element_Name")), "~", _
                        CStr(node.Cells(ColumnIndex.Element).Value), vbCrLf)))
                    End If
                    ' Every matching dimension id is appended straight onto the cell text with no
                    ' separator. The Domain loop below does the same.
                    For Each dr_Dimensions As DataRow In MainDataSet.Tables("MST_DIMENSION").Select("X_ELEMENT_ID = " & _
                                    CStr(CurrentNode.Cells(ColumnIndex.ElementId).Value))
                        CurrentNode.Cells(ColumnIndex.Dimension).Value = CStr(CStr(CurrentNode.Cells(ColumnIndex.Dimension).Value) + CommaCodeRemove(CStr(dr_Dimensions("X_DIM_ELEMENT_ID"))))
                    Next
                    For Each dr_Domain As DataRow In MainDataSet.Tables("MST_DOMAIN").Select("X_ELEMENT_ID = " & _
                                    CStr(CurrentNode.Cells(ColumnIndex.ElementId).Value))
                        CurrentNode.Cells(ColumnIndex.Domain).Value = CStr(CStr(CurrentNode.Cells(ColumnIndex.Domain).Value) + CommaCodeRemove(CStr(dr_Domain("X_DOM_ELEMENT_ID"))))
                    Next

                    ' Whether the new child is collapsed depends on the parent node's ItemType and
                    ' BalanceType cells, not on the child's.
                    If CBool(CommaCodeRemove(CStr(node.Cells(ColumnIndex.ItemType).Value) = "Narrative")) = True And CBool(CommaCodeRemove(CStr(node.Cells(ColumnIndex.BalanceType).Value))) = True Then
                        tgv_Taxonomy.Collapse(CurrentNode)
                    End If

                    ' Like ht_TaxonomyNodePath, this keeps the first path per id, but it is keyed
                    ' on the ElementId cell rather than the data row.
                    If _nodeIndexPaths.Item(CStr(CurrentNode.Cells(ColumnIndex.ElementId).Value)) Is Nothing Then
                        _nodeIndexPaths.Item(CStr(CurrentNode.Cells(ColumnIndex.ElementId).Value)) = CStr(tgv_Taxonomy.FullIndexPath(CurrentNode))
                    End If

                    Try
                        ' When several rows match, the last one wins. Lookup errors here are
                        ' ignored so that the rest of the node is still built.
                        For Each dr_St As DataRow In MainDataSet.Tables("MST_STANDARD_TAG_LABEL").Select("Element_ID = '" & CStr(dr("Element_ID")) & "'")
                            CurrentNode.Cells(ColumnIndex.StandardLabel).Value = CStr(dr_St("Standard_Label"))
                        Next
                        For Each dr_V As DataRow In MainDataSet.Tables("MST_VALIDATION_RULE").Select("Element_Id = '" & CStr(dr("Element_Id")) & "'")
                            CurrentNode.Cells(ColumnIndex.Validation).Value = CStr(dr_V("Validation"))
                        Next
                    Catch ex As Exception

                    End Try

                    Dim st_Role As String = CurrentNode.Cells(ColumnIndex.Role).Value
                    ' The counter keeps counting across recursive calls, so rows are numbered in
                    ' depth-first order. The Lable value stored comes from the parent node.
                    _nodeCounter += 1
                    dt_taxonomy.Rows.Add(_nodeCounter, CommaCodeRemove(CStr(dr("Element_id"))), CInt(CStr(dr("Level_No"))), CommaCodeRemove(CStr(dr("Element_Name"))), _
                                            CommaCodeRemove(CStr(dr("Parent_Id"))), CStr(node.Cells(ColumnIndex.Lable).Value), CStr(st_Role), CStr(dr("Safe_Element_Name")))
                    dt_taxonomy.AcceptChanges()
                    ' Children are built before the HasChildren check below, so that check sees
                    ' the finished subtree.
                    LoadTaxonomyNodes(CurrentNode, CInt(dr("Element_Id")), dtbl, i_Element_Id, CInt(dr("Node_Level_Type")), Role_Text, SubRole_text)

                    If CurrentNode.HasChildren = True Then
                        tgv_Taxonomy.Collapse(CurrentNode)
                    End If

                Catch ex As Exception
                End Try

            Next
        Else
            ' Leaf rows are looked up in the TAXONOMY_NODE table of ds_Original rather than in
            ' dtbl.
            fnc_FillGrid(node, SelectedItemIndex, ds_Original.Tables("TAXONOMY_NODE"), i_Element_Id)
            If node.HasChildren = True Then
                tgv_Taxonomy.Collapse(node)
            End If
        End If
    End Sub

End Class
