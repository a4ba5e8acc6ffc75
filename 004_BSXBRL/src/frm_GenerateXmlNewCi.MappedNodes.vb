' Builds a taxonomy tree grid recursively from flat element rows. Each row in tempDT whose
' Idc_N_ElementId equals the given row's N_ElementId becomes a child node under parentNode, filled
' from that row and, where the node's path matches, from a row in dt_taxonomy. Each child also
' gets a context value, inherited from its parent when their CON column values agree. The method
' then appends a matching row to dt_taxonomy, recurses into the child, and sorts the child's nodes
' by Tag. The shared counter _rowSequence numbers both the grid nodes and the appended rows.
Imports unvell.ReoGrid
Imports unvell.ReoGrid.CellTypes
Imports System.IO
Imports Brasatia.CGST.ENTITY
Imports Brasatia.CGST.DALC
Imports unvell.ReoGrid.Formula
Imports AdvancedDataGridView
Imports BrasatiaDownload
Imports System.Data.SqlClient
Imports CefSharp.WinForms
Imports Newtonsoft.Json
Imports ReoGridHelper.ReoGridExt
Imports RemoteClass

Partial Public Class frm_GenerateXmlNewCi
    Inherits Form

    Private Sub AddTaxonomyNodes3(Row As DataRow, parentNode As TreeGridNode, tempDT As DataTable, Optional Main_IdentifierPath As String = "", Optional continer As Integer = 0)
        ' Each tempDT row whose parent id equals this row's element id becomes one child node, so
        ' the recursion stops at rows that no tempDT row points to.
        For Each childrow As DataRow In tempDT.Select("Idc_N_ElementId='" & Row("N_ElementId").ToString & "'")
            Dim newnode As TreeGridNode
            newnode = parentNode.Nodes.Add("")
            newnode = parentNode.Nodes(parentNode.Nodes.Count - 1)
            ' Shows the counter value plus one, which is the value the counter takes just before
            ' this node's row is appended further down.
            newnode.Cells(0).Value = _rowSequence + 1
            newnode.Name = Row("C_ElementName").ToString
            newnode.Cells(1).Value = childrow("C_ElementName").ToString
            Dim path As String = ""
            ' The node's full tree path is the key used to find a matching row in dt_taxonomy
            ' through the strWhere1 filter.
            path = tgv_Taxonomy.FullPath(newnode, "")
            newnode.Cells(4).Value = ClearMultiSpace(childrow("C_Description").ToString)

            ' The data type comes from the matching dt_taxonomy row when there is one: an empty
            ' type becomes note:textBlockType, and note:booleanitemtype in any letter case becomes
            ' xbrli:booleanItemType.
            If dt_taxonomy.Select(strWhere1 & path & "'").Length > 0 Then
                Dim mapRow As DataRow = dt_taxonomy.Select(strWhere1 & path & "'")(0)
                If ClearMultiSpace(mapRow("C_DataType").ToString) = "" Then
                    newnode.Cells(7).Value = ClearMultiSpace("note:textBlockType")
                ElseIf ClearMultiSpace(mapRow("C_DataType").ToString).ToLower = "note:booleanitemtype" Then
                    newnode.Cells(7).Value = ClearMultiSpace("xbrli:booleanItemType")
                Else
                    newnode.Cells(7).Value = ClearMultiSpace(mapRow("C_DataType"))
                End If
            Else
                ' Without a matching row the child's own type is used, and only the exact
                ' lowercase note:booleanitemtype is turned into xbrli:booleanItemType.
                If ClearMultiSpace(childrow("C_DataType").ToString) = "note:booleanitemtype" Then
                    newnode.Cells(7).Value = ClearMultiSpace("xbrli:booleanItemType")
                Else
                    newnode.Cells(7).Value = ClearMultiSpace(childrow("C_DataType"))
                End If
            End If
            newnode.Cells(36).Value = ClearMultiSpace(childrow("N_ElementId"))
            newnode.Cells(2).Value = ClearMultiSpace(childrow("C_ElementName"))
            newnode.Cells(0).Tag = ClearMultiSpace(Row("C_ElementName"))
            newnode.Cells(2).Tag = ClearMultiSpace(childrow("N_ElementId"))

            newnode.Cells(3).Value = ClearMultiSpace(childrow("EleLabels"))
            Dim MapRowId As String = ClearMultiSpace(childrow("N_ElementId"))
            newnode.Cells(6).Value = ClearMultiSpace(childrow("C_InnerText"))
            newnode.Cells(33).Value = ClearMultiSpace(childrow("Fact_id"))
            newnode.Cells(36).Tag = ClearMultiSpace(Row("N_ElementId"))
            newnode.Cells(37).Tag = ClearMultiSpace(childrow("N_ElementId"))

            newnode.Cells(37).Value = ClearMultiSpace(childrow("C_ElementName"))
            ' Joins the child's values from every dt_taxonomy column whose name starts with CON,
            ' in column order, so CON1 "A" and CON2 "B" give "AB".
            InsertChildRow1(newnode, MapRowId, 0, String.Concat(dt_taxonomy.DefaultView.Table.Columns.OfType(Of DataColumn)().Where(Function(p) (p.ColumnName.StartsWith("CON"))).Select(Function(c) ClearMultiSpace(childrow(c.ColumnName))).ToArray()))

            With newnode.Cells(4)
                newnode.Cells(4).ToolTipText = ClearMultiSpace(childrow("C_Description").ToString)
            End With
            With newnode.Cells(5)
                ' An empty I_NValue leaves cell 5 without a value and greys it out; otherwise the
                ' value is also shown as its tooltip.
                If ClearMultiSpace(childrow("I_NValue").ToString) = "" Then
                    newnode.Cells(5).Style.BackColor = Color.Gray
                Else
                    newnode.Cells(5).Value = ClearMultiSpace(childrow("I_NValue").ToString)
                    .ToolTipText = ClearMultiSpace(childrow("I_NValue").ToString)
                End If
            End With
            newnode.Cells(38).Value = ClearMultiSpace(childrow("EleType"))
            newnode.Cells(58).Value = ClearMultiSpace(childrow("Statement_Ref"))
            Dim IdentifierPath As String = Main_IdentifierPath
            newnode.Cells(50).Value = ClearMultiSpace(childrow("PeriodSelection"))
            newnode.Cells(78).Value = ClearMultiSpace(RowId)
            newnode.Cells(78).Tag = ""

            Dim lstrParentKeyValue As String = ""
            Dim PeriodSel As String = ""

            Dim Classname As String = ""

            Dim Context_CI As String = ""

            If NatureOfReport = "BKC" Then
                ' For each CON column, the child's value is kept whole when the ancestor's grid
                ' cell at that column's ordinal has under 4 characters, and loses its last 4
                ' characters otherwise. The result against the great-grandparent must equal the
                ' result against the parent. For example, for a child value "ABC2020", a
                ' great-grandparent cell "X" gives "ABC2020" and a parent cell "XYZW" gives "ABC".
                ' This needs three ancestors above the new node.
                If String.Concat(dt_taxonomy.DefaultView.Table.Columns.OfType(Of DataColumn)().Where(Function(p) (p.ColumnName.StartsWith("CON"))).Select(Function(c) IIf(ClearMultiSpace(newnode.Parent.Parent.Parent.Cells(c.Ordinal).Value).Length < 4, ClearMultiSpace(childrow(c.ColumnName)), ClearMultiSpace(childrow(c.ColumnName)).Substring(0, ClearMultiSpace(childrow(c.ColumnName)).Length - 4))).ToArray()) = String.Concat(dt_taxonomy.DefaultView.Table.Columns.OfType(Of DataColumn)().Where(Function(p) (p.ColumnName.StartsWith("CON"))).Select(Function(c) IIf(ClearMultiSpace(newnode.Parent.Cells(c.Ordinal).Value).Length < 4, ClearMultiSpace(childrow(c.ColumnName)), ClearMultiSpace(childrow(c.ColumnName)).Substring(0, ClearMultiSpace(childrow(c.ColumnName)).Length - 4))).ToArray()) Then
                    ' When the CON values agree, the node inherits the parent's context from cell
                    ' 78. Otherwise Context_CI stays empty.
                    Context_CI = ClearMultiSpace(newnode.Parent.Cells(78).Value)
                    ' Only rows with parent key 132 get a parent key value. It is taken from a
                    ' dt_taxonomy row matched by IdentifierPath, or else from the first ElementTag
                    ' whose element name equals the parent's cell 37 tag.
                    If ClearMultiSpace(Row("I_ParentKey").ToString) = "132" Then
                        Classname = ClearMultiSpace(newnode.Parent.Cells(37).Tag)
                        Dim filteredrows As DataRow()
                        filteredrows = dt_taxonomy.Select(strWhere1 & IdentifierPath & "'")
                        If filteredrows.Length = 0 Then
                            Dim tag As ElementTag = dt_taxonomy.ToList(Of ElementTag).ToList().FirstOrDefault(Function(Row1) (Row1.C_ElementName = Classname))
                            If tag IsNot Nothing Then
                                lstrParentKeyValue = ClearMultiSpace(tag.N_ElementId)
                            Else
                                lstrParentKeyValue = ""
                            End If
                        Else
                            lstrParentKeyValue = ClearMultiSpace(filteredrows(0)("Idc_N_ElementId").ToString)
                        End If
                    End If
                End If
            Else
                ' Outside BKC the child's CON values must equal the parent's cells exactly,
                ' compared as one joined string.
                If String.Concat(dt_taxonomy.DefaultView.Table.Columns.OfType(Of DataColumn)().Where(Function(p) (p.ColumnName.StartsWith("CON"))).Select(Function(c) ClearMultiSpace(childrow(c.ColumnName))).ToArray()) = String.Concat(dt_taxonomy.DefaultView.Table.Columns.OfType(Of DataColumn)().Where(Function(p) (p.ColumnName.StartsWith("CON"))).Select(Function(c) ClearMultiSpace(newnode.Parent.Cells(c.Ordinal).Value)).ToArray()) Then
                    Context_CI = ClearMultiSpace(newnode.Parent.Cells(78).Value)
                    If ClearMultiSpace(Row("I_ParentKey").ToString) = "132" Then
                        Classname = ClearMultiSpace(newnode.Parent.Cells(37).Tag)
                        Dim filteredrows As DataRow()
                        filteredrows = dt_taxonomy.Select(strWhere1 & IdentifierPath & "'")
                        If filteredrows.Length = 0 Then
                            Dim tag As ElementTag = dt_taxonomy.ToList(Of ElementTag).FirstOrDefault(Function(Row1) (Row1.C_ElementName = Classname))
                            If tag IsNot Nothing Then
                                lstrParentKeyValue = ClearMultiSpace(tag.N_ElementId)
                            Else
                                lstrParentKeyValue = ""
                            End If
                        Else
                            lstrParentKeyValue = ClearMultiSpace(filteredrows(0)("Idc_N_ElementId").ToString)
                        End If
                    End If
                End If
            End If
            ' Reads the period selection back from cell 50, after ClearMultiSpace has been applied
            ' to it.
            PeriodSel = ClearMultiSpace(newnode.Cells(50).Value)
            newnode.Cells(1).ReadOnly = True
            newnode.Cells(2).ReadOnly = True
            newnode.Cells(7).ReadOnly = True
            newnode.Cells(3).ReadOnly = True

            newnode.Cells(78).ToolTipText = Context_CI

            ' The counter is increased before the row is added, so the row's first value matches
            ' the number shown in cell 0.
            _rowSequence += 1
            ' The new row holds, in order: the sequence number, the parent's element name, the
            ' child's id, the parent key, the parent's context, the node's context, the period
            ' selection, the child's descriptive fields, and the id of the row passed in.
            Dim newChildRow = dt_taxonomy.Rows.Add(_rowSequence, ClearMultiSpace(newnode.Parent.Cells(2).Value), ClearMultiSpace(childrow("N_ElementId")), lstrParentKeyValue, ClearMultiSpace(newnode.Parent.Cells(78).Value), Context_CI, PeriodSel, childrow("C_ElementName"), childrow("C_DataType"), childrow("C_Description"), childrow("C_Balance"), childrow("EleLabels"), childrow("EleType"), childrow("I_NValue"), childrow("Fact_id"), childrow("EleRefId"), ClearMultiSpace(Row("N_ElementId")), childrow("label_ref"), childrow("Statement_Ref"))
            ' Commits the added row in dt_taxonomy.
            dt_taxonomy.AcceptChanges()

            ' Recurses with an empty identifier path, so a key-132 lookup below this level filters
            ' dt_taxonomy with an empty path.
            AddTaxonomyNodes3(childrow, newnode, tempDT, "", _rowSequence)

            ' Sorting runs only after the whole subtree has been built, so it orders this node's
            ' direct children by Tag.
            If newnode.HasChildren Then
                tgv_Taxonomy.SortNodesByProperty(newnode.Nodes, "Tag")
            End If
        Next
    End Sub
End Class
