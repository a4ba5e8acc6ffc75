' Builds and shows a taxonomy tree for one account node passed in from another grid, filling the
' tree recursively from a flat DataTable whose rows point to their parent through calendar_area.
' SendOption stores the dataset and node, calls BuildTaxonomyTree, selects the account's node
' through the path stored in _parentNodePaths, then collapses the grid and loads rows.
' AddLeafTaxonomyRow adds the children of one element row under a tree node and calls itself for
' each child, so the subtree is built depth first in order_no order. Each added node gets a tag
' list, path dictionary entries and a _taxonomyTable row numbered by the shared counter
' _nodeSequence.
Imports AdvancedDataGridView

Partial Public Class Frm_CustomCalNew
    Inherits System.Windows.Forms.Form

    Public Sub SendOption(ByVal ds As DataSet, ByVal nd As AdvancedDataGridView.TreeGridNode)
        ' Any failure while storing, building or selecting is swallowed, and the collapse and
        ' LoadRowsIntoGrid below still run.
        Try
            _voucherDataSet = ds
            _selectedNode = nd
            _voucherId = CStr(nd.Tag(0))
            BuildTaxonomyTree(Nothing)
            Label1.Text = CStr("Account : " & nd.Tag(1))
            ' The voucher id from Tag(0) is the key into _parentNodePaths; a missing key yields
            ' Nothing, and any exception that follows is caught above.
            SelectNodeByPath(CStr(_parentNodePaths.Item(_voucherId)), _voucherId, False, False)
        Catch ex As Exception
        End Try
        WebControl.collapse_treegrid(tgv_taxonomy, False)
        LoadRowsIntoGrid()
    End Sub

    ''' <summary>
    ''' e is the parent element row, f the tree node to fill, g the table of all element rows, i an
    ''' optional area prefix, and o the parent's sequence number, written into each new
    ''' _taxonomyTable row.
    ''' </summary>
    Private Sub AddLeafTaxonomyRow(ByVal e As DataRow, ByVal f As TreeGridNode, ByVal g As DataTable, Optional ByVal i As String = "", Optional ByVal o As Integer = 0)
        Try
            Dim namespace_prefix As Integer = String.Compare(LCase(CStr(e.Item("eadd"))), LCase("dei"), True)
            Dim dr_array As DataRow()
            ' Children match calendar_area to the parent's prefix, sorted by order_no; for example
            ' prefix 12 with i "A" selects rows whose calendar_area is A_12.
            If String.Compare(i, "", True) = 0 Then
                dr_array = g.Select("calendar_area='" & e.Item("prefix") & "'", "order_no")
            Else
                dr_array = g.Select("calendar_area='" & i & "_" & e.Item("prefix") & "'", "order_no")
            End If

            ' Rows whose lowercased node_type contains the letter v take this branch; the two
            ' display methods below build the subtree themselves and return without using
            ' dr_array, while any other such row only sets _leafOnly to True.
            If LCase(CStr(e.Item("node_type"))).Contains(LCase("V")) Then

                _leafOnly = False
                If LCase(CStr(e.Item("display_method"))) = "defn as show combo + repeat child" Then
                    Try
                        ' Takes the prefix of the first row in the depend_eadd area; an empty area
                        ' or a non-numeric value leaves _currentRowIndex unchanged.
                        _currentRowIndex = CInt(g.Select("calendar_area='" & e.Item("depend_eadd") & "'", "order_no")(0).Item("prefix"))
                    Catch ex As Exception
                    End Try

                    Dim temp_drArr = g.Select("calendar_area='" & e.Item("imm_child") & "'", "order_no")
                    For Each row As DataRow In temp_drArr
                        ' _pathKeys is rebuilt for each repeating row and holds each distinct
                        ' child prefix once, so AddChildTaxonomyNodes runs once per unique prefix
                        ' even when several child rows share it.
                        _pathKeys = New ArrayList()
                        Dim drArr = g.Select("calendar_area='" & row.Item("prefix") & "'", "order_no")
                        For Each eledr As DataRow In drArr
                            Dim serchreturn_3 As Integer = _pathKeys.IndexOf(CInt(eledr.Item("prefix")))
                            If serchreturn_3 = -1 Then
                                _pathKeys.Add(CInt(eledr.Item("prefix")))
                            End If
                        Next

                        For Each serint_3 As Integer In _pathKeys
                            AddChildTaxonomyNodes(f, serint_3, g, CStr(f.Tag(0)), 0, o, "", CStr(e.Item("eadd")))
                        Next
                        If f.HasChildren Then
                            FullExpandTreeView(f)
                        End If
                    Next
                    Exit Sub
                End If

                If LCase(CStr(e.Item("display_method"))) = "defn as show checkbox + repeat child" Then
                    ' Each row in the depend_eadd area is repeated under f by adding a node, named
                    ' by eadd, for every row in that row's imm_child area.
                    Dim temp_drArr = g.Select("calendar_area='" & e.Item("depend_eadd") & "'", "order_no")
                    For Each row As DataRow In temp_drArr
                        Dim depend_height As Integer = CInt(row.Item("dbnc_ht"))
                        Dim drArr = g.Select("calendar_area='" & row.Item("imm_child") & "'", "order_no")
                        For Each eledr As DataRow In drArr
                            Dim childnode = f.Nodes.Add(eledr.Item("eadd"))
                            Dim n = f.Nodes(f.Nodes.Count - 1)
                            ' The tag layout matches the main loop: prefix, type label, two
                            ' frequency slots left blank here, full path, fact_type, context_ref
                            ' and original_data; SendOption reads Tag(0) and Tag(1) by position.
                            n.Tag = New Collections.ArrayList
                            n.Tag.Add(eledr.Item("prefix"))
                            ' original_data "axis" maps to Parameter/Member and "a" to Abstract,
                            ' ignoring case; any other value is stored as it is.
                            If String.Compare(LCase(CStr(eledr.Item("original_data"))), "axis", True) = 0 Then
                                n.Tag.Add("Parameter/Member")
                            ElseIf String.Compare(LCase(CStr(eledr.Item("original_data"))), "a", True) = 0 Then
                                n.Tag.Add("Abstract")
                            Else
                                n.Tag.Add(eledr.Item("original_data"))
                            End If

                            n.Tag.Add("")
                            n.Tag.Add("")
                            n.Tag.Add(tgv_taxonomy.FullPath(n, ""))
                            n.Tag.Add(eledr.Item("fact_type"))
                            n.Tag.Add(eledr.Item("context_ref"))
                            n.Tag.Add(eledr.Item("original_data"))
                            If LCase(CStr(eledr.Item("data_type"))).Contains("void") = False And LCase(CStr(eledr.Item("data_type"))).Contains("nilfact") = False Then
                                FullExpandTreeView(n)
                            End If
                            ' Only the first node created for a prefix is recorded, so later nodes
                            ' with the same prefix keep the earlier path.
                            If _parentNodePaths.Item(CStr(n.Tag(0))) Is Nothing Then
                                _parentNodePaths.Add(CStr(n.Tag(0)), tgv_taxonomy.FullIndexPath(n))
                            End If
                            If _nodeIndexByCode.Item(CStr(eledr.Item("prefix"))) Is Nothing Then
                                _nodeIndexByCode.Add(CStr(eledr.Item("prefix")), tgv_taxonomy.FullIndexPath(n))
                            Else
                                ' A duplicate prefix is logged as prefix#name#parent text, one per
                                ' line, and the stored index path is left as it was.
                                _logBuffer.Append(eledr.Item("prefix") & "#" & eledr.Item("eadd") & "#" & n.Parent.Cells(0).Value & vbNewLine)
                            End If
                            _nodeSequence += 1
                            ' This row records e's eadd in the eleventh column, where the main
                            ' loop stores an empty string.
                            _taxonomyTable.Rows.Add(_nodeSequence, CInt(eledr.Item("prefix")), o, CInt(eledr.Item("dbnc_ht")), eledr.Item("eadd"), f.Cells(0).Value, eledr.Item("fact_id"), n.Tag(0), "", "", e.Item("eadd"), CInt(n.Cells(1).Value))
                            _taxonomyTable.AcceptChanges()
                            ' Children of the repeated node are added by AddNestedTaxonomyNodes,
                            ' with the new sequence number as their parent, not by recursion into
                            ' this method.
                            AddNestedTaxonomyNodes(n, CInt(eledr.Item("prefix")), g, CInt(row.Item("dbnc_ht")), _nodeSequence, "", CStr(e.Item("eadd")))
                            If n.HasChildren Then
                                FullExpandTreeView(n)
                            End If
                        Next
                    Next
                    Exit Sub
                End If

                _leafOnly = True

            End If

            ' A failure in one row is swallowed and the loop moves on to the next row; any node
            ' already added for that row stays in the tree.
            For Each dr As DataRow In dr_array
                Try
                    ' _leafOnly is a field, not a local, so the value set by the last "V" node
                    ' carries into nested calls until another "V" node resets it. It is restored
                    ' after each child's subtree, so later siblings see the same value.
                    If LCase(CStr(dr.Item("eadd"))).Contains("entd_core_mgnl_pay_list_axis") And _leafOnly = True Then
                        Continue For
                    End If

                    Dim childnode = f.Nodes.Add("")
                    Dim n = f.Nodes(f.Nodes.Count - 1)
                    Dim value_eadd As String = CStr(dr.Item("eadd"))

                    If String.Compare(LCase(CStr(dr.Item("component"))), "new", True) = 0 Then
                        _parentName = CStr(dr.Item("eadd"))
                        ' The shown name drops everything up to the underscore of "_new":
                        ' "abc_new_item" gives "new_item"; without "_new", IndexOf returns -1 and
                        ' the whole name is kept.
                        value_eadd = value_eadd.Substring(value_eadd.IndexOf("_new") + 1)
                    End If
                    n.Cells(0).Value = value_eadd
                    n.Tag = New Collections.ArrayList
                    n.Tag.Add(dr.Item("prefix"))
                    If String.Compare(LCase(CStr(dr.Item("original_data"))), "axis", True) = 0 Then
                        n.Tag.Add("Parameter/Member")
                    ElseIf String.Compare(LCase(CStr(dr.Item("original_data"))), "a", True) = 0 Then
                        n.Tag.Add("Abstract")
                    Else
                        n.Tag.Add(dr.Item("original_data"))
                    End If

                    n.Tag.Add(CInt(dr.Item("first_freq")))
                    n.Tag.Add(CInt(dr.Item("second_freq")))
                    n.Tag.Add(tgv_taxonomy.FullPath(n, ""))
                    n.Tag.Add(dr.Item("fact_type"))
                    n.Tag.Add(dr.Item("context_ref"))
                    n.Tag.Add(dr.Item("original_data"))

                    Try
                        n.Cells(0).Value = value_eadd
                        ' Rows whose data_type mentions void or nilfact are not expanded.
                        If LCase(CStr(dr.Item("data_type"))).Contains("void") = False And LCase(CStr(dr.Item("data_type"))).Contains("nilfact") = False Then
                            FullExpandTreeView(n)
                        End If
                        If _parentNodePaths.Item(CStr(n.Tag(0))) Is Nothing Then
                            _parentNodePaths.Add(CStr(n.Tag(0)), tgv_taxonomy.FullIndexPath(n))
                        End If
                        If _nodeIndexByCode.Item(CStr(dr.Item("prefix"))) Is Nothing Then
                            _nodeIndexByCode.Add(CStr(dr.Item("prefix")), tgv_taxonomy.FullIndexPath(n))
                        Else
                            _logBuffer.Append(dr.Item("prefix") & "#" & value_eadd & "#" & n.Parent.Cells(0).Value & vbNewLine)
                        End If
                    Catch ex As Exception
                    End Try

                    _nodeSequence += 1
                    ' The counter is incremented before use, so this row's number is one above the
                    ' previous node's, and o links it to its parent's row.
                    _taxonomyTable.Rows.Add(_nodeSequence, CInt(dr.Item("prefix")), o, CInt(dr.Item("dbnc_ht")), dr.Item("eadd"), f.Cells(0).Value, dr.Item("fact_id"), n.Tag(0), "", "", "", CInt(n.Cells(1).Value))
                    _taxonomyTable.AcceptChanges()
                    Dim savedLeafOnly As Boolean = _leafOnly
                    ' Recursing with this row and node builds the child's whole subtree before the
                    ' next sibling, passing no area prefix and the new sequence number as the
                    ' parent number.
                    AddLeafTaxonomyRow(dr, n, g, "", _nodeSequence)
                    _leafOnly = savedLeafOnly
                    If n.HasChildren Then
                        FullExpandTreeView(n)
                    End If
                Catch ex As Exception
                End Try
            Next

        Catch ex As Exception
        End Try
    End Sub

End Class
