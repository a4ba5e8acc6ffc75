' Builds the taxonomy tree grid from a hierarchy table. Rows selected for a parent level id become
' child nodes, and each new node then recurses with its own COLUMNINFO as the next level id. Each
' node added in the loop carries an ArrayList in Tag, and other code reads its slots by position:
' slot 2 is the element id for value lookups, slot 4 is the path key, and slot 7 is the scheme
' reference passed down. Each such node is also appended to dt_taxonomy under the shared
' _rowCounter, which keeps Cells(13) and the table id in step. GetGuiWsNo is a separate lookup of
' a guiwsno value by root link name.
Imports App
Imports BSXBRL.Bsxbrl
Imports BSXBRL.Bsxbrl.xbrl

Partial Public Class frm_GenerateXml2012_14
    Inherits System.Windows.Forms.Form

    '------Taxonomy----28-06-2020

    Private Sub BuildTaxonomyNodes(ByVal parentNode As AdvancedDataGridView.TreeGridNode, ByVal iHyperLevelId As Integer, dt As DataTable, schemeref_url As String,
Optional ByVal orderno As Integer = 2,
Optional ByVal cr_commn As Integer = 0,
Optional ByVal HStr As String = "",
Optional ByVal HyperRefBook As String = "")
        ' A node that already has children is not refilled; the call passes to each child, so only
        ' leaves receive new nodes.
        If parentNode.HasChildren Then
            For Each Ch1 As AdvancedDataGridView.TreeGridNode In parentNode.Nodes
                Call BuildTaxonomyNodes(Ch1, iHyperLevelId, dt, schemeref_url, orderno, cr_commn, HStr, HyperRefBook)
                If Ch1.HasChildren Then Ch1.Expand()
            Next
        Else
            ' A level with exactly one row adds no node of its own, and the call retries on the
            ' same parent with that row's COLUMNINFO. For example, if level 10 holds one row with
            ' COLUMNINFO 11, the rows of level 11 become the children of parentNode.
            If dt.Select(conAddLink & iHyperLevelId).Length = 1 Then
                Call BuildTaxonomyNodes(parentNode, CInt(dt.Select(conAddLink & iHyperLevelId)(0)("COLUMNINFO")), dt, schemeref_url, orderno, cr_commn, HStr, HyperRefBook)
                If parentNode.HasChildren Then parentNode.Expand()
            Else
                ' With two rows and orderno 1, the rows are not walked here; AddTaxonomyNodes
                ' builds from _defaultLevel instead, using the parent's Cells(1) value. Because
                ' orderno defaults to 2, this branch is reached only when a caller passes 1.
                If dt.Select(conAddLink & iHyperLevelId).Length = 2 And orderno = 1 Then
                    Call AddTaxonomyNodes(parentNode, _defaultLevel, dt, cr_commn, CStr(parentNode.Cells(1).Value), HyperRefBook)
                Else
                    For Each Ro As DataRow In dt.Select(conAddLink & iHyperLevelId)
                        ' An exception in any step stops that row where it is and keeps whatever
                        ' was already added, and the loop goes on with the next row.
                        Try
                            Dim n_d1 As AdvancedDataGridView.TreeGridNode = parentNode.Nodes.Add(Ro("COL_05"))
                            ' The new node is the last one in the parent's collection, so it is
                            ' read back from there.
                            Dim n_n As AdvancedDataGridView.TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - 1)
                            n_n.Tag = New ArrayList
                            ' _rowCounter is raised only further down, so this value equals the id
                            ' the same node later gets in dt_taxonomy.
                            n_n.Cells(13).Value = _rowCounter + 1
                            ' Slot 0 holds the level id; slots 1 to 8 are filled in the same order
                            ' in both branches below.
                            n_n.Tag.Add(Ro("COLUMNINFO"))
                            Dim nodepath As String = tgv_Taxonomy.FullPath(n_n, "")
                            n_n.Cells(4).Value = UCase(Trim(CStr(Ro("COL_04"))))
                            ' Single quotes in the path are doubled so it can sit inside the
                            ' quoted DataTable.Select filter.
                            If ModelDataSet.Tables(conTable(8)).Select(conTName & Replace(xThis.xStr(nodepath), "'", "''") & "'").Length > 0 Then
                                '---Accounting table check start----
                                Dim ARR_DT() As DataRow = ModelDataSet.Tables(conTable(8)).Select(conTName & Replace(xThis.xStr(nodepath), "'", "''") & "'")
                                Dim dr As DataRow = ARR_DT(0)
                                ' Title rows keep the scheme reference in slot 1. Otherwise the
                                ' AddList and LessList schemes put a fixed uid marker there, while
                                ' slot 7 still holds the raw reference.
                                If xThis.xInt(xThis.xStr(Ro("COL_09"))) = HyperValue.conTitleName Then
                                    n_n.Tag.Add(schemeref_url)
                                ElseIf UCase(Trim(schemeref_url)) = HyperValue.AddList Then
                                    n_n.Tag.Add("<uid>Add</uid>")
                                ElseIf UCase(Trim(schemeref_url)) = HyperValue.LessList Then
                                    n_n.Tag.Add("<uid>L1</uid>")
                                Else
                                    n_n.Tag.Add(schemeref_url)
                                End If
                                n_n.Tag.Add(xThis.xInt(xThis.xStr(dr("CONID"))))
                                n_n.Tag.Add(xThis.xInt(xThis.xStr(dr("CHILDCNT"))))
                                n_n.Tag.Add(nodepath)
                                n_n.Tag.Add(Ro("RC_ID"))
                                n_n.Tag.Add(Ro("COL_09"))
                                n_n.Tag.Add(schemeref_url)
                                n_n.Tag.Add(xThis.xInt(xThis.xStr(dr("TYPEDIMDOMAIN"))))
                                If Trim(xThis.xStr(dr("COL_04"))) <> "" Then
                                    n_n.Cells(5).Value = Trim(xThis.xStr(dr("COL_04")))
                                Else
                                    ' With no label in the model, the display text is used after
                                    ' its markup tags and &nbsp; are removed.
                                    n_n.Cells(5).Value = Replace(Replace(Replace(Replace(Replace(Trim(xThis.xStr(n_n.Cells(0).Value)), "<uid>", ""), "</uid>", ""), "<b>", ""), "</b>", ""), "&nbsp;", "")
                                End If
                            Else
                                If xThis.xInt(xThis.xStr(Ro("COL_09"))) = HyperValue.conTitleName Then
                                    n_n.Tag.Add(schemeref_url)
                                ElseIf UCase(Trim(schemeref_url)) = HyperValue.AddList Then
                                    n_n.Tag.Add("<uid>Add</uid>")
                                ElseIf UCase(Trim(schemeref_url)) = HyperValue.LessList Then
                                    n_n.Tag.Add("<uid>L1</uid>")
                                Else
                                    n_n.Tag.Add(schemeref_url)
                                End If
                                ' With no model row, the CONID, CHILDCNT and TYPEDIMDOMAIN slots
                                ' get 1, so every slot keeps the same position as in the other
                                ' branch.
                                n_n.Tag.Add(1)
                                n_n.Tag.Add(1)
                                n_n.Tag.Add(nodepath)
                                n_n.Tag.Add(Ro("RC_ID"))
                                n_n.Tag.Add(Ro("COL_09"))
                                n_n.Tag.Add(schemeref_url)
                                n_n.Tag.Add(1)
                                n_n.Cells(5).Value = Replace(Replace(Replace(Replace(Replace(Trim(xThis.xStr(n_n.Cells(0).Value)), "<uid>", ""), "</uid>", ""), "<b>", ""), "</b>", ""), "&nbsp;", "")
                            End If
                            Call FillNodeCellFromLookup(n_n)
                            ' The node is expanded only when guiwsno contains all three equity
                            ' statement markers.
                            If UCase(Trim(xThis.xStr(Ro("guiwsno")))).Contains("STATEMENTOFCHANGESINEQUITYABSTRACT") = True And UCase(Trim(xThis.xStr(Ro("guiwsno")))).Contains("STATEMENTOFCHANGESINEQUITYLINEITEMS") = True And UCase(Trim(xThis.xStr(Ro("guiwsno")))).Contains("STATEMENTOFCHANGESINEQUITYTABLE") = True Then
                                n_n.Expand()
                            End If
