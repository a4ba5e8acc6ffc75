' Builds a grid view's taxonomy tree from a flat DataTable, one level per call. Each call selects
' the child rows of a given row, adds a TreeGridNode for each, fills its cells from that row and
' from a matching ModelDataSet row, then recurses into the new node. Each node is also recorded as
' a row in dt_taxonomy and in two first-come lookups, LabelPathIndex and CodePathIndex, which map
' a label or id to the node's index path. Rows whose GetString2(79502) column contains a certain
' key take one of two other paths: one passes ids to PopulateNodes, the other walks dcStatements
' rows and passes their subtrees to BuildTaxonomyTree. The form fields _isSaving, _currentFilter,
' _rootIndex, _changeList and RowSequence carry state between calls, so the order in which
' siblings and descendants are visited changes what later nodes see.
Imports App
Imports App.ManifestDataHolder
Imports App.ManifestKeyHolder
Imports App.RowFieldReader

Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds one level of child nodes under nodeRow for the rows of dt tied to row, then recurses
    ''' into each child. strPath changes the child filter only at a call where it is non-empty,
    ''' because the recursive call at the end always passes an empty path. intVal is the RowSequence
    ''' value of the parent's dt_taxonomy row, and every row this call adds stores it as its third
    ''' value. Nothing is returned and every exception is caught, so a caller sees a failure only as
    ''' missing nodes or rows.
    ''' </summary>
    Private Sub PopulateTaggingTree(row As DataRow, nodeRow As AdvancedDataGridView.TreeGridNode, dt As DataTable,
                                    Optional strPath As String = "", Optional intVal As Integer = 0)
        ' This outer Try wraps the child selection and both special paths. Together with the Exit
        ' Try statements, it is how a special path ends the call without reaching the generic
        ' child loop.
        Try
            Dim lev_id As Integer = App.StringComparer.CompareString(TextNormalizer.Normalize(KeyConverter.ToKey(GetColumnValue(row, GetString2(21130)))),
                                                                     TextNormalizer.NormalizeKey(GetString2(372971)), GetInt(267684) <> 0)
            Dim dcRows As DataRow()
            ' CompareString returns 0 on a match, so an empty strPath selects children by row's
            ' GetString2(26016) value alone. Both selections sort by the same GetString2(128608)
            ' expression, which fixes the order in which children are added and RowSequence
            ' numbers are given out.
            If App.StringComparer.CompareString(strPath, "", GetInt(267688) <> 0) = 0 Then
                ' The filter text is the GetString2(26021) prefix followed by row's
                ' GetString2(26016) value, so only rows tied to that value are returned.
                dcRows = RowSelector.SelectRows(dt, StringConverter.ToText(StringJoiner2.Join(GetString2(26021), GetColumnValue(row, GetString2(26016)))), GetString2(128608))
            Else
                ' Same shape as the empty-path filter, but the prefix is built by FilterBuilder3
                ' around strPath.
                dcRows = RowSelector.SelectRows(dt, StringConverter.ToText(StringJoiner2.Join(FilterBuilder3.BuildFilter(GetString2(219526), strPath, GetString2(219551)), GetColumnValue(row, GetString2(26016)))), GetString2(128608))
            End If
            ' rowRef, args and copyBack are shared by every late-bound call below. Each call
            ' rebuilds them first, because a value left from an earlier call would be written back
            ' into the wrong row or column.
            Dim rowRef As DataRow
            Dim args As Object()
            Dim copyBack As Boolean()
            ' _isSaving is set on entering this block and is reset at its end only when neither
            ' special path applies.
            If StringMatcher.Contains(TextNormalizer.Normalize(SessionState.Clean(GetColumnValue(row, GetString2(79502)))), TextNormalizer.NormalizeKey(GetString2(373060))) Then
                _isSaving = GetInt(267692) <> 0
                ' First special path, taken when row's GetString2(148082) value formatted by
                ' NumberConverter equals GetConstant(267696). Nodes are then filled per id through
                ' PopulateNodes instead of the generic loop.
                If NumberConverter.Format(SessionState.Clean(GetColumnValue(row, GetString2(148082)))) = GetConstant(267696) Then
                    Try
                        ' _rootIndex takes the id of one row chosen by the GetString2(26021)
                        ' prefix, row's GetString2(28330) value and a fixed suffix. If that
                        ' selection is empty or the value does not convert, the exception is
                        ' swallowed and _rootIndex keeps its previous value.
                        _rootIndex = IntConverter.ToInteger(GetColumnValue(RowSelector.SelectRows(dt, StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(GetString2(26021), GetColumnValue(row, GetString2(28330))), GetString2(373087))), GetString2(128608))(GetInt(267704)), GetString2(26016)))
                    Catch ex As Exception
                    End Try
                    ' The dt_phs rows are chosen by a filter that puts row's GetString2(96981)
                    ' value between GetString2(368745) and GetString2(12688).
                    Dim dt_phs As DataRow() = RowSelector.SelectRows(dt, StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(GetString2(368745), GetColumnValue(row, GetString2(96981))), GetString2(12688))), GetString2(128608))
                    For Each row_ph As DataRow In dt_phs
                        ' _changeList is replaced for each dt_phs row, so ids collected for one
                        ' row never reach the PopulateNodes calls for the next.
                        _changeList = ListFactory.CreateStyle()
                        ' Every row whose GetString2(26326) value equals the dt_phs row's id adds
                        ' its own id to _changeList, in GetString2(128608) order.
                        Dim Cols As DataRow() = RowSelector.SelectRows(dt, StringConverter.ToText(StringJoiner2.Join(GetString2(26326), GetColumnValue(row_ph, GetString2(26016)))), GetString2(128608))
                        For Each clm As DataRow In Cols
                            ListIndexer.Add(_changeList, GetColumnValue(clm, GetString2(26016)))
                        Next
                        ' Each collected id becomes an Integer and goes to PopulateNodes with the
                        ' same nodeRow, so the ids of all dt_phs rows add their nodes under this
                        ' one parent. The nodeRow cell read through LateIndexReader and row's
                        ' label are passed unchanged every time.
                        For Each item As Object In _changeList
                            Dim periodId As Integer = IntConverter.ToInteger(item)
                            PopulateNodes(nodeRow, periodId, dt, SessionState.Clean(LateIndexReader.InvokeGet(NodeAccessor.GetCells(nodeRow), New Object() {GetInt(267728)}, Nothing)),
                                          GetInt(267732), intVal, "", StringConverter.ToText(GetColumnValue(row, GetString2(21130))))
                        Next
                        ' A parent that gained children gets its default cell style and a new
                        ' default color passed to ChildNodeAdder.AddNode. This check sits inside
                        ' the dt_phs loop, so it can run more than once for the same parent.
                        If nodeRow.HasChildren Then
                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(nodeRow), NodeStyleColorProvider.CreateDefault())
                        End If
                    Next
                    ' Exit Try jumps past the outer End Try and so ends the method. Neither the
                    ' second special path nor the generic child loop runs for this row.
                    Exit Try
                End If
                ' Second special path, taken when the same formatted value equals
                ' GetConstant(267740) instead. Its nodes come from the rows matched for each
                ' dcStatements row, and their subtrees are built by BuildTaxonomyTree rather than
                ' by this method.
                If NumberConverter.Format(SessionState.Clean(GetColumnValue(row, GetString2(148082)))) = GetConstant(267740) Then
                    ' The same selection that supplied _rootIndex in the first path, here iterated
                    ' in full.
                    Dim dcStatements As DataRow() = RowSelector.SelectRows(dt, StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(GetString2(26021), GetColumnValue(row, GetString2(28330))), GetString2(373087))), GetString2(128608))
                    For Each row_stm As DataRow In dcStatements
                        Dim intaspsr As Integer = IntConverter.ToInteger(GetColumnValue(row_stm, GetString2(128536)))
                        ' Each dcStatements row's own GetString2(96981) value drives the dtPeriod
                        ' selection, so each one contributes its own set of child rows.
                        Dim dtPeriod As DataRow() = RowSelector.SelectRows(dt, StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(GetString2(368745), GetColumnValue(row_stm, GetString2(96981))), GetString2(12688))), GetString2(128608))
                        For Each dt_child As DataRow In dtPeriod
                            ' isRestricted starts from a GetInt value and is switched only when
                            ' all seven tests below hold.
                            Dim isRestricted As Boolean = GetInt(267756) <> 0
                            ' Each test turns a Contains check on the row's GetString2(79519) text
                            ' into 1 or 0 and compares it with its own GetInt value, so the row
                            ' matches only one exact pattern of present and absent substrings.
                            ' VB's And does not short-circuit, so all seven Contains calls run
                            ' every time. For example, a text holding one extra substring whose
                            ' expected flag is 0 fails the whole test.
                            If If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(79519))))), GetString2(129509)), 1, 0) = GetInt(267760) And
                               If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(79519))))), GetString2(158472)), 1, 0) = GetInt(267764) And
                               If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(79519))))), GetString2(158501)), 1, 0) = GetInt(267768) And
                               If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(79519))))), TextNormalizer.NormalizeKey(GetString2(135311))), 1, 0) = GetInt(267772) And
                               If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(79519))))), TextNormalizer.NormalizeKey(GetString2(135176))), 1, 0) = GetInt(267776) And
                               If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(79519))))), TextNormalizer.NormalizeKey(GetString2(158534))), 1, 0) = GetInt(267780) And
                               If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(79519))))), TextNormalizer.NormalizeKey(GetString2(158565))), 1, 0) = GetInt(267784) Then
                                ' A matching row is marked restricted and kept only if the
                                ' ModelDataSet GetString2(20559) table has a row whose
                                ' GetString2(26326) value equals this row's id. With no such row,
                                ' Continue For drops it before any node is created.
                                isRestricted = GetInt(267788) <> 0
                                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), GetString2(20559)), FilterBuilder.BuildFilter(GetString2(26326), StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(26016)))))).Length = 0 Then
                                    Continue For
                                End If
                            End If
                            ' The node is created with the row's label as its first value, unlike
                            ' the generic loop, which adds an empty node and writes the label
                            ' later.
                            nodeRow.Nodes.Add(New Object() {GetColumnValue(dt_child, GetString2(21130))})
                            ' The new node is read back by counting back from Nodes.Count by a
                            ' GetInt offset, which relies on Add appending at the end.
                            Dim nrow As AdvancedDataGridView.TreeGridNode = nodeRow.Nodes(nodeRow.Nodes.Count - GetInt(267800))
                            ' Each node gets a newly created list as its Tag, so no two nodes
                            ' share one list object.
                            NodeTagSetter.SetTag(nrow, ListFactory.CreateStyle())
                            rowRef = dt_child
                            args = New Object() {GetColumnValue(rowRef, GetString2(26016))}
                            copyBack = New Boolean() {GetInt(267820) <> 0}
                            ' Late-bound call, named by GetString2(218048), on the node's cells
                            ' with the row's id as argument. When copyBack(0) comes back true,
                            ' args(0) is written into the same row column, so the call can change
                            ' dt_child itself.
                            MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(218048), args, Nothing, Nothing, copyBack, GetInt(267824) <> 0)
                            If copyBack(0) Then
                                RowValueWriter.SetRowValue(rowRef, GetString2(26016), args(0))
                            End If
                            ' The path is taken only after the node is attached and its id call
                            ' has run, since FullPath is given the attached node. It is the key
                            ' for the tag lookup just below.
                            Dim strNodePath As String = tgv_Taxonomy.FullPath(nrow, "")
                            ' Cell GetInt(267836) gets the row's GetString2(27604) value as a
                            ' normalized key string.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(267836)), TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(GetColumnValue(dt_child, GetString2(27604))))))
                            ' A node counts as tagged when the GetString2(218055) table has more
                            ' rows for this path than the GetInt threshold. The same Select then
                            ' runs again to pick the row at a GetInt index, so both runs must see
                            ' the same table contents.
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), GetString2(218055)), FilterBuilder3.BuildFilter(GetString2(218078), SessionState.ToStr(strNodePath), GetString2(12688))).Length > GetInt(267840) Then
                                Dim tagRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), GetString2(218055)), FilterBuilder3.BuildFilter(GetString2(218078), SessionState.ToStr(strNodePath), GetString2(12688)))(GetInt(267844))
                                ' Three-way choice on the row's GetString2(218176) text. Two known
                                ' values are replaced by fixed strings; any other value goes
                                ' through the copy-back call, so the callee may rewrite it in the
                                ' row.
                                If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(218176))))), GetString2(218199), GetInt(267848) <> 0) = 0 Then
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), New Object() {GetString2(218210)}, Nothing, Nothing, Nothing, GetInt(267860) <> 0)
                                ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(218176))))), GetString2(218215), GetInt(267864) <> 0) = 0 Then
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), New Object() {GetString2(218228)}, Nothing, Nothing, Nothing, GetInt(267876) <> 0)
                                Else
                                    rowRef = dt_child
                                    args = New Object() {GetColumnValue(rowRef, GetString2(218176))}
                                    copyBack = New Boolean() {GetInt(267896) <> 0}
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), args, Nothing, Nothing, copyBack, GetInt(267900) <> 0)
                                    If copyBack(0) Then
                                        RowValueWriter.SetRowValue(rowRef, GetString2(218176), args(0))
                                    End If
                                End If
                                ' A tagged node's two numeric values come from the tag row's
                                ' GetString2(19812) and GetString2(21098) columns, formatted by
                                ' NumberConverter. An untagged node gets GetInt values in the same
                                ' two calls instead.
                                MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(218048), New Object() {NumberConverter.Format(SessionState.Clean(GetColumnValue(tagRow, GetString2(19812))))}, Nothing, Nothing, Nothing, GetInt(267920) <> 0)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(218048), New Object() {NumberConverter.Format(SessionState.Clean(GetColumnValue(tagRow, GetString2(21098))))}, Nothing, Nothing, Nothing, GetInt(267932) <> 0)
                                ' The node path is passed by reference as well. If changed, it is
                                ' converted back to String and replaces strNodePath.
                                args = New Object() {strNodePath}
                                copyBack = New Boolean() {GetInt(267952) <> 0}
                                MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(218048), args, Nothing, Nothing, copyBack, GetInt(267956) <> 0)
                                If copyBack(0) Then
                                    strNodePath = CStr(ValueTypeChanger.ChangeType(args(0), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                                End If
                                ' These three calls pass the GetString2(128439),
                                ' GetString2(219702) and GetString2(218176) values, each with
                                ' copy-back into dt_child. The last sends GetString2(218176) a
                                ' second time, through the GetString2(218048) member rather than
                                ' GetString2(32923).
                                rowRef = dt_child
                                args = New Object() {GetColumnValue(rowRef, GetString2(128439))}
                                copyBack = New Boolean() {GetInt(267984) <> 0}
                                MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), args, Nothing, Nothing, copyBack, GetInt(267988) <> 0)
                                If copyBack(0) Then
                                    RowValueWriter.SetRowValue(rowRef, GetString2(128439), args(0))
                                End If
                                rowRef = dt_child
                                args = New Object() {GetColumnValue(rowRef, GetString2(219702))}
                                copyBack = New Boolean() {GetInt(268016) <> 0}
                                MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), args, Nothing, Nothing, copyBack, GetInt(268020) <> 0)
                                If copyBack(0) Then
                                    RowValueWriter.SetRowValue(rowRef, GetString2(219702), args(0))
                                End If
                                rowRef = dt_child
                                args = New Object() {GetColumnValue(rowRef, GetString2(218176))}
                                copyBack = New Boolean() {GetInt(268048) <> 0}
                                MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(218048), args, Nothing, Nothing, copyBack, GetInt(268052) <> 0)
                                If copyBack(0) Then
                                    RowValueWriter.SetRowValue(rowRef, GetString2(218176), args(0))
                                End If
                                ' The tag row's GetString2(148082) value is formatted and applied
                                ' after the values taken from the row.
                                MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), New Object() {NumberConverter.Format(SessionState.Clean(GetColumnValue(tagRow, GetString2(148082))))}, Nothing, Nothing, Nothing, GetInt(268072) <> 0)
                                ' A non-empty GetString2(27604) text on the tag row wins. The text
                                ' is rebuilt from another cell only when it is empty.
                                If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(GetColumnValue(tagRow, GetString2(27604)))), "", GetInt(268076) <> 0) <> 0 Then
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(268080)), StringConverter2.AsString(SessionState.Clean(GetColumnValue(tagRow, GetString2(27604)))))
                                Else
                                    ' The fallback text is the value of cell GetInt(268088) with
                                    ' five GetString2 substrings removed in turn by Replace with
                                    ' "". The replacements run in sequence, so a removal can join
                                    ' pieces that a later one then strips.
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(268084)),
                                                        StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(
                                                            StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(268088))))),
                                                            GetString2(218113), ""), GetString2(75870), ""), GetString2(218134), ""), GetString2(218159), ""), GetString2(218000), ""))
                                End If
                            Else
                                ' Untagged node: GetString2(218176) is handled as in the tagged
                                ' branch, but the numeric values are GetInt values rather than tag
                                ' row columns. The description is always the stripped cell text.
                                If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(218176))))), GetString2(218199), GetInt(268092) <> 0) = 0 Then
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), New Object() {GetString2(218210)}, Nothing, Nothing, Nothing, GetInt(268104) <> 0)
                                ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(218176))))), GetString2(218215), GetInt(268108) <> 0) = 0 Then
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), New Object() {GetString2(218228)}, Nothing, Nothing, Nothing, GetInt(268120) <> 0)
                                Else
                                    rowRef = dt_child
                                    args = New Object() {GetColumnValue(rowRef, GetString2(218176))}
                                    copyBack = New Boolean() {GetInt(268140) <> 0}
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), args, Nothing, Nothing, copyBack, GetInt(268144) <> 0)
                                    If copyBack(0) Then
                                        RowValueWriter.SetRowValue(rowRef, GetString2(218176), args(0))
                                    End If
                                End If
                                MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(218048), New Object() {GetInt(268164)}, Nothing, Nothing, Nothing, GetInt(268168) <> 0)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(218048), New Object() {GetInt(268180)}, Nothing, Nothing, Nothing, GetInt(268184) <> 0)
                                args = New Object() {strNodePath}
                                copyBack = New Boolean() {GetInt(268204) <> 0}
                                MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(218048), args, Nothing, Nothing, copyBack, GetInt(268208) <> 0)
                                If copyBack(0) Then
                                    strNodePath = CStr(ValueTypeChanger.ChangeType(args(0), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                                End If
                                rowRef = dt_child
                                args = New Object() {GetColumnValue(rowRef, GetString2(128439))}
                                copyBack = New Boolean() {GetInt(268236) <> 0}
                                MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), args, Nothing, Nothing, copyBack, GetInt(268240) <> 0)
                                If copyBack(0) Then
                                    RowValueWriter.SetRowValue(rowRef, GetString2(128439), args(0))
                                End If
                                rowRef = dt_child
                                args = New Object() {GetColumnValue(rowRef, GetString2(219702))}
                                copyBack = New Boolean() {GetInt(268268) <> 0}
                                MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), args, Nothing, Nothing, copyBack, GetInt(268272) <> 0)
                                If copyBack(0) Then
                                    RowValueWriter.SetRowValue(rowRef, GetString2(219702), args(0))
                                End If
                                rowRef = dt_child
                                args = New Object() {GetColumnValue(rowRef, GetString2(218176))}
                                copyBack = New Boolean() {GetInt(268300) <> 0}
                                MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(218048), args, Nothing, Nothing, copyBack, GetInt(268304) <> 0)
                                If copyBack(0) Then
                                    RowValueWriter.SetRowValue(rowRef, GetString2(218176), args(0))
                                End If
                                ' Where the tagged branch applied the tag row's GetString2(148082)
                                ' value, this branch passes a GetInt value.
                                MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), New Object() {GetInt(268324)}, Nothing, Nothing, Nothing, GetInt(268328) <> 0)
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(268332)),
                                                    StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(
                                                        StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(268336))))),
                                                        GetString2(218113), ""), GetString2(75870), ""), GetString2(218134), ""), GetString2(218159), ""), GetString2(218000), ""))
                            End If
                            ' RefreshNodeValue is called only after all the cells above are
                            ' written, so it sees this node's final label, path and tag values.
                            RefreshNodeValue(nrow)
                            ' First-wins index: a label key is stored with the node's
                            ' FullIndexPath only when HashLookup finds nothing for it. When two
                            ' nodes share a label, the first node visited keeps the entry.
                            If HashLookup.GetValue(LabelPathIndex, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(nrow), New Object() {GetInt(268348)}, Nothing))) Is Nothing Then
                                HashAdder.AddEntry(LabelPathIndex, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(nrow), New Object() {GetInt(268360)}, Nothing)), tgv_Taxonomy.FullIndexPath(nrow))
                            End If
                            ' Same first-wins rule for the row's id in CodePathIndex. For example,
                            ' if id 40 appears under two parents, only the path of the node built
                            ' first is stored.
                            If HashLookup.GetValue(CodePathIndex, KeyConverter.ToKey(GetColumnValue(dt_child, GetString2(26016)))) Is Nothing Then
                                HashAdder.AddEntry(CodePathIndex, KeyConverter.ToKey(GetColumnValue(dt_child, GetString2(26016))), tgv_Taxonomy.FullIndexPath(nrow))
                            End If
                            ' Both total cells are blanked before the sums below. For restricted
                            ' nodes they stay blank.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(268364)), "")
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(268368)), "")
                            ' Restricted nodes get no totals; only unrestricted ones are summed
                            ' from the GetString2(12130) table.
                            If Not isRestricted Then
                                ' Both selections filter the same table by the node's cell value.
                                ' The only difference is the last filter argument:
                                ' AppSettings.DefaultDateFormat here,
                                ' AppSettings.DefaultNumberFormat for the second sum.
                                Dim dcOriginal As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), GetString2(12130)),
                                                                                  FilterBuilder2.BuildFilter(GetString2(12716), SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(nrow), New Object() {GetInt(268380)}, Nothing)), GetString2(21329), AppSettings.DefaultDateFormat))
                                For Each row_org As DataRow In dcOriginal
                                    ' Running total: each matching row's amount is parsed with
                                    ' DoubleConverter.ToDouble and added to the cell. For example,
                                    ' a cell at 100 with matching rows of 20 and 5 ends at 125.
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(268388)),
                                                        DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(268392)))) + DoubleConverter.ToDouble(GetColumnValue(row_org, GetString2(21383))))
                                Next
                                Dim dcCurrent As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), GetString2(12130)),
                                                                                 FilterBuilder2.BuildFilter(GetString2(12716), SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(nrow), New Object() {GetInt(268408)}, Nothing)), GetString2(21329), AppSettings.DefaultNumberFormat))
                                For Each row_cur As DataRow In dcCurrent
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(268416)),
                                                        DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(268420)))) + DoubleConverter.ToDouble(GetColumnValue(row_cur, GetString2(21383))))
                                Next
                            End If
                            ' RowSequence is a form-wide counter advanced by a GetInt step before
                            ' each insert. Because all recursion levels share it, the numbers
                            ' follow the order in which nodes are visited.
                            RowSequence += GetInt(268428)
                            ' Thirteen values: the sequence number, the row's id, intVal, the
                            ' row's GetString2(128536) value, its label, a parent node cell,
                            ' GetString2(28060), a node cell, two empty strings, row's label, the
                            ' formatted node cell and GetString2(27604). Only this path fills the
                            ' eleventh value; the generic loop stores "" there.
                            RowAdder.AddRow(RowCollectionProvider.GetRows(dt_taxonomy), New Object() {
                                RowSequence,
                                DoubleConverter.ToDouble(GetColumnValue(dt_child, GetString2(26016))),
                                intVal,
                                DoubleConverter.ToDouble(GetColumnValue(dt_child, GetString2(128536))),
                                GetColumnValue(dt_child, GetString2(21130)),
                                CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nodeRow.Cells, GetInt(268460))),
                                GetColumnValue(dt_child, GetString2(28060)),
                                LateIndexReader.InvokeGet(NodeAccessor.GetCells(nrow), New Object() {GetInt(268480)}, Nothing),
                                "",
                                "",
                                GetColumnValue(row, GetString2(21130)),
                                NumberConverter.Format(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(268500))))),
                                GetColumnValue(dt_child, GetString2(27604))})
                            ' dt_taxonomy's changes are accepted after every insert and before the
                            ' subtree is built, so the row is already accepted even if building
                            ' its descendants fails.
                            TableChangesAccepter.AcceptChanges(dt_taxonomy)
                            ' BuildTaxonomyTree builds this node's subtree. It receives the row's
                            ' id, the dcStatements row's GetString2(128536) value, the current
                            ' RowSequence as the parent number and row's label.
                            BuildTaxonomyTree(nrow, IntConverter.ToInteger(GetColumnValue(dt_child, GetString2(26016))), dt,
                                              IntConverter.ToInteger(GetColumnValue(row_stm, GetString2(128536))), RowSequence, "",
                                              StringConverter.ToText(GetColumnValue(row, GetString2(21130))))
                            ' Same AddNode styling as the first path. A leaf that is restricted is
                            ' instead set expanded or collapsed from a GetInt value.
                            If nrow.HasChildren Then
                                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(nrow), NodeStyleColorProvider.CreateDefault())
                            ElseIf isRestricted Then
                                TreeNodeExpander.SetExpanded(nrow, GetInt(268508) <> 0)
                            End If
                        Next
                    Next
                    ' Ends the method just as the first path does, so the dcRows selected for this
                    ' row are never walked.
                    Exit Try
                End If
                ' Reached only when the row had the key but neither formatted value matched.
                ' _isSaving is reset from another GetInt value and the row falls through to the
                ' generic loop.
                _isSaving = GetInt(268520) <> 0
            End If

            ' Generic path: one node per selected child row. Each child has its own Try, so a
            ' failure on one leaves its siblings unaffected.
            For Each dt_child As DataRow In dcRows
                Try
                    ' A child whose label contains GetString2(334142) is skipped when the 0/1 form
                    ' of _isSaving equals the GetInt value. Since _isSaving is a field, this
                    ' depends on which call last set it, possibly a parent call.
                    If StringMatcher.Contains(TextNormalizer.Normalize(SessionState.Clean(GetColumnValue(dt_child, GetString2(21130)))), GetString2(334142)) And If(_isSaving, 1, 0) = GetInt(268528) Then
                        Continue For
                    End If
                    Dim isRestricted As Boolean = GetInt(268532) <> 0
                    ' Same seven-part substring test and ModelDataSet check as the second special
                    ' path. A restricted row with no match is dropped before any node exists.
                    If If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(79519))))), GetString2(129509)), 1, 0) = GetInt(268536) And
                       If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(79519))))), GetString2(158472)), 1, 0) = GetInt(268540) And
                       If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(79519))))), GetString2(158501)), 1, 0) = GetInt(268544) And
                       If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(79519))))), TextNormalizer.NormalizeKey(GetString2(135311))), 1, 0) = GetInt(268548) And
                       If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(79519))))), TextNormalizer.NormalizeKey(GetString2(135176))), 1, 0) = GetInt(268552) And
                       If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(79519))))), TextNormalizer.NormalizeKey(GetString2(158534))), 1, 0) = GetInt(268556) And
                       If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(79519))))), TextNormalizer.NormalizeKey(GetString2(158565))), 1, 0) = GetInt(268560) Then
                        isRestricted = GetInt(268564) <> 0
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), GetString2(20559)), FilterBuilder.BuildFilter(GetString2(26326), StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(26016)))))).Length = 0 Then
                            Continue For
                        End If
                    End If
                    ' The node is added empty; its label cell is written later, after the label
                    ' may have been trimmed.
                    nodeRow.Nodes.Add("")
                    Dim nrow As AdvancedDataGridView.TreeGridNode = nodeRow.Nodes(nodeRow.Nodes.Count - GetInt(268568))
                    ' row_lbl starts as the row's GetString2(21130) value. The label cells and the
                    ' label lookup further down use it.
                    Dim row_lbl As String = StringConverter.ToText(GetColumnValue(dt_child, GetString2(21130)))
                    ' When the row's GetString2(219576) text equals GetString2(19952), its
                    ' GetString2(27604) value becomes _currentFilter. The label then keeps only
                    ' the text from the GetString2(26361) index plus a GetInt offset.
                    If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(219576))))), GetString2(19952), GetInt(268572) <> 0) = 0 Then
                        ' _currentFilter is a form field and stays set for later siblings and for
                        ' descendants in deeper calls until another such row replaces it. The
                        ' label lookup below filters by it.
                        _currentFilter = StringConverter.ToText(GetColumnValue(dt_child, GetString2(27604)))
                        row_lbl = StringConverter2.AsString(StringSlicer.Substring(row_lbl, IndexFinder.IndexOf(row_lbl, GetString2(26361)) + GetInt(268576)))
                    End If
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(268580)), row_lbl)
                    ' Same per-node list Tag as in the special path.
                    NodeTagSetter.SetTag(nrow, ListFactory.CreateStyle())
                    rowRef = dt_child
                    args = New Object() {GetColumnValue(rowRef, GetString2(26016))}
                    copyBack = New Boolean() {GetInt(268600) <> 0}
                    ' Same copy-back call with the row's id as in the special path. It runs before
                    ' the path is read, so a rewritten id is already in dt_child.
                    MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(218048), args, Nothing, Nothing, copyBack, GetInt(268604) <> 0)
                    If copyBack(0) Then
                        RowValueWriter.SetRowValue(rowRef, GetString2(26016), args(0))
                    End If
                    Dim strNodePath As String = tgv_Taxonomy.FullPath(nrow, "")
                    Dim rt As Integer = App.StringComparer.CompareString(strNodePath, GetString2(373160), GetInt(268616) <> 0)
                    ' This inner Try covers cell filling, indexes and totals. If anything in it
                    ' throws, the rest of the setup is skipped, but the dt_taxonomy row is still
                    ' added and recursion still runs below.
                    Try
                        ' The label goes into cell GetInt(268620) as well as cell GetInt(268580),
                        ' written before the path was taken.
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(268620)), row_lbl)
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(268624)), TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(GetColumnValue(dt_child, GetString2(27604))))))
                        ' Tag lookup by path as in the special path, again running the same Select
                        ' twice.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), GetString2(218055)), FilterBuilder3.BuildFilter(GetString2(218078), SessionState.ToStr(strNodePath), GetString2(12688))).Length > GetInt(268628) Then
                            Dim tagRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), GetString2(218055)), FilterBuilder3.BuildFilter(GetString2(218078), SessionState.ToStr(strNodePath), GetString2(12688)))(GetInt(268632))
                            If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(218176))))), GetString2(218199), GetInt(268636) <> 0) = 0 Then
                                MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), New Object() {GetString2(218210)}, Nothing, Nothing, Nothing, GetInt(268648) <> 0)
                            ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(218176))))), GetString2(218215), GetInt(268652) <> 0) = 0 Then
                                MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), New Object() {GetString2(218228)}, Nothing, Nothing, Nothing, GetInt(268664) <> 0)
                            Else
                                rowRef = dt_child
                                args = New Object() {GetColumnValue(rowRef, GetString2(218176))}
                                copyBack = New Boolean() {GetInt(268684) <> 0}
                                MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), args, Nothing, Nothing, copyBack, GetInt(268688) <> 0)
                                If copyBack(0) Then
                                    RowValueWriter.SetRowValue(rowRef, GetString2(218176), args(0))
                                End If
                            End If
                            MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(218048), New Object() {NumberConverter.Format(SessionState.Clean(GetColumnValue(tagRow, GetString2(19812))))}, Nothing, Nothing, Nothing, GetInt(268708) <> 0)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(218048), New Object() {NumberConverter.Format(SessionState.Clean(GetColumnValue(tagRow, GetString2(21098))))}, Nothing, Nothing, Nothing, GetInt(268720) <> 0)
                            args = New Object() {strNodePath}
                            copyBack = New Boolean() {GetInt(268740) <> 0}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(218048), args, Nothing, Nothing, copyBack, GetInt(268744) <> 0)
                            If copyBack(0) Then
                                strNodePath = CStr(ValueTypeChanger.ChangeType(args(0), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                            End If
                            ' Unlike the special path, these three values are cleaned by
                            ' SessionState.Clean and passed without copy-back, so these calls
                            ' cannot change dt_child.
                            MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), New Object() {SessionState.Clean(GetColumnValue(dt_child, GetString2(128439)))}, Nothing, Nothing, Nothing, GetInt(268764) <> 0)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), New Object() {SessionState.Clean(GetColumnValue(dt_child, GetString2(219702)))}, Nothing, Nothing, Nothing, GetInt(268776) <> 0)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(218048), New Object() {SessionState.Clean(GetColumnValue(dt_child, GetString2(218176)))}, Nothing, Nothing, Nothing, GetInt(268788) <> 0)
                            ' The tag row's GetString2(148082) value goes through the
                            ' GetString2(218048) member here, not through GetString2(32923) as in
                            ' the special path.
                            MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(218048), New Object() {NumberConverter.Format(SessionState.Clean(GetColumnValue(tagRow, GetString2(148082))))}, Nothing, Nothing, Nothing, GetInt(268800) <> 0)
                            ' Same description rule: the tag row's own text if non-empty, else the
                            ' stripped cell text.
                            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(GetColumnValue(tagRow, GetString2(27604)))), "", GetInt(268804) <> 0) <> 0 Then
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(268808)), StringConverter2.AsString(SessionState.Clean(GetColumnValue(tagRow, GetString2(27604)))))
                            Else
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(268812)),
                                                    StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(
                                                        StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(268816))))),
                                                        GetString2(218113), ""), GetString2(75870), ""), GetString2(218134), ""), GetString2(218159), ""), GetString2(218000), ""))
                            End If
                        Else
                            ' Untagged branch. Unlike the tagged branch above, it passes
                            ' GetString2(128439), GetString2(219702) and GetString2(218176) with
                            ' copy-back, so only here can these calls rewrite the row.
                            If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(218176))))), GetString2(218199), GetInt(268820) <> 0) = 0 Then
                                MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), New Object() {GetString2(218210)}, Nothing, Nothing, Nothing, GetInt(268832) <> 0)
                            ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(GetColumnValue(dt_child, GetString2(218176))))), GetString2(218215), GetInt(268836) <> 0) = 0 Then
                                MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), New Object() {GetString2(218228)}, Nothing, Nothing, Nothing, GetInt(268848) <> 0)
                            Else
                                rowRef = dt_child
                                args = New Object() {GetColumnValue(rowRef, GetString2(218176))}
                                copyBack = New Boolean() {GetInt(268868) <> 0}
                                MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), args, Nothing, Nothing, copyBack, GetInt(268872) <> 0)
                                If copyBack(0) Then
                                    RowValueWriter.SetRowValue(rowRef, GetString2(218176), args(0))
                                End If
                            End If
                            MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(218048), New Object() {GetInt(268892)}, Nothing, Nothing, Nothing, GetInt(268896) <> 0)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(218048), New Object() {GetInt(268908)}, Nothing, Nothing, Nothing, GetInt(268912) <> 0)
                            args = New Object() {strNodePath}
                            copyBack = New Boolean() {GetInt(268932) <> 0}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(218048), args, Nothing, Nothing, copyBack, GetInt(268936) <> 0)
                            If copyBack(0) Then
                                strNodePath = CStr(ValueTypeChanger.ChangeType(args(0), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                            End If
                            rowRef = dt_child
                            args = New Object() {GetColumnValue(rowRef, GetString2(128439))}
                            copyBack = New Boolean() {GetInt(268964) <> 0}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), args, Nothing, Nothing, copyBack, GetInt(268968) <> 0)
                            If copyBack(0) Then
                                RowValueWriter.SetRowValue(rowRef, GetString2(128439), args(0))
                            End If
                            rowRef = dt_child
                            args = New Object() {GetColumnValue(rowRef, GetString2(219702))}
                            copyBack = New Boolean() {GetInt(268996) <> 0}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(32923), args, Nothing, Nothing, copyBack, GetInt(269000) <> 0)
                            If copyBack(0) Then
                                RowValueWriter.SetRowValue(rowRef, GetString2(219702), args(0))
                            End If
                            rowRef = dt_child
                            args = New Object() {GetColumnValue(rowRef, GetString2(218176))}
                            copyBack = New Boolean() {GetInt(269028) <> 0}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(218048), args, Nothing, Nothing, copyBack, GetInt(269032) <> 0)
                            If copyBack(0) Then
                                RowValueWriter.SetRowValue(rowRef, GetString2(218176), args(0))
                            End If
                            MemberInvoker.CallMember(NodeAccessor.GetCells(nrow), Nothing, GetString2(218048), New Object() {GetInt(269052)}, Nothing, Nothing, Nothing, GetInt(269056) <> 0)
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(269060)),
                                                StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(
                                                    StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(269064))))),
                                                    GetString2(218113), ""), GetString2(75870), ""), GetString2(218134), ""), GetString2(218159), ""), GetString2(218000), ""))
                        End If
                        ' Called after all cells are written, as in the special path.
                        RefreshNodeValue(nrow)
                        ' Same first-wins label index as the special path.
                        If HashLookup.GetValue(LabelPathIndex, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(nrow), New Object() {GetInt(269076)}, Nothing))) Is Nothing Then
                            HashAdder.AddEntry(LabelPathIndex, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(nrow), New Object() {GetInt(269088)}, Nothing)), tgv_Taxonomy.FullIndexPath(nrow))
                        End If
                        If HashLookup.GetValue(CodePathIndex, KeyConverter.ToKey(GetColumnValue(dt_child, GetString2(26016)))) Is Nothing Then
                            HashAdder.AddEntry(CodePathIndex, KeyConverter.ToKey(GetColumnValue(dt_child, GetString2(26016))), tgv_Taxonomy.FullIndexPath(nrow))
                        End If
                        ' Totals are computed only for unrestricted nodes, inside their own Try. A
                        ' failed lookup leaves the label cells and indexes already written.
                        If Not isRestricted Then
                            Try
                                ' Both total cells are reset before summing, as in the special
                                ' path.
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(269092)), "")
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(269096)), "")
                                Dim cmd As DataRow
                                ' A label cell still empty at this point is filled from the
                                ' GetString2(12130) table, matched on row_lbl, _currentFilter and
                                ' the date format.
                                If App.StringComparer.CompareString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(269100)))), "", GetInt(269104) <> 0) = 0 Then
                                    ' A row is taken only when the match count equals a GetInt
                                    ' value; any other count falls back to row_lbl. The same query
                                    ' runs twice, once to count and once to pick the row.
                                    If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), GetString2(12130)),
                                                           ArrayJoiner.JoinValues(New String() {GetString2(12716), SessionState.ToStr(row_lbl), GetString2(360075), SessionState.ToStr(_currentFilter), GetString2(21329), AppSettings.DefaultDateFormat})).Length = GetInt(269136) Then
                                        cmd = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), GetString2(12130)),
                                                                  ArrayJoiner.JoinValues(New String() {GetString2(12716), SessionState.ToStr(row_lbl), GetString2(360075), SessionState.ToStr(_currentFilter), GetString2(21329), AppSettings.DefaultDateFormat}))(GetInt(269168))
                                        ' The matched row's GetString2(218258) text is used when
                                        ' non-empty; otherwise row_lbl.
                                        If App.StringComparer.CompareString(SessionState.Clean(GetColumnValue(cmd, GetString2(218258))), "", GetInt(269172) <> 0) <> 0 Then
                                            CellWriter.SetValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(269176)), SessionState.Clean(GetColumnValue(cmd, GetString2(218258))))
                                        Else
                                            CellWriter.SetValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(269180)), row_lbl)
                                        End If
                                    Else
                                        CellWriter.SetValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(269184)), row_lbl)
                                    End If
                                End If
                                ' Original and current totals accumulate onto whatever the cleared
                                ' cells hold, parsed with DoubleConverter.ToDouble. For example,
                                ' rows of 40 and 60 give 100.
                                Dim dcOriginal As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), GetString2(12130)),
                                                                                  FilterBuilder2.BuildFilter(GetString2(12716), SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(nrow), New Object() {GetInt(269196)}, Nothing)), GetString2(21329), AppSettings.DefaultDateFormat))
                                For Each row_org As DataRow In dcOriginal
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(269204)),
                                                        DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(269208)))) + DoubleConverter.ToDouble(GetColumnValue(row_org, GetString2(21383))))
                                Next
                                ' This sum differs from the one above only in using
                                ' AppSettings.DefaultNumberFormat in the filter.
                                Dim dcCurrent As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), GetString2(12130)),
                                                                                 FilterBuilder2.BuildFilter(GetString2(12716), SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(nrow), New Object() {GetInt(269224)}, Nothing)), GetString2(21329), AppSettings.DefaultNumberFormat))
                                For Each row_cur As DataRow In dcCurrent
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(269232)),
                                                        DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(269236)))) + DoubleConverter.ToDouble(GetColumnValue(row_cur, GetString2(21383))))
                                Next
                            Catch ex As Exception
                            End Try
                        End If
                    Catch ex As Exception
                    End Try
                    ' The row is added even when the inner Try failed, so a node that got this far
                    ' always has a dt_taxonomy row, though some of its cell values may be missing.
                    RowSequence += GetInt(269244)
                    ' Same thirteen values as the second special path, except the eleventh is ""
                    ' rather than row's label.
                    RowAdder.AddRow(RowCollectionProvider.GetRows(dt_taxonomy), New Object() {
                        RowSequence,
                        DoubleConverter.ToDouble(GetColumnValue(dt_child, GetString2(26016))),
                        intVal,
                        DoubleConverter.ToDouble(GetColumnValue(dt_child, GetString2(128536))),
                        GetColumnValue(dt_child, GetString2(21130)),
                        CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nodeRow.Cells, GetInt(269276))),
                        GetColumnValue(dt_child, GetString2(28060)),
                        LateIndexReader.InvokeGet(NodeAccessor.GetCells(nrow), New Object() {GetInt(269296)}, Nothing),
                        "",
                        "",
                        "",
                        NumberConverter.Format(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nrow.Cells, GetInt(269316))))),
                        GetColumnValue(dt_child, GetString2(27604))})
                    ' Accepted before recursing, as in the special path.
                    TableChangesAccepter.AcceptChanges(dt_taxonomy)
                    ' Recursion passes the child row, its node, the same dt, an empty path and the
                    ' current RowSequence. For example, if this insert left RowSequence at 12,
                    ' every row added for the child's own children stores 12 as its third value.
                    PopulateTaggingTree(dt_child, nrow, dt, "", RowSequence)
                    ' Same rule as the special path: style a node with children; otherwise set a
                    ' restricted leaf's expansion from a GetInt value.
                    If nrow.HasChildren Then
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(nrow), NodeStyleColorProvider.CreateDefault())
                    ElseIf isRestricted Then
                        TreeNodeExpander.SetExpanded(nrow, GetInt(269324) <> 0)
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub

End Class
