' Builds a tree of taxonomy concepts under a given grid node, one level at a time, by recursing
' from each new node into the rows whose `_level` equals that node's `_Pid`. For each node it
' fills a fixed-layout Tag list and its label, id and total cells from `ModelDataSet`, then
' appends a matching row to `dt_taxonomy`. The shared `_rowCounter` numbers rows across all
' recursive calls, and `_levelLookup` and `_nodePathsByKey` map concept paths and ids to grid
' index paths. When the parent node's child axis has no matching rows, the nodes of the rows under
' the current axis are handed to `BuildTaxonomyNodes` first.
Imports BSXBRL.CoreAssembly.Utils.apis
Imports VB = Microsoft.VisualBasic
Imports BSXBRL.CoreAssembly.Form
Imports BSXBRL.CoreAssembly.ZipUnzip
Imports CULURE = System.Globalization.CultureInfo
Imports App

Partial Public Class frm_GenerateXml2012_14
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The `level` argument is really a parent id: the recursive call passes the new node's `_Pid`,
    ''' so a row with `_level` 12 becomes a child of the node whose `_Pid` is 12.
    ''' </summary>
    Private Sub BuildTaxonomyTree(ByVal parentNode As AdvancedDataGridView.TreeGridNode, ByVal level As Integer, ByVal source As DataTable, axis As Integer, Optional rowIndex As Integer = 0, Optional elementGroup As String = "", Optional conceptClass As String = "")

        Try
            ' When no row sits at this level, only the axis handling in the Else branch runs and
            ' no plain child nodes are added.
            If source.Select("_level=" & level).Length > 0 Then


                ' `parentNode.Tag(3)` is the parent's `_ChildAxis`, or 0 when its concept was not
                ' found in `tbl_taxonomy`.
                If Not HasMatchingRows(CInt(Val(parentNode.Tag(3)))) Then

                    For Each iRow As DataRow In source.Select("_parentAxis=" & axis & "", "index")
                        _errorList = New ArrayList()
                        ' `_errorList` is refilled for each axis row with the `_Pid` of every row
                        ' whose `_parent` is that axis row, in index order.
                        For Each iParentRow As DataRow In source.Select("_parent=" & iRow("_Pid"), "index")
                            _errorList.Add(iParentRow("_Pid"))
                        Next

                        For Each aParentRow As Integer In _errorList
                            ' Each child id is built under the same parent node, with the parent's
                            ' `_axis` (`Tag(2)`), the caller's row index and the parent's cell 1
                            ' value.
                            BuildTaxonomyNodes(parentNode, aParentRow, source, zc(parentNode.Tag(2)), 0, rowIndex, parentNode.Cells(1).Value, conceptClass)
                        Next

                        If parentNode.HasChildren = True Then
                            CType(parentNode, AdvancedDataGridView.TreeGridNode).Expand()
                        End If
                    Next

                End If
                For Each iRow As DataRow In source.Select("_level=" & level)
                    Try
                        With parentNode.Nodes.Add(iRow("concept"))

                            Dim H As AdvancedDataGridView.TreeGridNode
                            ' The node just added is always the last in the collection, so H
                            ' refers to it.
                            H = parentNode.Nodes(parentNode.Nodes.Count - 1)
                            H.Tag = New ArrayList()
                            ' Cell 5 anticipates the number this node's `dt_taxonomy` row receives
                            ' once `_rowCounter` is incremented further down, assuming no earlier
                            ' step throws.
                            H.Cells(5).Value = _rowCounter + 1
                            ' Tag layout that later code reads by index: 0 `_Pid`, 1 prefix, 2
                            ' `_axis`, 3 `_ChildAxis`, 4 full path, 5 nillable, 6 abstract, 7 raw
                            ' nsprefix, 8 `_level`.
                            H.Tag.Add(iRow("_Pid"))
                            Dim ffff As String
                            ' The full path of the node in the grid serves as the lookup key for
                            ' `tbl_taxonomy` and for `_levelLookup`.
                            ffff = tgv_Taxonomy.FullPath(H, "")
                            H.Cells(7).Value = Trim(CStr(iRow("_deiID"))).ToLower()
                            If ModelDataSet.Tables("tbl_taxonomy").Select("concept='" & GetFormat(ffff) & "'").Length > 0 Then
                                Dim infoRow As DataRow = ModelDataSet.Tables("tbl_taxonomy").Select("concept='" & GetFormat(ffff) & "'")(0)
                                '-----fill ns prefix -------
                                If Trim(zc(iRow("nsprefix"))).ToLower() = "i" Then
                                    ' The prefixes "i" and "d", compared case-insensitively, are
                                    ' stored as an empty prefix at Tag(1), while Tag(7) still
                                    ' keeps the raw value.
                                    H.Tag.Add("")
                                ElseIf Trim(zc(iRow("nsprefix"))).ToLower() = "d" Then
                                    H.Tag.Add("")
                                Else
                                    H.Tag.Add(iRow("nsprefix"))
                                End If
                                '-------------------------
                                H.Tag.Add(Val(zc(infoRow("_axis"))))
                                H.Tag.Add(Val(zc(infoRow("_ChildAxis"))))
                                H.Tag.Add(ffff)
                                H.Tag.Add(iRow("nillable"))
                                H.Tag.Add(iRow("abstract"))
                                H.Tag.Add(iRow("nsprefix"))
                                H.Tag.Add(Val(zc(infoRow("_level"))))
                                If Trim(zc(infoRow("_deiID"))) <> "" Then
                                    H.Cells(2).Value = Trim(zc(infoRow("_deiID")))
                                Else
                                    ' Without a `_deiID`, the label minus its marker suffix is
                                    ' used, so "Assets [abstract]" gives "Assets".
                                    H.Cells(2).Value = Trim(zc(H.Cells(0).Value)).Replace(" [abstract]", "").Replace(" [text block]", "").Replace(" [table]", "").Replace(" [axis]", "").Replace(" [line items]", "")
                                End If
                            Else
                                If Trim(zc(iRow("nsprefix"))).ToLower() = "i" Then
                                    H.Tag.Add("")
                                ElseIf Trim(zc(iRow("nsprefix"))).ToLower() = "d" Then
                                    H.Tag.Add("")
                                Else
                                    H.Tag.Add(iRow("nsprefix"))
                                End If
                                ' Zero placeholders keep the Tag indices identical to the found
                                ' case, so `Tag(3)` and `Tag(8)` stay readable.
                                H.Tag.Add(0)
                                H.Tag.Add(0)
                                H.Tag.Add(ffff)
                                H.Tag.Add(iRow("nillable"))
                                H.Tag.Add(iRow("abstract"))
                                H.Tag.Add(iRow("nsprefix"))
                                H.Tag.Add(0)
                                H.Cells(2).Value = Trim(zc(H.Cells(0).Value)).Replace(" [abstract]", "").Replace(" [text block]", "").Replace(" [table]", "").Replace(" [axis]", "").Replace(" [line items]", "")


                            End If

                            ' Runs only after the Tag list is complete, so any Tag index it reads
                            ' is filled.
                            FillNodeCellFromLookup(H)

                            ' The node expands only when the balance text contains all three of
                            ' "credit", "instant" and "true".
                            If Trim(zc(iRow("balance"))).ToLower().Contains("credit") = True And Trim(zc(iRow("balance"))).ToLower().Contains("instant") = True And Trim(zc(iRow("balance"))).ToLower().Contains("true") = True Then
                                CType(H, AdvancedDataGridView.TreeGridNode).Expand()
                            End If

                            Dim CreditDebitOrder As Boolean = CStr(H.Cells(27).Value).ToLower().Contains(LCase("debitCreditOrder"))
                            ' Only the first node seen for a given full path is recorded, so later
                            ' duplicates keep the earlier index path.
                            If _levelLookup(CStr(H.Tag(4))) Is Nothing Then
                                _levelLookup.Add(CStr(H.Tag(4)), tgv_Taxonomy.FullIndexPath(H))
                            End If
                            If _nodePathsByKey(CStr(iRow("_Pid"))) Is Nothing Then
                                _nodePathsByKey.Add(CStr(iRow("_Pid")), tgv_Taxonomy.FullIndexPath(H))
                            Else

                                ' A repeated `_Pid` is not remapped; instead "pid,concept,parent
                                ' cell 13;" is appended to `_labelBuilder`.
                                _labelBuilder.Append(iRow("_Pid") & "," & iRow("concept") & "," & H.Parent.Cells(13).Value & ";")
                            End If
                            Try
                                H.Cells(6).Value = ""
                                ' Cell 6 is reset to an empty string first, so a failed or empty
                                ' lookup leaves it blank rather than stale.
                                If ModelDataSet.Tables("tbl_label_element").Select("" & GetFormat(H.Tag(0)) & "" & AppSettings.DefaultDateFormat).Length > 0 Then
                                    Dim labelRow As DataRow = ModelDataSet.Tables("tbl_label_element").Select("" & GetFormat(H.Tag(0)) & "" & AppSettings.DefaultDateFormat)(0)

                                    H.Cells(6).Value = Trim(zc(labelRow("concept")))
                                End If
                            Catch ex As Exception
                            End Try
                            Try
                                ' Same pattern as cell 6, but built with the number-format suffix
                                ' instead of the date-format one.
                                H.Cells(15).Value = ""
                                If ModelDataSet.Tables("tbl_label_element").Select("" & GetFormat(H.Tag(0)) & "" & AppSettings.DefaultNumberFormat).Length > 0 Then
                                    Dim labelRow As DataRow = ModelDataSet.Tables("tbl_label_element").Select("" & GetFormat(H.Tag(0)) & "" & AppSettings.DefaultNumberFormat)(0)

                                    H.Cells(15).Value = Trim(zc(labelRow("concept")))
                                End If
                            Catch ex As Exception
                            End Try

                            ' Cell 4 accumulates the numeric `concept` values of all matching
                            ' `tbl_data` rows; `Val` turns non-numeric text into 0.
                            For Each nRow As DataRow In ModelDataSet.Tables("tbl_data").Select("" & GetFormat(H.Tag(0)) & "" & AppSettings.DefaultDateFormat)
                                H.Cells(4).Value = Val(H.Cells(4).Value) + Val(nRow("concept"))
                            Next
                            For Each pRow As DataRow In ModelDataSet.Tables("tbl_data").Select("" & GetFormat(H.Tag(0)) & "" & AppSettings.DefaultNumberFormat)
                                H.Cells(16).Value = Val(H.Cells(16).Value) + Val(pRow("concept"))
                            Next

                            ' Incremented only after the node is fully built, so cell 5 and the
                            ' `dt_taxonomy` row number agree.
                            _rowCounter += 1
                            ' Columns carry the parent's `_Pid` (`H.Parent.Tag(0)`), the cleaned
                            ' prefix `Tag(1)`, the caller's group and class, the summed cell 4 and
                            ' the parent's cell 25.
                            dt_taxonomy.Rows.Add(New Object() {
                                _rowCounter,
                                Val(iRow("_Pid")),
                                H.Parent.Tag(0),
                                Val(iRow("order")),
                                iRow("concept"),
                                iRow("id"),
                                iRow("type"),
                                H.Tag(1),
                                elementGroup,
                                "",
                                conceptClass,
                                Val(zc(H.Cells(4).Value)),
                                iRow("_deiID"),
                                H.Parent.Cells(25).Value})

                            ' Commits the new row right away, leaving `dt_taxonomy` with no
                            ' pending changes between recursive calls.
                            dt_taxonomy.AcceptChanges()

                            ' Recursing with this row's `_Pid` as the level builds its whole
                            ' subtree, depth-first, before the next sibling is added.
                            BuildTaxonomyTree(H, CInt(iRow("_Pid")), source, axis, _rowCounter, elementGroup, conceptClass)
                            If H.HasChildren = True Then
                                CType(H, AdvancedDataGridView.TreeGridNode).Expand()
                            End If


                        End With
                    Catch ex As Exception
                    End Try
                Next
            Else
                ' With no rows at this level, the node is a leaf, but axis members are still
                ' attached when its child axis has no matching rows.
                If Not HasMatchingRows(CInt(Val(parentNode.Tag(3)))) Then

                    For Each iRow As DataRow In source.Select("_parentAxis=" & axis & "", "index")

                        _errorList = New ArrayList()
                        For Each iParentRow As DataRow In source.Select("_parent=" & iRow("_Pid"), "index")
                            _errorList.Add(iParentRow("_Pid"))
                        Next

                        For Each aParentRow As Integer In _errorList
                            BuildTaxonomyNodes(parentNode, aParentRow, source, zc(parentNode.Tag(2)), 0, rowIndex, parentNode.Cells(1).Value, conceptClass)
                        Next
                        If parentNode.HasChildren = True Then
                            CType(parentNode, AdvancedDataGridView.TreeGridNode).Expand()
                        End If
                    Next

                End If
            End If

        Catch ex As Exception
        End Try

    End Sub


End Class