#Region " ADD "
                            ' Only the first node seen for a given path is recorded; a later node
                            ' with the same path leaves the earlier index path in place.
                            If _levelLookup(CStr(n_n.Tag(4))) Is Nothing Then
                                _levelLookup.Add(CStr(n_n.Tag(4)), tgv_Taxonomy.FullIndexPath(n_n))
                            End If
#End Region

                            Try
                                n_n.Cells(2).Value = ""
                                ' Cells 2 and 3 start blank and take LINKNAME from the first
                                ' conTable(4) row that matches the element id in slot 2 and the
                                ' period given by DefaultDateFormat or DefaultNumberFormat. If the
                                ' lookup fails, the cell stays blank.
                                If ModelDataSet.Tables(conTable(4)).Select("ELID='" & Replace(xThis.xStr(n_n.Tag(2)), "'", "''") & "' and PERIOD=" & AppSettings.DefaultDateFormat).Length > 0 Then
                                    Dim dr As DataRow = ModelDataSet.Tables(conTable(4)).Select("ELID='" & Replace(xThis.xStr(n_n.Tag(2)), "'", "''") & "' and PERIOD=" & AppSettings.DefaultDateFormat)(0)
                                    n_n.Cells(2).Value = Trim(xThis.xStr(dr("LINKNAME")))
                                End If
                            Catch ex As Exception
                            End Try


                            Try
                                n_n.Cells(3).Value = ""
                                If ModelDataSet.Tables(conTable(4)).Select("ELID='" & Replace(xThis.xStr(n_n.Tag(2)), "'", "''") & "' and PERIOD=" & AppSettings.DefaultNumberFormat).Length > 0 Then
                                    Dim dr As DataRow = ModelDataSet.Tables(conTable(4)).Select("ELID='" & Replace(xThis.xStr(n_n.Tag(2)), "'", "''") & "' and PERIOD=" & AppSettings.DefaultNumberFormat)(0)
                                    n_n.Cells(3).Value = Trim(xThis.xStr(dr("LINKNAME")))
                                End If
                            Catch ex As Exception
                            End Try
                            ' Each conTable(5) row for the same element and period adds its
                            ' ELVALUE to the cell through xNumber. When any such row exists, the
                            ' cell ends holding that computed sum in place of its earlier value.
                            For Each Ro2 As DataRow In ModelDataSet.Tables(conTable(5)).Select("ELID='" & Replace(xThis.xStr(n_n.Tag(2)), "'", "''") & "' and PERIOD=" & AppSettings.DefaultDateFormat)
                                n_n.Cells(2).Value = xThis.xNumber(n_n.Cells(2).Value) + xThis.xNumber(Ro2("ELVALUE"))
                            Next
                            For Each Ro2 As DataRow In ModelDataSet.Tables(conTable(5)).Select("ELID='" & Replace(xThis.xStr(n_n.Tag(2)), "'", "''") & "' and PERIOD=" & AppSettings.DefaultNumberFormat)
                                n_n.Cells(3).Value = xThis.xNumber(n_n.Cells(3).Value) + xThis.xNumber(Ro2("ELVALUE"))
                            Next
                            ' The counter is raised before the row is added, so the row id matches
                            ' the Cells(13) value set earlier.
                            _rowCounter += 1
                            ' The row links to its parent through the parent's slot 2 and copies
                            ' the parent's Cells(7) value; AcceptChanges then marks the row as
                            ' unchanged.
                            Dim nR As DataRow = dt_taxonomy.Rows.Add(_rowCounter, xThis.xNumber(Ro("COLUMNINFO")), n_n.Parent.Tag(2), xThis.xNumber(Ro("COL_06")), Ro("COL_05"), Ro("COL_07"), Ro("COL_11"), n_n.Tag(4), "", HStr, HyperRefBook, xThis.xInt(xThis.xStr(n_n.Cells(1).Value)), Ro("COL_04"), n_n.Parent.Cells(7).Value)
                            dt_taxonomy.AcceptChanges()
                            ' The recursion uses this row's COLUMNINFO as the next level id,
                            ' passes slot 7 as the scheme reference, and passes the new row id as
                            ' cr_commn, which AddTaxonomyNodes receives at a two-row level below.
                            Call BuildTaxonomyNodes(n_n, CInt(Ro("COLUMNINFO")), dt, xThis.xStr(n_n.Tag(7)), orderno, _rowCounter, HStr, HyperRefBook)
                            If n_n.HasChildren Then n_n.Expand()
                        Catch ex As Exception
                        End Try
                    Next
                End If

            End If
            '----------------------Select upper level and add that level ---------------
        End If
    End Sub

    Private Function GetGuiWsNo(ByVal rootLinkName As String) As String
        ' An empty root link name returns an empty string without any lookup.
        GetGuiWsNo = ""
        If (rootLinkName <> "") Then
            ' Takes guiwsno from the first conTable(9) row whose rootlinkname matches. With no
            ' match, indexing the empty result throws IndexOutOfRangeException.
            GetGuiWsNo = xThis.xStr(ModelDataSet.Tables(conTable(9)).Select("rootlinkname='" & Replace(xThis.xStr(rootLinkName), "'", "''") & "'")(0)("guiwsno"))
        End If
    End Function


End Class
