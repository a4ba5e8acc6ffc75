' Builds a tree-grid of taxonomy nodes by recursion from a flat DataTable whose rows point to
' their parent by id. For each child row of a given parent id, the method adds a node and fills an
' ArrayList in the node's Tag from the row and any matching tag-detail row. It sums role values
' into two columns, records the node's index path in two lookups, and appends a row to
' dt_taxonomy, all before recursing into that row's children. The shared _nodeCounter numbers
' dt_taxonomy rows across the whole recursion, and each row stores its parent's number, received
' as NextCounter.
Imports CefSharp.WinForms
Imports Microsoft.mshtml
Imports Brasatia.CGST.DALC
Imports Brasatia.CGST.ENTITY
Imports Web.Ziper
Imports unvell.ReoGrid
Imports unvell.ReoGrid.Actions
Imports unvell.ReoGrid.CellTypes
Imports System.IO.Compression
Imports Microsoft.Win32
Imports System.Xml.Schema
Imports AdvancedDataGridView
Imports System.Text
Imports System.Text.Encoding
Partial Public Class frm_TagTrial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' x is the parent id whose rows go under tgn_Node; Abstract and RoleName pass unchanged to
    ''' every level and land in each dt_taxonomy row.
    ''' </summary>
    Private Sub BuildTaxonomyTree(ByVal tgn_Node As TreeGridNode, ByVal x As Integer, ByVal dt As DataTable, Optional ByVal NextCounter As Integer = 0, Optional ByVal Abstract As String = "", Optional ByVal RoleName As String = "")
        ' A parent id with no child rows ends this branch of the recursion without adding
        ' anything.
        If dt.Select(fld.Parent_Id & " = " & x).Length > 0 Then
            Dim dr() As DataRow = dt.Select(fld.Parent_Id & " = " & x)
            For Each d In dr
                ' Each row has its own Try, so an exception on one row leaves the nodes already
                ' added in place and continues with the next sibling.
                Try

                    Dim n As TreeGridNode = tgn_Node.Nodes.Add(d(fld.Label))
                    ' The node just added is the last in the collection, so it is fetched at Count
                    ' - 1.
                    Dim tgn As TreeGridNode = tgn_Node.Nodes(tgn_Node.Nodes.Count - 1)
                    tgn.Tag = New ArrayList

                    ' Tag index 0 holds the row Id, which the path lookups and role filters below
                    ' read, so it must stay first.
                    tgn.Tag.Add(d(fld.Id))
                    Dim str_tagid As String = CStr(tgn.Tag(0))

                    tgn.Cells(2).Value = d(fld.Taxonomy_Id)
                    Dim dr_checktag As DataRow
                    ' With or without a tag-detail row, Tag gets the same eight further entries in
                    ' the same order; without one, the three numeric slots are 0.
                    If MainDataSet.Tables(tbl.tbl_TagDetails).Select(fld.Tag_Id & " = '" & Common.QsN(str_tagid) & "'").Length > 0 Then
                        dr_checktag = MainDataSet.Tables(tbl.tbl_TagDetails).Select(fld.Tag_Id & " = '" & Common.QsN(str_tagid) & "'")(0)
                        ' Trimmed names "M" and "U" become an empty string and a single space at
                        ' index 1, while the raw name is still stored at index 7.
                        If CStr(Common.ChkNull(d(fld.Name))).Trim() = "M" Then
                            tgn.Tag.Add("")
                        ElseIf CStr(Common.ChkNull(d(fld.Name))).Trim() = "U" Then
                            tgn.Tag.Add(" ")
                        Else
                            tgn.Tag.Add(d(fld.Name))
                        End If

                        ' Val gives 0 for null or non-numeric text and reads a leading number, so
                        ' "12abc" gives 12.
                        tgn.Tag.Add(Val(Common.ChkNull(dr_checktag(App.ManifestDataHolder.GetString2(19812)))))
                        tgn.Tag.Add(Val(Common.ChkNull(dr_checktag(App.ManifestDataHolder.GetString2(21098)))))
                        tgn.Tag.Add(str_tagid)
                        tgn.Tag.Add(d(App.ManifestDataHolder.GetString2(128439)))
                        tgn.Tag.Add(d(App.ManifestDataHolder.GetString2(219702)))
                        tgn.Tag.Add(d(fld.Name))
                        tgn.Tag.Add(Val(Common.ChkNull(dr_checktag(App.ManifestDataHolder.GetString2(148082)))))
                        ' A non-empty taxonomy id on the tag-detail row replaces the source row's
                        ' value; otherwise the source value has five substrings removed.
                        If CStr(Common.ChkNull(dr_checktag(fld.Taxonomy_Id))) <> "" Then
                            tgn.Cells(2).Value = CStr(Common.ChkNull(dr_checktag(fld.Taxonomy_Id)))
                        Else
                            tgn.Cells(2).Value = CStr(Common.ChkNull(tgn.Cells(2).Value)).Replace(App.ManifestDataHolder.GetString2(218113), "").Replace(App.ManifestDataHolder.GetString2(75870), "").Replace(App.ManifestDataHolder.GetString2(218134), "").Replace(App.ManifestDataHolder.GetString2(218159), "").Replace(App.ManifestDataHolder.GetString2(218000), "")
                        End If
                    Else

                        If CStr(Common.ChkNull(d(fld.Name))).Trim() = "M" Then
                            tgn.Tag.Add("")
                        ElseIf CStr(Common.ChkNull(d(fld.Name))).Trim() = "U" Then
                            tgn.Tag.Add(" ")
                        Else
                            tgn.Tag.Add(d(fld.Name))
                        End If
                        tgn.Tag.Add(0)
                        tgn.Tag.Add(0)
                        tgn.Tag.Add(str_tagid)
                        tgn.Tag.Add(d(App.ManifestDataHolder.GetString2(128439)))
                        tgn.Tag.Add(d(App.ManifestDataHolder.GetString2(219702)))
                        tgn.Tag.Add(d(fld.Name))
                        tgn.Tag.Add(0)
                        tgn.Cells(2).Value = CStr(Common.ChkNull(tgn.Cells(2).Value)).Replace(App.ManifestDataHolder.GetString2(218113), "").Replace(App.ManifestDataHolder.GetString2(75870), "").Replace(App.ManifestDataHolder.GetString2(218134), "").Replace(App.ManifestDataHolder.GetString2(218159), "").Replace(App.ManifestDataHolder.GetString2(218000), "")
                    End If

                    LoadNodeCellValue(tgn)
                    If CStr(Common.ChkNull(d(fld.Abstract))).Trim().Contains(App.ManifestDataHolder.GetString2(129509)) = True And CStr(Common.ChkNull(d(fld.Abstract))).Trim().Contains(App.ManifestDataHolder.GetString2(158472)) = False Then
                        tgn.Nodes.Add(New TreeGridNode)
                    End If

                    ' Only the first node seen for an id records its index path; later duplicates
                    ' keep the earlier one.
                    If _nodeIndexPaths(tgn.Tag(0)) Is Nothing Then
                        _nodeIndexPaths.Add(tgn.Tag(0), tgv_Taxonomy.FullIndexPath(tgn))
                    End If

                    If ht_TaxonomyNodePath(d(fld.Id)) Is Nothing Then
                        ht_TaxonomyNodePath.Add(d(fld.Id), tgv_Taxonomy.FullIndexPath(tgn))
                    Else
                        ' A repeated id appends "id,label,parent cell 6|" to _keyBuilder.
                        Dim sb_newRole As StringBuilder = _keyBuilder.Append(d(fld.Id) & "," & d(fld.Label) & "," & tgn.Parent.Cells(6).Value & "|")
                    End If

                    ' Role rows whose Name equals the node id add their Value to cell 3, using the
                    ' Original filter suffix, and to cell 4, using the Current suffix; values 10
                    ' and 5 add 15 to what the cell already held.
                    Dim dt_Role() As DataRow = MainDataSet.Tables(tbl.tbl_Role).Select(fld.Name & "= '" & Common.QsN(tgn.Tag(0)) & "'" & App.AppSettings.Original)
                    Dim dr_Role As DataRow
                    For Each dr_Role In dt_Role
                        tgn.Cells(3).Value = CDbl(tgn.Cells(3).Value) + CDbl(dr_Role(fld.Value))
                    Next
                    Dim dt_RoleLocal() As DataRow = MainDataSet.Tables(tbl.tbl_Role).Select(fld.Name & "= '" & Common.QsN(tgn.Tag(0)) & "'" & App.AppSettings.Current)
                    For Each dr_RoleLocal As DataRow In dt_RoleLocal
                        tgn.Cells(4).Value = CDbl(tgn.Cells(4).Value) + CDbl(dr_RoleLocal(fld.Value))
                    Next

                    ' Incrementing first gives this row its own number, which is then passed to
                    ' the children; if the counter was 4, this row gets 5 and its children store
                    ' 5.
                    _nodeCounter += 1
                    Dim dr_Taxonomy As DataRow = dt_taxonomy.Rows.Add(New Object() {_nodeCounter, CDbl(d(fld.Id)), NextCounter, CDbl(d(App.ManifestDataHolder.GetString2(128536))), d(fld.Label), d(App.ManifestDataHolder.GetString2(128399)), d(fld.RoleId), tgn.Tag(0), Abstract, "", RoleName, Val(Common.ChkNull(tgn.Cells(3).Value)), d(fld.Taxonomy_Id)})

                    dt_taxonomy.AcceptChanges()
                    ' Recursion runs only after this node is fully built and logged, so children
                    ' reference a finished parent.
                    BuildTaxonomyTree(tgn, CInt(d(fld.Id)), dt, _nodeCounter, Abstract, RoleName)
                    ' A node that gained children gets one extra empty node appended after them.
                    If tgn.HasChildren Then
                        tgn.Nodes.Add(New TreeGridNode)
                    End If

                Catch ex As Exception
                End Try
            Next
        End If
    End Sub
End Class
