' Builds the taxonomy tree grid by recursion: each call finds the rows of the element table whose
' parent column equals parentId and adds one TreeGridNode per row under parentNode. Each node's
' cells are filled from its row, and from the first matching detail row in the export data set
' when there is one. Two cells then get totals from period rows, and the node is recorded in
' _fullPathTable, _expandedNodes and dt_taxonomy before the call recurses with the row's own id.
' When parentNode has no such child rows and its cells contain any of several keys, the members of
' each group row for groupId are handed to AddTaxonomyNodes instead. _rowCounter carries the
' dt_taxonomy row id across all calls, and errors are logged and absorbed rather than thrown.
Imports AdvancedDataGridView
Imports App

Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

#Region "'@@@@@@@@@ Form"

#End Region

#Region "'@@@@@@@@@ Taxonomy"

    ''' <summary>
    ''' Adds nodes under parentNode for every element row whose parent column equals parentId, then
    ''' recurses into each one. parentRowId is the dt_taxonomy id of the enclosing node, so child
    ''' rows can point back to it. groupName and note are passed unchanged down the whole recursion
    ''' and copied into every dt_taxonomy row. The parent column must form a tree: a row that is its
    ''' own ancestor makes the recursion run without end.
    ''' </summary>
    Private Sub BuildTreeNodes(parentNode As TreeGridNode, parentId As Integer, elementTable As DataTable, groupId As Integer, Optional parentRowId As Integer = 0, Optional groupName As String = "", Optional note As String = "")
        ' copyRow always points to the same DataRow as row, so writing a copied-back value through
        ' copyRow changes the element row itself.
        Dim copyRow As DataRow
        ' callArgs and copyBack are rebuilt before each late-bound call; copyBack tells whether
        ' the callee changed an argument that must be written back.
        Dim callArgs As Object()
        Dim copyBack As Boolean()
        ' Set to Nothing so the Finally block in the group branch can test its type even if no
        ' enumerator was obtained.
        Dim keyEnumerator As IEnumerator = Nothing
        Try
            ' Counts the rows whose parent column equals parentId and compares the count with a
            ' threshold from ManifestKeyHolder; only above it are child nodes built here,
            ' otherwise the Else branch checks for group expansion.
            If RowSelector2.Select(elementTable, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26021), IndexFormatter.ToText(parentId))).Length > ManifestKeyHolder.GetInt(219232) Then
                ' Runs the same filter again, this time with a sort string, so that children are
                ' added in that sort order.
                Dim childRows As DataRow() = RowSelector.SelectRows(elementTable, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26021), IndexFormatter.ToText(parentId)), ManifestDataHolder.GetString2(128608))
                ' Start index and step both come from ManifestKeyHolder, so the loop visits
                ' childRows in sort order at that stride.
                For rowIndex As Integer = ManifestKeyHolder.GetInt(219236) To childRows.Length - 1 Step ManifestKeyHolder.GetInt(220020)
                    Dim row As DataRow = childRows(rowIndex)
                    ' isMarked starts from the low byte of a ManifestKeyHolder integer: any
                    ' nonzero low byte gives True.
                    Dim isMarked As Boolean = (ManifestKeyHolder.GetInt(219240) And &HFF) <> 0
                    ' Seven substring tests on the same normalized row column are turned into 1 or
                    ' 0 and each compared with its own expected integer. Because And does not
                    ' short-circuit, all seven tests run every time. The row takes the marked path
                    ' only when every result equals its expected value.
                    If If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(219244) _
                        And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(219248) _
                        And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(158501)), 1, 0) = ManifestKeyHolder.GetInt(219252) _
                        And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135311))), 1, 0) = ManifestKeyHolder.GetInt(219256) _
                        And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135176))), 1, 0) = ManifestKeyHolder.GetInt(219260) _
                        And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158534))), 1, 0) = ManifestKeyHolder.GetInt(219264) _
                        And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158565))), 1, 0) = ManifestKeyHolder.GetInt(219268) Then
                        ' A row that passes all seven tests gets its own isMarked value. Later
                        ' this flag skips the period totals and decides the leaf flag.
                        isMarked = (ManifestKeyHolder.GetInt(219272) And &HFF) <> 0
                        ' A marked row is kept only if a named table in AppSettings.ExportData has
                        ' at least one row whose filter column equals this row's id column; with
                        ' no match the row gets no node, no dt_taxonomy row and no recursion.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(20559)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26326), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016))))))).Length = 0 Then
                            Continue For
                        End If
                    End If

                    ' Per-row guard: a failure anywhere below is logged and the loop moves to the
                    ' next row. The node added just below stays in parentNode.Nodes even if
                    ' filling its cells fails part way.
                    Try
                        ' The cell-values array is sized from ManifestKeyHolder, and only one slot
                        ' is filled, from the row's name column; the other cells start empty.
                        Dim nodeValues As Object() = New Object(ManifestKeyHolder.GetInt(219276) - 1) {}
                        nodeValues(ManifestKeyHolder.GetInt(219280)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130))
                        parentNode.Nodes.Add(nodeValues)
                        ' The node just added is the last one in the collection, and it is read
                        ' back by counting from the end by an offset from ManifestKeyHolder.
                        Dim node As TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - ManifestKeyHolder.GetInt(219284))

                        ' Each node gets a fresh tag object, so no two nodes share tag state.
                        NodeTagSetter.SetTag(node, ListFactory.CreateStyle())

                        ' A late-bound call on the node's cell collection, with the member named
                        ' by a ManifestDataHolder string, passes the row's id column. If copyBack
                        ' is set afterwards, the possibly changed argument is written back into
                        ' that column of the element row.
                        callArgs = New Object(ManifestKeyHolder.GetInt(219288) - 1) {}
                        copyRow = row
                        callArgs(ManifestKeyHolder.GetInt(219292)) = RowFieldReader.GetColumnValue(copyRow, ManifestDataHolder.GetString2(26016))
                        copyBack = New Boolean(ManifestKeyHolder.GetInt(219296) - 1) {}
                        copyBack(ManifestKeyHolder.GetInt(219300)) = ManifestKeyHolder.GetInt(219304) <> 0
                        MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(219308) <> 0)
                        If copyBack(ManifestKeyHolder.GetInt(219312)) Then
                            RowValueWriter.SetRowValue(copyRow, ManifestDataHolder.GetString2(26016), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(219316)))))
                        End If

                        ' nodeKey is a cell value read by late-bound index; it keys the detail
                        ' lookup below and is later passed back into the cells.
                        callArgs = New Object(ManifestKeyHolder.GetInt(219320) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(219324)) = ManifestKeyHolder.GetInt(219328)
                        Dim nodeKey As String = StringConverter.ToText(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), callArgs, Nothing))
                        ' A cell receives the normalized key form of another row column,
                        ' independent of the detail lookup.
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(219332)), TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(27604))))))

                        ' Looks up detail rows in another ExportData table with a three-part
                        ' filter built around nodeKey; only when at least one exists do the
                        ' detail-based cell values apply.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(nodeKey), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(219336) Then
                            ' The same filter is run a second time and its first row (index from
                            ' ManifestKeyHolder) supplies all the detail values below; any further
                            ' matches are ignored.
                            Dim detailRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(nodeKey), ManifestDataHolder.GetString2(12688)))(ManifestKeyHolder.GetInt(219340))

                            ' Three-way choice on one normalized row column: a match with the
                            ' first fixed text passes one fixed replacement, a match with the
                            ' second passes another, and any other value is passed as is, with
                            ' copy-back into the row. The third argument sets how CompareString
                            ' treats the comparison and comes from ManifestKeyHolder.
                            If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(219344) <> 0) = 0 Then
                                callArgs = New Object(ManifestKeyHolder.GetInt(219348) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(219352)) = ManifestDataHolder.GetString2(218210)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(219356) <> 0)
                            ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(219360) <> 0) = 0 Then
                                callArgs = New Object(ManifestKeyHolder.GetInt(219364) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(219368)) = ManifestDataHolder.GetString2(218228)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(219372) <> 0)
                            Else
                                callArgs = New Object(ManifestKeyHolder.GetInt(219376) - 1) {}
                                copyRow = row
                                callArgs(ManifestKeyHolder.GetInt(219380)) = RowFieldReader.GetColumnValue(copyRow, ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(219384) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(219388)) = ManifestKeyHolder.GetInt(219392) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(219396) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(219400)) Then
                                    RowValueWriter.SetRowValue(copyRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(219404)))))
                                End If
                            End If

                            ' Two numeric detail columns are formatted by NumberConverter and
                            ' passed in turn to the same member, so the cells get detail-row
                            ' figures instead of the constants used when no detail row exists.
                            callArgs = New Object(ManifestKeyHolder.GetInt(219408) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(219412)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(detailRow, ManifestDataHolder.GetString2(19812)))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(219416) <> 0)

                            callArgs = New Object(ManifestKeyHolder.GetInt(219420) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(219424)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(detailRow, ManifestDataHolder.GetString2(21098)))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(219428) <> 0)

                            ' nodeKey is passed by reference. When copyBack is set, the returned
                            ' object is changed to String and replaces nodeKey for the rest of
                            ' this iteration, including the period lookups and the key cell read
                            ' later.
                            callArgs = New Object(ManifestKeyHolder.GetInt(219432) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(219436)) = nodeKey
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(219440) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(219444)) = ManifestKeyHolder.GetInt(219448) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(219452) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(219456)) Then
                                nodeKey = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(219460))), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If

                            ' Each of the next three blocks passes one row column to a late-bound
                            ' member with copy-back, so the element row may be changed by the
                            ' node's cell handling.
                            callArgs = New Object(ManifestKeyHolder.GetInt(219464) - 1) {}
                            copyRow = row
                            callArgs(ManifestKeyHolder.GetInt(219468)) = RowFieldReader.GetColumnValue(copyRow, ManifestDataHolder.GetString2(128439))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(219472) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(219476)) = ManifestKeyHolder.GetInt(219480) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(219484) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(219488)) Then
                                RowValueWriter.SetRowValue(copyRow, ManifestDataHolder.GetString2(128439), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(219492)))))
                            End If

                            callArgs = New Object(ManifestKeyHolder.GetInt(219496) - 1) {}
                            copyRow = row
                            callArgs(ManifestKeyHolder.GetInt(219500)) = RowFieldReader.GetColumnValue(copyRow, ManifestDataHolder.GetString2(219702))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(219504) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(219508)) = ManifestKeyHolder.GetInt(219512) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(219516) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(219520)) Then
                                RowValueWriter.SetRowValue(copyRow, ManifestDataHolder.GetString2(219702), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(219524)))))
                            End If

                            callArgs = New Object(ManifestKeyHolder.GetInt(219528) - 1) {}
                            copyRow = row
                            callArgs(ManifestKeyHolder.GetInt(219532)) = RowFieldReader.GetColumnValue(copyRow, ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(219536) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(219540)) = ManifestKeyHolder.GetInt(219544) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(219548) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(219552)) Then
                                RowValueWriter.SetRowValue(copyRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(219556)))))
                            End If

                            callArgs = New Object(ManifestKeyHolder.GetInt(219560) - 1) {}
                            ' A third detail number, formatted the same way, goes to the other
                            ' late-bound member.
                            callArgs(ManifestKeyHolder.GetInt(219564)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(detailRow, ManifestDataHolder.GetString2(148082)))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(219568) <> 0)

                            ' If the detail row's text column is not empty, that text fills the
                            ' cell directly. The comparison with "" uses a flag from
                            ' ManifestKeyHolder.
                            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(detailRow, ManifestDataHolder.GetString2(27604))))), "", ManifestKeyHolder.GetInt(219572) <> 0) <> 0 Then
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(219576)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(detailRow, ManifestDataHolder.GetString2(27604))))))
                            Else
                                ' Otherwise the cell keeps its current text with five
                                ' ManifestDataHolder substrings removed in turn. Each removal
                                ' works on the result of the one before, so the order of the five
                                ' Replace calls matters.
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(219580)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(219584)))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                            End If

                        Else
                            ' No detail row: the same three-way choice on the row column runs as
                            ' in the detail branch.
                            If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(219588) <> 0) = 0 Then
                                callArgs = New Object(ManifestKeyHolder.GetInt(219592) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(219596)) = ManifestDataHolder.GetString2(218210)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(219600) <> 0)
                            ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(219604) <> 0) = 0 Then
                                callArgs = New Object(ManifestKeyHolder.GetInt(219608) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(219612)) = ManifestDataHolder.GetString2(218228)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(219616) <> 0)
                            Else
                                callArgs = New Object(ManifestKeyHolder.GetInt(219620) - 1) {}
                                copyRow = row
                                callArgs(ManifestKeyHolder.GetInt(219624)) = RowFieldReader.GetColumnValue(copyRow, ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(219628) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(219632)) = ManifestKeyHolder.GetInt(219636) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(219640) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(219644)) Then
                                    RowValueWriter.SetRowValue(copyRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(219648)))))
                                End If
                            End If

                            ' Without a detail row the numeric cells get fixed integers from
                            ' ManifestKeyHolder instead of formatted detail figures.
                            callArgs = New Object(ManifestKeyHolder.GetInt(219652) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(219656)) = ManifestKeyHolder.GetInt(219660)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(219664) <> 0)

                            callArgs = New Object(ManifestKeyHolder.GetInt(219668) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(219672)) = ManifestKeyHolder.GetInt(219676)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(219680) <> 0)

                            ' nodeKey is passed with copy-back exactly as in the detail branch, so
                            ' a changed key is kept for the later lookups.
                            callArgs = New Object(ManifestKeyHolder.GetInt(219684) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(219688)) = nodeKey
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(219692) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(219696)) = ManifestKeyHolder.GetInt(219700) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(219704) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(219708)) Then
                                nodeKey = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(219712))), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If

                            ' The same three row-column passes with copy-back as in the detail
                            ' branch, in the same order.
                            callArgs = New Object(ManifestKeyHolder.GetInt(219716) - 1) {}
                            copyRow = row
                            callArgs(ManifestKeyHolder.GetInt(219720)) = RowFieldReader.GetColumnValue(copyRow, ManifestDataHolder.GetString2(128439))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(219724) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(219728)) = ManifestKeyHolder.GetInt(219732) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(219736) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(219740)) Then
                                RowValueWriter.SetRowValue(copyRow, ManifestDataHolder.GetString2(128439), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(219744)))))
                            End If

                            callArgs = New Object(ManifestKeyHolder.GetInt(219748) - 1) {}
                            copyRow = row
                            callArgs(ManifestKeyHolder.GetInt(219752)) = RowFieldReader.GetColumnValue(copyRow, ManifestDataHolder.GetString2(219702))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(219756) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(219760)) = ManifestKeyHolder.GetInt(219764) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(219768) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(219772)) Then
                                RowValueWriter.SetRowValue(copyRow, ManifestDataHolder.GetString2(219702), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(219776)))))
                            End If

                            callArgs = New Object(ManifestKeyHolder.GetInt(219780) - 1) {}
                            copyRow = row
                            callArgs(ManifestKeyHolder.GetInt(219784)) = RowFieldReader.GetColumnValue(copyRow, ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(219788) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(219792)) = ManifestKeyHolder.GetInt(219796) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(219800) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(219804)) Then
                                RowValueWriter.SetRowValue(copyRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(219808)))))
                            End If

                            ' A fixed integer takes the place of the third detail number.
                            callArgs = New Object(ManifestKeyHolder.GetInt(219812) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(219816)) = ManifestKeyHolder.GetInt(219820)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(219824) <> 0)

                            ' In this branch the cell text is always cleaned with the same five
                            ' removals, because there is no detail text to use instead.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(219828)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(219832)))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                        End If

                        ' Called only after every cell of the node has been filled, so it sees the
                        ' final values of this iteration.
                        LoadNodeValue(node)

                        ' A subset of the earlier tests (three of the seven, with their own
                        ' expected integers) decides whether the node's default cell style gets a
                        ' default colour setting before its children are built.
                        If If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(219836) _
                            And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(219840) _
                            And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(158501)), 1, 0) = ManifestKeyHolder.GetInt(219844) Then

                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), NodeStyleColorProvider.CreateDefault())
                        End If

                        Dim acnt As Boolean = StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(219848))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(368631)))

                        ' The first node whose key cell has a given value stores its full index
                        ' path in _fullPathTable; later nodes with the same key do not overwrite
                        ' it.
                        callArgs = New Object(ManifestKeyHolder.GetInt(219852) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(219856)) = ManifestKeyHolder.GetInt(219860)
                        If HashLookup.GetValue(_fullPathTable, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), callArgs, Nothing))) Is Nothing Then
                            callArgs = New Object(ManifestKeyHolder.GetInt(219864) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(219868)) = ManifestKeyHolder.GetInt(219872)
                            HashAdder.AddEntry(_fullPathTable, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), callArgs, Nothing)), tgv_Taxonomy.FullIndexPath(node))
                        End If

                        ' _expandedNodes is keyed by the element row's id column, and again the
                        ' first path stored for an id is kept.
                        If HashLookup.GetValue(_expandedNodes, KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                            HashAdder.AddEntry(_expandedNodes, KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(node))
                        End If

                        ' Both total cells are reset here so that the loops below add up only this
                        ' node's period rows.
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(219876)), "")
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(219880)), "")
                        ' Marked rows skip both totals, so their total cells stay empty.
                        If Not isMarked Then
                            callArgs = New Object(ManifestKeyHolder.GetInt(219884) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(219888)) = ManifestKeyHolder.GetInt(219892)
                            ' The period rows are filtered on the node's key cell plus a column
                            ' compared using AppSettings.DefaultDateFormat.
                            Dim firstPeriodRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), callArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultDateFormat))
                            ' The amount column of each period row is added to the running cell
                            ' value. For example, rows with 100 and 250 raise the total by 350.
                            For periodIndex As Integer = ManifestKeyHolder.GetInt(219896) To firstPeriodRows.Length - 1 Step ManifestKeyHolder.GetInt(219908)
                                Dim periodRow As DataRow = firstPeriodRows(periodIndex)
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(219900)), DoubleConverter.ToDouble(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(219904))))) + DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(periodRow, ManifestDataHolder.GetString2(21383)))))
                            Next

                            ' The second total uses the same table and key but filters with
                            ' AppSettings.DefaultNumberFormat, and accumulates into a different
                            ' cell.
                            callArgs = New Object(ManifestKeyHolder.GetInt(219912) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(219916)) = ManifestKeyHolder.GetInt(219920)
                            Dim secondPeriodRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), callArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultNumberFormat))
                            For periodIndex As Integer = ManifestKeyHolder.GetInt(219924) To secondPeriodRows.Length - 1 Step ManifestKeyHolder.GetInt(219936)
                                Dim periodRow As DataRow = secondPeriodRows(periodIndex)
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(219928)), DoubleConverter.ToDouble(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(219932))))) + DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(periodRow, ManifestDataHolder.GetString2(21383)))))
                            Next
                        End If

                        ' _rowCounter is shared by every recursive call and only ever moves
                        ' forward, so each node's dt_taxonomy row gets a fresh id. The same value
                        ' becomes parentRowId for its children.
                        _rowCounter += ManifestKeyHolder.GetInt(219940)

                        ' The dt_taxonomy row holds the new id, the element id, the parent's
                        ' dt_taxonomy id, a second numeric element column, name-like row columns,
                        ' the node's key cell, groupName, an empty slot, note, a formatted cell
                        ' total and the row's key text. Slot positions all come from
                        ' ManifestKeyHolder.
                        Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(219944) - 1) {}
                        rowValues(ManifestKeyHolder.GetInt(219948)) = _rowCounter
                        rowValues(ManifestKeyHolder.GetInt(219952)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016))))
                        rowValues(ManifestKeyHolder.GetInt(219956)) = parentRowId
                        rowValues(ManifestKeyHolder.GetInt(219960)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(128536))))
                        rowValues(ManifestKeyHolder.GetInt(219964)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130))
                        rowValues(ManifestKeyHolder.GetInt(219968)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(128399))
                        rowValues(ManifestKeyHolder.GetInt(219972)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(28060))
                        Dim keyColumn As Integer = ManifestKeyHolder.GetInt(219976)
                        callArgs = New Object(ManifestKeyHolder.GetInt(219980) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(219984)) = ManifestKeyHolder.GetInt(219988)
                        rowValues(keyColumn) = App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), callArgs, Nothing)
                        rowValues(ManifestKeyHolder.GetInt(219992)) = groupName
                        rowValues(ManifestKeyHolder.GetInt(219996)) = ""
                        rowValues(ManifestKeyHolder.GetInt(220000)) = note
                        rowValues(ManifestKeyHolder.GetInt(220004)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(220008))))))
                        rowValues(ManifestKeyHolder.GetInt(220012)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(27604))
                        ' The parent's row is added before recursing, so dt_taxonomy lists each
                        ' node before all of its descendants.
                        RowAdder.AddRow(RowCollectionProvider.GetRows(dt_taxonomy), rowValues)
                        ' AcceptChanges after every add marks the new row as unchanged, so the
                        ' table never holds pending additions.
                        TableChangesAccepter.AcceptChanges(dt_taxonomy)
                        ' Recurses with this row's id as the new parentId and the fresh
                        ' _rowCounter as parentRowId; groupId, groupName and note pass through
                        ' unchanged.
                        BuildTreeNodes(node, IntConverter.ToInteger(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016))), elementTable, groupId, _rowCounter, groupName, note)

                        ' Checked after recursion: a node that got children gets the default-style
                        ' colour setting, and a childless marked node gets a node flag whose value
                        ' comes from ManifestKeyHolder.
                        If node.HasChildren Then
                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), NodeStyleColorProvider.CreateDefault())
                        ElseIf isMarked Then
                            TreeNodeExpander.SetNodeFlag(node, ManifestKeyHolder.GetInt(220016) <> 0)
                        End If
                    Catch ex As Exception
                        ' Logging and recovery keep one bad row from stopping its siblings; the
                        ' loop continues with the next index.
                        ErrorLogger.LogException(ex)
                        ErrorHandler.Recover()
                    End Try
                Next

            Else
                ' Reached when parentNode has no child rows by parent id. isGroupNode ORs
                ' substring tests of several of parentNode's cells against fixed keys, so any
                ' single match is enough.
                callArgs = New Object(ManifestKeyHolder.GetInt(220024) - 1) {}
                callArgs(ManifestKeyHolder.GetInt(220028)) = ManifestKeyHolder.GetInt(220032)
                Dim isGroupNode As Boolean = StringMatcher.Contains(TextNormalizer.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(parentNode), callArgs, Nothing)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134871)))
                callArgs = New Object(ManifestKeyHolder.GetInt(220036) - 1) {}
                callArgs(ManifestKeyHolder.GetInt(220040)) = ManifestKeyHolder.GetInt(220044)
                isGroupNode = isGroupNode Or StringMatcher.Contains(TextNormalizer.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(parentNode), callArgs, Nothing)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158501)))
                callArgs = New Object(ManifestKeyHolder.GetInt(220048) - 1) {}
                callArgs(ManifestKeyHolder.GetInt(220052)) = ManifestKeyHolder.GetInt(220056)
                isGroupNode = isGroupNode Or StringMatcher.Contains(TextNormalizer.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(parentNode), callArgs, Nothing)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135176)))
                callArgs = New Object(ManifestKeyHolder.GetInt(220060) - 1) {}
                callArgs(ManifestKeyHolder.GetInt(220064)) = ManifestKeyHolder.GetInt(220068)
                isGroupNode = isGroupNode Or StringMatcher.Contains(TextNormalizer.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(parentNode), callArgs, Nothing)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(368708)))
                callArgs = New Object(ManifestKeyHolder.GetInt(220072) - 1) {}
                callArgs(ManifestKeyHolder.GetInt(220076)) = ManifestKeyHolder.GetInt(220080)
                isGroupNode = isGroupNode Or StringMatcher.Contains(TextNormalizer.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(parentNode), callArgs, Nothing)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135336)))
                callArgs = New Object(ManifestKeyHolder.GetInt(220084) - 1) {}
                callArgs(ManifestKeyHolder.GetInt(220088)) = ManifestKeyHolder.GetInt(220092)
                If isGroupNode Or StringMatcher.Contains(TextNormalizer.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(parentNode), callArgs, Nothing)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135410))) Then

                    ' Group rows are chosen by groupId with a three-part filter and sorted like
                    ' the child rows.
                    Dim groupRows As DataRow() = RowSelector.SelectRows(elementTable, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(368745), IndexFormatter.ToText(groupId), ManifestDataHolder.GetString2(368760)), ManifestDataHolder.GetString2(128608))
                    For groupIndex As Integer = ManifestKeyHolder.GetInt(220096) To groupRows.Length - 1 Step ManifestKeyHolder.GetInt(220128)
                        Dim groupRow As DataRow = groupRows(groupIndex)

                        ' _changeHistory is replaced by a new list for every group row, so it only
                        ' ever holds the member ids of the current group.
                        _changeHistory = ListFactory.CreateStyle()

                        ' The member filter is built by joining a ManifestDataHolder prefix with
                        ' the group row's id; each member's id is collected first, and the nodes
                        ' are built afterwards.
                        Dim memberRows As DataRow() = RowSelector.SelectRows(elementTable, StringConverter.ToText(StringJoiner2.Join(ManifestDataHolder.GetString2(26326), RowFieldReader.GetColumnValue(groupRow, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
                        For memberIndex As Integer = ManifestKeyHolder.GetInt(220100) To memberRows.Length - 1 Step ManifestKeyHolder.GetInt(220104)
                            Dim memberRow As DataRow = memberRows(memberIndex)
                            ListIndexer.AddItem(_changeHistory, ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(memberRow, ManifestDataHolder.GetString2(26016))))
                        Next
                        Try
                            keyEnumerator = EnumeratorFactory3.GetEnumerator(_changeHistory)
                            ' For each collected id, AddTaxonomyNodes receives parentNode, a cell
                            ' value read from parentNode, a fixed integer, parentRowId, another
                            ' parentNode cell's text and note, so members attach under the same
                            ' parent.
                            While EnumeratorMoveNext.MoveNext(keyEnumerator)
                                Dim memberKey As Integer = IntConverter.ToInteger(EnumeratorCurrent.GetCurrent(keyEnumerator))
                                callArgs = New Object(ManifestKeyHolder.GetInt(220108) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(220112)) = ManifestKeyHolder.GetInt(220116)
                                AddTaxonomyNodes(parentNode, memberKey, elementTable, SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(parentNode), callArgs, Nothing))), ManifestKeyHolder.GetInt(220120), parentRowId, StringConverter.ToText(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(parentNode.Cells, ManifestKeyHolder.GetInt(220124)))), note)
                            End While
                        Finally
                            ' Runs even when AddTaxonomyNodes throws, so a disposable enumerator
                            ' is released before the outer Catch handles the error.
                            If TypeOf keyEnumerator Is IDisposable Then
                                ComponentDisposer.DisposeUtil(TryCast(keyEnumerator, IDisposable))
                            End If
                        End Try
                        ' Checked after each group row's members are added, so parentNode gets the
                        ' style setting as soon as it has any children.
                        If parentNode.HasChildren Then
                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(parentNode), NodeStyleColorProvider.CreateDefault())
                        End If
                    Next
                End If

            End If
        Catch ex As Exception
            ' Failures outside the per-row guard, such as a failed selection or group expansion,
            ' end this call after logging; the caller, including a parent recursion level, gets no
            ' exception and goes on with its next row.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try

    End Sub

#End Region

End Class
