' Builds a tree of nodes under a TreeGridNode by recursively selecting rows from a generated
' DataTable, skipping rows that fail a set of column tests, and filling each new node's cells from
' the row and from lookup tables in _dataSet. Each accepted row also becomes a record in
' _taggingTable whose parent column holds the counter value of its parent's record, which ties the
' table to the tree. Form fields carry state through the whole recursion: _rowCounter numbers the
' records, _searchText2 holds the last non-empty text seen, and _indexByPath, _fieldMap and
' _pathBuilder collect node paths and repeated keys. Errors are logged and recovered row by row,
' so one bad row does not stop its siblings.
Imports App

Partial Public Class Frm_CstmTaggingWord
    Inherits Form

    ''' <summary>
    ''' Adds one child node under node for each row of GenTable selected for row, then recurses into
    ''' each new child. selectKey narrows only this level, because recursive calls pass an empty
    ''' key. parentIdx is written into each new _taggingTable record as its parent link, and the
    ''' top-level call defaults it to 0. The method returns nothing and reports failures only
    ''' through ErrorLogger.
    ''' </summary>
    Private Sub BuildTaggingTree(ByVal row As DataRow, ByVal node As AdvancedDataGridView.TreeGridNode, ByVal GenTable As DataTable, Optional ByVal selectKey As String = "", Optional ByVal parentIdx As Integer = 0)
        ' The outer handler covers the child selection; if that fails, the error is logged and
        ' this level adds no nodes.
        Try
            Dim CellRows As DataRow()
            ' An empty selectKey selects the plain filter, and the third argument takes the
            ' comparison mode from a stored flag. CompareString returns 0 on a match, so any
            ' non-empty key takes the Else branch.
            If App.StringComparer.CompareString(selectKey, "", ManifestKeyHolder.GetInt(244896) <> 0) = 0 Then
                ' The filter joins a fixed prefix with the parent row's column keyed 26016, so the
                ' selected rows depend on that parent value. Both branches pass the same fixed
                ' third argument, so they return rows in the same way.
                CellRows = RowSelector.SelectRows(GenTable, StringConverter.ToText(StringJoiner2.Join(ManifestDataHolder.GetString2(26021), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(149393))
            Else
                ' With a key, the prefix is built by placing selectKey between two fixed
                ' fragments, and the parent's 26016 value is then joined on. The result is a
                ' narrower filter that still depends on the same parent column.
                CellRows = RowSelector.SelectRows(GenTable, StringConverter.ToText(StringJoiner2.Join(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(219526), selectKey, ManifestDataHolder.GetString2(219551)), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(149393))
            End If
            ' Rows are handled in the order the selection returns them. Each row is finished,
            ' including its whole subtree, before the next begins, so both the tree and
            ' _taggingTable fill depth first.
            For Each Cellrow As DataRow In CellRows
                ' Each row has its own handler, so an exception skips the rest of that row's work
                ' and the loop moves on to the next sibling.
                Try
                    ' multiSetFlg starts from a stored default, and only the category branches
                    ' below change it. It later decides whether a node that ends up with no
                    ' children is removed.
                    Dim multiSetFlg As Boolean = ManifestKeyHolder.GetInt(244904) <> 0
                    ' First exclusion: a row whose normalized column 21130 contains the fixed
                    ' normalized text is skipped before any node is created for it.
                    If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(21130)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(377324))) Then
                        Continue For
                    End If
                    ' The second exclusion joins its tests with Or, which in Visual Basic
                    ' evaluates all three even when the first is already true. The row is skipped
                    ' if column 21130 contains one text, or if column 27604 matches or contains
                    ' another.
                    If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(21130)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(372148))) Or Checks.IsMatch(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(27604)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(388097))) Or StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(27604)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(388158))) Then
                        Continue For
                    End If
                    ' _categoryCode splits the filtering. Zero applies one set of exclusions and
                    ' may change multiSetFlg; any other value requires a match in column 21113 and
                    ' always sets multiSetFlg from its own constant.
                    If _categoryCode = 0 Then
                        ' In category 0, rows whose column 21130 contains the text keyed 334142
                        ' are dropped. The non-zero branch instead requires that same text in
                        ' column 21113.
                        If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(21130)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(334142))) Then
                            Continue For
                        End If
                        ' A row becomes a multi-set candidate when column 79519 contains any of
                        ' six texts, when column 388059 contains another, or when the formatted
                        ' number in column 128456 equals a stored constant. Because the tests are
                        ' joined with Or, every one is read and evaluated.
                        If StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(129509)) Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(158501)) Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135311))) Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135176))) Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158534))) Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158565))) Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(388059)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(98544))) Or NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(128456))))) = ManifestKeyHolder.GetConstant(244908) Then
                            ' Only candidates get a new multiSetFlg here; other category 0 rows
                            ' keep the default set at the top of the loop.
                            multiSetFlg = ManifestKeyHolder.GetInt(244916) <> 0
                            ' A candidate is skipped only when four tests all give their stored
                            ' results. The tests are: the count of rows in the table keyed 20559
                            ' that match this row's 26016 value, compared with a limit; the 128456
                            ' number, compared with a constant; column 219576, compared with text
                            ' 19952; and column 79519, checked for text 213846. Each result
                            ' becomes 1 or 0 and is compared with a stored integer, and And
                            ' evaluates all four.
                            If If(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(20559)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26326), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(26016))))))).Length < ManifestKeyHolder.GetInt(244920), 1, 0) = ManifestKeyHolder.GetInt(244924) And If(NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(128456))))) = ManifestKeyHolder.GetConstant(244928), 1, 0) = ManifestKeyHolder.GetInt(244936) And App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(219576)))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(244940) <> 0) <> ManifestKeyHolder.GetInt(244944) And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(213846))), 1, 0) = ManifestKeyHolder.GetInt(244948) Then
                                Continue For
                            End If
                        End If
                    Else
                        ' In non-zero categories, a row is dropped when its column 21130 contains
                        ' the text keyed 340287.
                        If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(21130)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(340287))) Then
                            Continue For
                        End If
                        ' The Not reverses the usual pattern. Here a row is kept only if column
                        ' 21113 contains the text keyed 334142, the same text that category 0
                        ' excludes from column 21130.
                        If Not StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(21113)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(334142))) Then
                            Continue For
                        End If
                        ' Every row that gets this far in a non-zero category receives the same
                        ' multiSetFlg value.
                        multiSetFlg = ManifestKeyHolder.GetInt(244952) <> 0
                    End If
                    ' A non-empty column 157765 replaces _searchText2. An empty one leaves the old
                    ' value, so the text can carry over from an earlier sibling or from a row
                    ' handled deeper in the recursion.
                    If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(157765))))), "", ManifestKeyHolder.GetInt(244956) <> 0) <> 0 Then
                        _searchText2 = StringConverter.ToText(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(157765)))
                    End If

                    ' An empty node is appended to node, but the reference returned by Add is not
                    ' used afterwards.
                    Dim NextNode As AdvancedDataGridView.TreeGridNode = node.Nodes.Add("")
                    ' The node to work on is fetched by position, counting back from the end of
                    ' node.Nodes by a stored offset. Every later step uses TargetCell.
                    Dim TargetCell As AdvancedDataGridView.TreeGridNode = node.Nodes(node.Nodes.Count - ManifestKeyHolder.GetInt(244960))
                    ' elename1 starts as the full value of column 21130. It is the name shown in
                    ' the first cells and the name used in duplicate reports.
                    Dim elename1 As String = StringConverter.ToText(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(21130)))
                    ' When column 219576 matches text 19952, the row also sets the shared
                    ' _currentTag from column 27604, and elename1 is shortened.
                    If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(219576)))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(244964) <> 0) = 0 Then
                        _currentTag = StringConverter.ToText(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(27604)))
                        ' The shortened name is the part of elename1 that starts a stored offset
                        ' after the first position of the marker keyed 26361.
                        elename1 = StringConverter2.AsString(StringSlicer.Substring(elename1, IndexFinder.IndexOf(elename1, ManifestDataHolder.GetString2(26361)) + ManifestKeyHolder.GetInt(244968)))
                    End If
                    ' The name goes into one cell now. It is written again, through a separately
                    ' stored index, at the start of the inner Try.
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(TargetCell.Cells, ManifestKeyHolder.GetInt(244972)), elename1)
                    ' Each node receives a new object from ListFactory.CreateStyle as its Tag.
                    NodeTagSetter.SetTag(TargetCell, ListFactory.CreateStyle())
                    ' The cells collection is held as Object, so the calls that follow are
                    ' resolved at run time by member name, not checked at compile time.
                    Dim lateTarget As Object = NodeAccessor.GetCells(TargetCell)
                    Dim lateArgs As Object() = New Object(ManifestKeyHolder.GetInt(244976) - 1) {}
                    ' The row's 26016 value is the single argument, and it carries a copy-back
                    ' flag so that a member taking it ByRef can return a changed value.
                    lateArgs(ManifestKeyHolder.GetInt(244980)) = RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(26016))
                    Dim lateCopyBack As Boolean() = New Boolean(ManifestKeyHolder.GetInt(244984) - 1) {}
                    lateCopyBack(ManifestKeyHolder.GetInt(244988)) = ManifestKeyHolder.GetInt(244992) <> 0
                    MemberInvoker.CallMember(lateTarget, Nothing, ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, lateCopyBack, ManifestKeyHolder.GetInt(244996) <> 0)
                    ' When the flag reports a copy-back, the returned value is unwrapped and
                    ' written into column 26016 of Cellrow. Updating the node's cells can
                    ' therefore change the source row.
                    If lateCopyBack(ManifestKeyHolder.GetInt(245000)) Then
                        RowValueWriter.SetRowValue(Cellrow, ManifestDataHolder.GetString2(26016), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(245004)))))
                    End If
                    ' COLNAME1 holds column 21113. It is the lookup key into table 218055 and also
                    ' an argument to the cell updates.
                    Dim COLNAME1 As String = StringConverter.ToText(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(21113)))
                    ' This inner handler covers all cell filling and path registration. If it
                    ' fails, the node stays in the tree, and the row still gets its _taggingTable
                    ' record and its recursion below.
                    Try
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(TargetCell.Cells, ManifestKeyHolder.GetInt(245008)), elename1)
                        ' A second cell shows the text of column 79519, the same column the
                        ' category 0 multi-set test searches.
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(TargetCell.Cells, ManifestKeyHolder.GetInt(245012)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(79519))))))
                        ' Whether table 218055 has a row for COLNAME1 decides between two ways of
                        ' filling the cells. With a match, two values come from that row; without
                        ' one, stored constants are used instead. The next line runs the same
                        ' selection again to take the row at a stored index.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(COLNAME1), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(245016) Then
                            Dim tgvnameRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(COLNAME1), ManifestDataHolder.GetString2(12688)))(ManifestKeyHolder.GetInt(245020))
                            ' Column 218176 is replaced by fixed text when it equals text 218199
                            ' or text 218215. Any other value is passed through unchanged, with
                            ' copy-back into the row.
                            If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(245024) <> 0) = 0 Then
                                lateTarget = NodeAccessor.GetCells(TargetCell)
                                lateArgs = New Object(ManifestKeyHolder.GetInt(245028) - 1) {}
                                lateArgs(ManifestKeyHolder.GetInt(245032)) = ManifestDataHolder.GetString2(218210)
                                MemberInvoker.CallMember(lateTarget, Nothing, ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(245036) <> 0)
                            ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(245040) <> 0) = 0 Then
                                lateTarget = NodeAccessor.GetCells(TargetCell)
                                lateArgs = New Object(ManifestKeyHolder.GetInt(245044) - 1) {}
                                lateArgs(ManifestKeyHolder.GetInt(245048)) = ManifestDataHolder.GetString2(218228)
                                MemberInvoker.CallMember(lateTarget, Nothing, ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(245052) <> 0)
                            Else
                                lateTarget = NodeAccessor.GetCells(TargetCell)
                                lateArgs = New Object(ManifestKeyHolder.GetInt(245056) - 1) {}
                                ' In the pass-through case, a copy-back writes the possibly
                                ' changed value into column 218176 of Cellrow.
                                lateArgs(ManifestKeyHolder.GetInt(245060)) = RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(218176))
                                lateCopyBack = New Boolean(ManifestKeyHolder.GetInt(245064) - 1) {}
                                lateCopyBack(ManifestKeyHolder.GetInt(245068)) = ManifestKeyHolder.GetInt(245072) <> 0
                                MemberInvoker.CallMember(lateTarget, Nothing, ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, lateCopyBack, ManifestKeyHolder.GetInt(245076) <> 0)
                                If lateCopyBack(ManifestKeyHolder.GetInt(245080)) Then
                                    RowValueWriter.SetRowValue(Cellrow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(245084)))))
                                End If
                            End If
                            ' Two number columns of the matched lookup row, 19812 and then 21098,
                            ' are formatted and sent to the cells through member 218048.
                            lateTarget = NodeAccessor.GetCells(TargetCell)
                            lateArgs = New Object(ManifestKeyHolder.GetInt(245088) - 1) {}
                            lateArgs(ManifestKeyHolder.GetInt(245092)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(tgvnameRow, ManifestDataHolder.GetString2(19812)))))
                            MemberInvoker.CallMember(lateTarget, Nothing, ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(245096) <> 0)
                            lateTarget = NodeAccessor.GetCells(TargetCell)
                            lateArgs = New Object(ManifestKeyHolder.GetInt(245100) - 1) {}
                            lateArgs(ManifestKeyHolder.GetInt(245104)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(tgvnameRow, ManifestDataHolder.GetString2(21098)))))
                            MemberInvoker.CallMember(lateTarget, Nothing, ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(245108) <> 0)
                            ' COLNAME1 is sent next. A copy-back here changes only the local
                            ' COLNAME1, converted to String, and not the DataRow.
                            lateTarget = NodeAccessor.GetCells(TargetCell)
                            lateArgs = New Object(ManifestKeyHolder.GetInt(245112) - 1) {}
                            lateArgs(ManifestKeyHolder.GetInt(245116)) = COLNAME1
                            lateCopyBack = New Boolean(ManifestKeyHolder.GetInt(245120) - 1) {}
                            lateCopyBack(ManifestKeyHolder.GetInt(245124)) = ManifestKeyHolder.GetInt(245128) <> 0
                            MemberInvoker.CallMember(lateTarget, Nothing, ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, lateCopyBack, ManifestKeyHolder.GetInt(245132) <> 0)
                            If lateCopyBack(ManifestKeyHolder.GetInt(245136)) Then
                                COLNAME1 = CStr(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(245140))), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                            End If
                            ' Columns 128439 and 219702 follow the same pattern through member
                            ' 32923, and each writes any copied-back value into Cellrow.
                            lateTarget = NodeAccessor.GetCells(TargetCell)
                            lateArgs = New Object(ManifestKeyHolder.GetInt(245144) - 1) {}
                            lateArgs(ManifestKeyHolder.GetInt(245148)) = RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(128439))
                            lateCopyBack = New Boolean(ManifestKeyHolder.GetInt(245152) - 1) {}
                            lateCopyBack(ManifestKeyHolder.GetInt(245156)) = ManifestKeyHolder.GetInt(245160) <> 0
                            MemberInvoker.CallMember(lateTarget, Nothing, ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, lateCopyBack, ManifestKeyHolder.GetInt(245164) <> 0)
                            If lateCopyBack(ManifestKeyHolder.GetInt(245168)) Then
                                RowValueWriter.SetRowValue(Cellrow, ManifestDataHolder.GetString2(128439), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(245172)))))
                            End If
                            lateTarget = NodeAccessor.GetCells(TargetCell)
                            lateArgs = New Object(ManifestKeyHolder.GetInt(245176) - 1) {}
                            lateArgs(ManifestKeyHolder.GetInt(245180)) = RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(219702))
                            lateCopyBack = New Boolean(ManifestKeyHolder.GetInt(245184) - 1) {}
                            lateCopyBack(ManifestKeyHolder.GetInt(245188)) = ManifestKeyHolder.GetInt(245192) <> 0
                            MemberInvoker.CallMember(lateTarget, Nothing, ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, lateCopyBack, ManifestKeyHolder.GetInt(245196) <> 0)
                            If lateCopyBack(ManifestKeyHolder.GetInt(245200)) Then
                                RowValueWriter.SetRowValue(Cellrow, ManifestDataHolder.GetString2(219702), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(245204)))))
                            End If
                            ' Column 218176 is sent a second time, now through member 218048. The
                            ' three-way mapping above already sent it through member 32923.
                            lateTarget = NodeAccessor.GetCells(TargetCell)
                            lateArgs = New Object(ManifestKeyHolder.GetInt(245208) - 1) {}
                            lateArgs(ManifestKeyHolder.GetInt(245212)) = RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(218176))
                            lateCopyBack = New Boolean(ManifestKeyHolder.GetInt(245216) - 1) {}
                            lateCopyBack(ManifestKeyHolder.GetInt(245220)) = ManifestKeyHolder.GetInt(245224) <> 0
                            MemberInvoker.CallMember(lateTarget, Nothing, ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, lateCopyBack, ManifestKeyHolder.GetInt(245228) <> 0)
                            If lateCopyBack(ManifestKeyHolder.GetInt(245232)) Then
                                RowValueWriter.SetRowValue(Cellrow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(245236)))))
                            End If
                            ' The sequence ends by sending an empty string through member 218048.
                            ' ApplyNodeCellText then refreshes the node from its updated cells.
                            lateTarget = NodeAccessor.GetCells(TargetCell)
                            lateArgs = New Object(ManifestKeyHolder.GetInt(245240) - 1) {}
                            lateArgs(ManifestKeyHolder.GetInt(245244)) = ""
                            MemberInvoker.CallMember(lateTarget, Nothing, ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(245248) <> 0)
                            ApplyNodeCellText(TargetCell)
                        Else
                            ' Without a lookup match, the same three-way mapping of column 218176
                            ' is applied.
                            If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(245252) <> 0) = 0 Then
                                lateTarget = NodeAccessor.GetCells(TargetCell)
                                lateArgs = New Object(ManifestKeyHolder.GetInt(245256) - 1) {}
                                lateArgs(ManifestKeyHolder.GetInt(245260)) = ManifestDataHolder.GetString2(218210)
                                MemberInvoker.CallMember(lateTarget, Nothing, ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(245264) <> 0)
                            ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(245268) <> 0) = 0 Then
                                lateTarget = NodeAccessor.GetCells(TargetCell)
                                lateArgs = New Object(ManifestKeyHolder.GetInt(245272) - 1) {}
                                lateArgs(ManifestKeyHolder.GetInt(245276)) = ManifestDataHolder.GetString2(218228)
                                MemberInvoker.CallMember(lateTarget, Nothing, ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(245280) <> 0)
                            Else
                                lateTarget = NodeAccessor.GetCells(TargetCell)
                                lateArgs = New Object(ManifestKeyHolder.GetInt(245284) - 1) {}
                                lateArgs(ManifestKeyHolder.GetInt(245288)) = RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(218176))
                                lateCopyBack = New Boolean(ManifestKeyHolder.GetInt(245292) - 1) {}
                                lateCopyBack(ManifestKeyHolder.GetInt(245296)) = ManifestKeyHolder.GetInt(245300) <> 0
                                MemberInvoker.CallMember(lateTarget, Nothing, ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, lateCopyBack, ManifestKeyHolder.GetInt(245304) <> 0)
                                If lateCopyBack(ManifestKeyHolder.GetInt(245308)) Then
                                    RowValueWriter.SetRowValue(Cellrow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(245312)))))
                                End If
                            End If
                            ' Stored integer constants take the place of the two formatted numbers
                            ' that the match path reads from the lookup row. The remaining calls
                            ' mirror that path one for one.
                            lateTarget = NodeAccessor.GetCells(TargetCell)
                            lateArgs = New Object(ManifestKeyHolder.GetInt(245316) - 1) {}
                            lateArgs(ManifestKeyHolder.GetInt(245320)) = ManifestKeyHolder.GetInt(245324)
                            MemberInvoker.CallMember(lateTarget, Nothing, ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(245328) <> 0)
                            lateTarget = NodeAccessor.GetCells(TargetCell)
                            lateArgs = New Object(ManifestKeyHolder.GetInt(245332) - 1) {}
                            lateArgs(ManifestKeyHolder.GetInt(245336)) = ManifestKeyHolder.GetInt(245340)
                            MemberInvoker.CallMember(lateTarget, Nothing, ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(245344) <> 0)
                            lateTarget = NodeAccessor.GetCells(TargetCell)
                            lateArgs = New Object(ManifestKeyHolder.GetInt(245348) - 1) {}
                            ' As in the match path, a copy-back can change COLNAME1 locally, but
                            ' the change is not written to the row.
                            lateArgs(ManifestKeyHolder.GetInt(245352)) = COLNAME1
                            lateCopyBack = New Boolean(ManifestKeyHolder.GetInt(245356) - 1) {}
                            lateCopyBack(ManifestKeyHolder.GetInt(245360)) = ManifestKeyHolder.GetInt(245364) <> 0
                            MemberInvoker.CallMember(lateTarget, Nothing, ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, lateCopyBack, ManifestKeyHolder.GetInt(245368) <> 0)
                            If lateCopyBack(ManifestKeyHolder.GetInt(245372)) Then
                                COLNAME1 = CStr(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(245376))), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                            End If
                            ' Columns 128439 and 219702 are sent with copy-back into Cellrow,
                            ' exactly as in the match path.
                            lateTarget = NodeAccessor.GetCells(TargetCell)
                            lateArgs = New Object(ManifestKeyHolder.GetInt(245380) - 1) {}
                            lateArgs(ManifestKeyHolder.GetInt(245384)) = RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(128439))
                            lateCopyBack = New Boolean(ManifestKeyHolder.GetInt(245388) - 1) {}
                            lateCopyBack(ManifestKeyHolder.GetInt(245392)) = ManifestKeyHolder.GetInt(245396) <> 0
                            MemberInvoker.CallMember(lateTarget, Nothing, ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, lateCopyBack, ManifestKeyHolder.GetInt(245400) <> 0)
                            If lateCopyBack(ManifestKeyHolder.GetInt(245404)) Then
                                RowValueWriter.SetRowValue(Cellrow, ManifestDataHolder.GetString2(128439), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(245408)))))
                            End If
                            lateTarget = NodeAccessor.GetCells(TargetCell)
                            lateArgs = New Object(ManifestKeyHolder.GetInt(245412) - 1) {}
                            lateArgs(ManifestKeyHolder.GetInt(245416)) = RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(219702))
                            lateCopyBack = New Boolean(ManifestKeyHolder.GetInt(245420) - 1) {}
                            lateCopyBack(ManifestKeyHolder.GetInt(245424)) = ManifestKeyHolder.GetInt(245428) <> 0
                            MemberInvoker.CallMember(lateTarget, Nothing, ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, lateCopyBack, ManifestKeyHolder.GetInt(245432) <> 0)
                            If lateCopyBack(ManifestKeyHolder.GetInt(245436)) Then
                                RowValueWriter.SetRowValue(Cellrow, ManifestDataHolder.GetString2(219702), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(245440)))))
                            End If
                            lateTarget = NodeAccessor.GetCells(TargetCell)
                            lateArgs = New Object(ManifestKeyHolder.GetInt(245444) - 1) {}
                            lateArgs(ManifestKeyHolder.GetInt(245448)) = RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(218176))
                            lateCopyBack = New Boolean(ManifestKeyHolder.GetInt(245452) - 1) {}
                            lateCopyBack(ManifestKeyHolder.GetInt(245456)) = ManifestKeyHolder.GetInt(245460) <> 0
                            MemberInvoker.CallMember(lateTarget, Nothing, ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, lateCopyBack, ManifestKeyHolder.GetInt(245464) <> 0)
                            If lateCopyBack(ManifestKeyHolder.GetInt(245468)) Then
                                RowValueWriter.SetRowValue(Cellrow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(245472)))))
                            End If
                            lateTarget = NodeAccessor.GetCells(TargetCell)
                            lateArgs = New Object(ManifestKeyHolder.GetInt(245476) - 1) {}
                            lateArgs(ManifestKeyHolder.GetInt(245480)) = ""
                            MemberInvoker.CallMember(lateTarget, Nothing, ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(245484) <> 0)
                            ' The cells are refreshed after the constant-based fill, just as after
                            ' the lookup-based one.
                            ApplyNodeCellText(TargetCell)
                        End If
                        ' After either path, a cell value read through the late-bound indexer
                        ' becomes the key for _indexByPath. Only the first node that produces a
                        ' key is recorded, so later nodes with the same key keep the earlier full
                        ' index path.
                        lateArgs = New Object(ManifestKeyHolder.GetInt(245488) - 1) {}
                        lateArgs(ManifestKeyHolder.GetInt(245492)) = ManifestKeyHolder.GetInt(245496)
                        If HashLookup.GetValue(_indexByPath, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(TargetCell), lateArgs, Nothing))) Is Nothing Then
                            lateArgs = New Object(ManifestKeyHolder.GetInt(245500) - 1) {}
                            lateArgs(ManifestKeyHolder.GetInt(245504)) = ManifestKeyHolder.GetInt(245508)
                            HashAdder.AddEntry(_indexByPath, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(TargetCell), lateArgs, Nothing)), tgv_Taxonomy.FullIndexPath(TargetCell))
                        End If
                        ' _fieldMap is keyed by the row's 26016 value. The first node with a value
                        ' stores its full index path; each later node with the same value is not
                        ' stored but is reported in _pathBuilder.
                        If HashLookup.GetValue(_fieldMap, KeyConverter.ToKey(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                            HashAdder.AddEntry(_fieldMap, KeyConverter.ToKey(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(TargetCell))
                        Else
                            ' The report is the 26016 value, the text keyed 43338, elename1, the
                            ' 43338 text again, the parent node's cell value at a stored index,
                            ' and a closing fragment keyed 58765. For example, a repeated value 7
                            ' named Sales under a parent cell showing Revenue appends 7, Sales and
                            ' Revenue with those texts between them.
                            TextAppender.Append(_pathBuilder, StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(26016)), ManifestDataHolder.GetString2(43338)), elename1), ManifestDataHolder.GetString2(43338)), CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(TargetCell.Parent.Cells, ManifestKeyHolder.GetInt(245512)))), ManifestDataHolder.GetString2(58765)))
                        End If
                    Catch ex As Exception
                        ' Filling errors are logged and recovered, and processing continues with
                        ' the combo-based fill and the record below.
                        ErrorLogger.LogException(ex)
                        ErrorHandler.Recover()
                    End Try
                    ' The combo-based fill runs only when the selected index of cmb_Name differs
                    ' from a stored value. Even then it runs only when multiSetFlg and the check
                    ' of column 27604 for the text keyed 297260 both give their stored results.
                    If ComboSelectedIndexReader.GetSelectedIndex(cmb_Name) <> ManifestKeyHolder.GetInt(245516) Then
                        If If(multiSetFlg, 1, 0) = ManifestKeyHolder.GetInt(245520) And If(StringContains.Check(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(27604)))), ManifestDataHolder.GetString2(297260)), 1, 0) = ManifestKeyHolder.GetInt(245524) Then
                            Try
                                ' The target cell is cleared first, so it ends up empty rather
                                ' than keeping an older value when no row matches.
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(TargetCell.Cells, ManifestKeyHolder.GetInt(245528)), "")
                                ' The filter is built from six parts placed at stored indexes: two
                                ' fixed fragments, a cell value of this node, the ItemData1 entry
                                ' for the selected combo item, a third fixed fragment and
                                ' AppSettings.DefaultDateFormat. ArrayJoiner then joins the parts
                                ' into one filter for table 19827.
                                Dim filterParts As String() = New String(ManifestKeyHolder.GetInt(245532) - 1) {}
                                filterParts(ManifestKeyHolder.GetInt(245536)) = ManifestDataHolder.GetString2(12716)
                                lateArgs = New Object(ManifestKeyHolder.GetInt(245544) - 1) {}
                                lateArgs(ManifestKeyHolder.GetInt(245548)) = ManifestKeyHolder.GetInt(245552)
                                filterParts(ManifestKeyHolder.GetInt(245540)) = SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(TargetCell), lateArgs, Nothing)))
                                filterParts(ManifestKeyHolder.GetInt(245556)) = ManifestDataHolder.GetString2(387351)
                                filterParts(ManifestKeyHolder.GetInt(245560)) = KeyConverter.ToKey(IndexedItemReader.GetItem(cmb_Name.ItemData1, ComboSelectedIndexReader.GetSelectedIndex(cmb_Name)))
                                filterParts(ManifestKeyHolder.GetInt(245564)) = ManifestDataHolder.GetString2(218233)
                                filterParts(ManifestKeyHolder.GetInt(245568)) = AppSettings.DefaultDateFormat
                                ' If table 19827 returns more rows than a stored count for this
                                ' filter, the same filter is built again and the row at a stored
                                ' index is used.
                                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), ArrayJoiner.JoinValues(filterParts)).Length > ManifestKeyHolder.GetInt(245572) Then
                                    filterParts = New String(ManifestKeyHolder.GetInt(245576) - 1) {}
                                    filterParts(ManifestKeyHolder.GetInt(245580)) = ManifestDataHolder.GetString2(12716)
                                    lateArgs = New Object(ManifestKeyHolder.GetInt(245588) - 1) {}
                                    lateArgs(ManifestKeyHolder.GetInt(245592)) = ManifestKeyHolder.GetInt(245596)
                                    filterParts(ManifestKeyHolder.GetInt(245584)) = SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(TargetCell), lateArgs, Nothing)))
                                    filterParts(ManifestKeyHolder.GetInt(245600)) = ManifestDataHolder.GetString2(387351)
                                    filterParts(ManifestKeyHolder.GetInt(245604)) = KeyConverter.ToKey(IndexedItemReader.GetItem(cmb_Name.ItemData1, ComboSelectedIndexReader.GetSelectedIndex(cmb_Name)))
                                    filterParts(ManifestKeyHolder.GetInt(245608)) = ManifestDataHolder.GetString2(218233)
                                    filterParts(ManifestKeyHolder.GetInt(245612)) = AppSettings.DefaultDateFormat
                                    Dim comparisonValue As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), ArrayJoiner.JoinValues(filterParts))(ManifestKeyHolder.GetInt(245616))
                                    ' The matched row's column 19943 goes into the cleared cell.
                                    ' Its column 218258 is written through the late-bound index
                                    ' setter at a stored cell index.
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(TargetCell.Cells, ManifestKeyHolder.GetInt(245620)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(comparisonValue, ManifestDataHolder.GetString2(19943))))))
                                    lateTarget = NodeAccessor.GetCells(TargetCell)
                                    lateArgs = New Object(ManifestKeyHolder.GetInt(245624) - 1) {}
                                    lateArgs(ManifestKeyHolder.GetInt(245628)) = ManifestKeyHolder.GetInt(245632)
                                    lateArgs(ManifestKeyHolder.GetInt(245636)) = StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(comparisonValue, ManifestDataHolder.GetString2(218258)))))
                                    LateIndexSetter.SetIndex(lateTarget, lateArgs, Nothing, ManifestKeyHolder.GetInt(245640) <> 0, ManifestKeyHolder.GetInt(245644) <> 0)
                                End If
                                ' The node text is refreshed even when no row matched, so the
                                ' cleared cell shows in the node.
                                ApplyNodeCellText(TargetCell)
                            Catch ex As Exception
                                ErrorLogger.LogException(ex)
                                ErrorHandler.Recover()
                            End Try
                            ' The second pass repeats the lookup with
                            ' AppSettings.DefaultNumberFormat in place of the date format. It has
                            ' its own handler, so a failure in the date pass does not stop it.
                            Try
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(TargetCell.Cells, ManifestKeyHolder.GetInt(245648)), "")
                                Dim filterParts As String() = New String(ManifestKeyHolder.GetInt(245652) - 1) {}
                                filterParts(ManifestKeyHolder.GetInt(245656)) = ManifestDataHolder.GetString2(12716)
                                lateArgs = New Object(ManifestKeyHolder.GetInt(245664) - 1) {}
                                lateArgs(ManifestKeyHolder.GetInt(245668)) = ManifestKeyHolder.GetInt(245672)
                                filterParts(ManifestKeyHolder.GetInt(245660)) = SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(TargetCell), lateArgs, Nothing)))
                                filterParts(ManifestKeyHolder.GetInt(245676)) = ManifestDataHolder.GetString2(387351)
                                filterParts(ManifestKeyHolder.GetInt(245680)) = KeyConverter.ToKey(IndexedItemReader.GetItem(cmb_Name.ItemData1, ComboSelectedIndexReader.GetSelectedIndex(cmb_Name)))
                                filterParts(ManifestKeyHolder.GetInt(245684)) = ManifestDataHolder.GetString2(218233)
                                filterParts(ManifestKeyHolder.GetInt(245688)) = AppSettings.DefaultNumberFormat
                                ' As in the date pass, a match above the stored count rebuilds the
                                ' filter and takes the row at a stored index.
                                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), ArrayJoiner.JoinValues(filterParts)).Length > ManifestKeyHolder.GetInt(245692) Then
                                    filterParts = New String(ManifestKeyHolder.GetInt(245696) - 1) {}
                                    filterParts(ManifestKeyHolder.GetInt(245700)) = ManifestDataHolder.GetString2(12716)
                                    lateArgs = New Object(ManifestKeyHolder.GetInt(245708) - 1) {}
                                    lateArgs(ManifestKeyHolder.GetInt(245712)) = ManifestKeyHolder.GetInt(245716)
                                    filterParts(ManifestKeyHolder.GetInt(245704)) = SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(TargetCell), lateArgs, Nothing)))
                                    filterParts(ManifestKeyHolder.GetInt(245720)) = ManifestDataHolder.GetString2(387351)
                                    filterParts(ManifestKeyHolder.GetInt(245724)) = KeyConverter.ToKey(IndexedItemReader.GetItem(cmb_Name.ItemData1, ComboSelectedIndexReader.GetSelectedIndex(cmb_Name)))
                                    filterParts(ManifestKeyHolder.GetInt(245728)) = ManifestDataHolder.GetString2(218233)
                                    filterParts(ManifestKeyHolder.GetInt(245732)) = AppSettings.DefaultNumberFormat
                                    Dim comparisonValue As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), ArrayJoiner.JoinValues(filterParts))(ManifestKeyHolder.GetInt(245736))
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(TargetCell.Cells, ManifestKeyHolder.GetInt(245740)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(comparisonValue, ManifestDataHolder.GetString2(19943))))))
                                    lateTarget = NodeAccessor.GetCells(TargetCell)
                                    lateArgs = New Object(ManifestKeyHolder.GetInt(245744) - 1) {}
                                    lateArgs(ManifestKeyHolder.GetInt(245748)) = ManifestKeyHolder.GetInt(245752)
                                    lateArgs(ManifestKeyHolder.GetInt(245756)) = StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(comparisonValue, ManifestDataHolder.GetString2(218258)))))
                                    LateIndexSetter.SetIndex(lateTarget, lateArgs, Nothing, ManifestKeyHolder.GetInt(245760) <> 0, ManifestKeyHolder.GetInt(245764) <> 0)
                                End If
                                ' The node is refreshed again so the result of the number pass
                                ' shows.
                                ApplyNodeCellText(TargetCell)
                            Catch ex As Exception
                                ErrorLogger.LogException(ex)
                                ErrorHandler.Recover()
                            End Try
                        End If
                    End If
                    ' _rowCounter is a form field shared by every level of the recursion. Each
                    ' record therefore gets the next value in depth-first order, and a parent is
                    ' always numbered before its descendants.
                    _rowCounter += ManifestKeyHolder.GetInt(245768)
                    ' The new _taggingTable record holds, each at a stored index: the counter, the
                    ' 26016 and 128536 values as Double, parentIdx, the 21130 name, the parent
                    ' node's cell value, column 28060, a cell value of this node, three empty
                    ' strings and a stored constant.
                    Dim newRowValues As Object() = New Object(ManifestKeyHolder.GetInt(245772) - 1) {}
                    newRowValues(ManifestKeyHolder.GetInt(245776)) = _rowCounter
                    ' The 26016 value must convert to Double. If it does not, the exception skips
                    ' this row's record and its recursion, although the counter has already
                    ' advanced.
                    newRowValues(ManifestKeyHolder.GetInt(245780)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(26016))))
                    ' parentIdx is the counter value of the parent's record, so following this
                    ' column from any record walks up the tree. Top-level records get the caller's
                    ' value, which defaults to 0.
                    newRowValues(ManifestKeyHolder.GetInt(245784)) = parentIdx
                    newRowValues(ManifestKeyHolder.GetInt(245788)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(128536))))
                    newRowValues(ManifestKeyHolder.GetInt(245792)) = RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(21130))
                    newRowValues(ManifestKeyHolder.GetInt(245796)) = CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(245800)))
                    newRowValues(ManifestKeyHolder.GetInt(245804)) = RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(28060))
                    lateArgs = New Object(ManifestKeyHolder.GetInt(245812) - 1) {}
                    lateArgs(ManifestKeyHolder.GetInt(245816)) = ManifestKeyHolder.GetInt(245820)
                    newRowValues(ManifestKeyHolder.GetInt(245808)) = App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(TargetCell), lateArgs, Nothing)
                    newRowValues(ManifestKeyHolder.GetInt(245824)) = ""
                    newRowValues(ManifestKeyHolder.GetInt(245828)) = ""
                    newRowValues(ManifestKeyHolder.GetInt(245832)) = ""
                    newRowValues(ManifestKeyHolder.GetInt(245836)) = ManifestKeyHolder.GetInt(245840)
                    ' The record is added before the recursive call, so the row order in
                    ' _taggingTable follows the depth-first numbering.
                    RowAdder.AddRow(RowCollectionProvider.GetRows(_taggingTable), newRowValues)
                    ' A cell at a stored index is set to the raw value of column 21130, not to the
                    ' shortened elename1.
                    CellSetter.SetCell(CellCollectionAccessor.GetCell(TargetCell.Cells, ManifestKeyHolder.GetInt(245844)), ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Cellrow, ManifestDataHolder.GetString2(21130))))
                    ' AcceptChanges marks the new record as unchanged, so later change tracking on
                    ' _taggingTable does not report it as added.
                    TableChangesAccepter.AcceptChanges(_taggingTable)
                    ' The recursive call passes the current row as the new parent, TargetCell as
                    ' the new node and an empty selectKey, so deeper levels use the plain filter.
                    ' It also passes this record's counter, so every child points back to this
                    ' record. If no child rows qualify, the call adds nothing and TargetCell stays
                    ' childless.
                    BuildTaggingTree(Cellrow, TargetCell, GenTable, "", _rowCounter)
                    ' Whether the node has children is known only after the recursion. A parent
                    ' gets a style added to its default cell style and registers its keys.
                    If TargetCell.HasChildren Then
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(TargetCell), NodeStyleColorProvider.CreateDefault())
                        lateArgs = New Object(ManifestKeyHolder.GetInt(245848) - 1) {}
                        lateArgs(ManifestKeyHolder.GetInt(245852)) = ManifestKeyHolder.GetInt(245856)
                        ' A parent registers its cell key in _indexByPath only if no earlier node
                        ' used that key.
                        If HashLookup.GetValue(_indexByPath, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(TargetCell), lateArgs, Nothing))) Is Nothing Then
                            lateArgs = New Object(ManifestKeyHolder.GetInt(245860) - 1) {}
                            lateArgs(ManifestKeyHolder.GetInt(245864)) = ManifestKeyHolder.GetInt(245868)
                            HashAdder.AddEntry(_indexByPath, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(TargetCell), lateArgs, Nothing)), tgv_Taxonomy.FullIndexPath(TargetCell))
                        End If
                        lateArgs = New Object(ManifestKeyHolder.GetInt(245872) - 1) {}
                        lateArgs(ManifestKeyHolder.GetInt(245876)) = ManifestKeyHolder.GetInt(245880)
                        ' For parents, _fieldMap is keyed by a cell value rather than by the row's
                        ' 26016 value. It stores _searchText2, which the recursion may just have
                        ' replaced with text from a descendant row.
                        If HashLookup.GetValue(_fieldMap, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(TargetCell), lateArgs, Nothing))) Is Nothing Then
                            lateArgs = New Object(ManifestKeyHolder.GetInt(245884) - 1) {}
                            lateArgs(ManifestKeyHolder.GetInt(245888)) = ManifestKeyHolder.GetInt(245892)
                            HashAdder.AddEntry(_fieldMap, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(TargetCell), lateArgs, Nothing)), _searchText2)
                        End If
                    ElseIf multiSetFlg Then
                        node.Nodes.Remove(TargetCell)
                    Else
                        ' A childless node that is not multi-set is kept and registers the same
                        ' two keys a parent does, but without the style.
                        lateArgs = New Object(ManifestKeyHolder.GetInt(245896) - 1) {}
                        lateArgs(ManifestKeyHolder.GetInt(245900)) = ManifestKeyHolder.GetInt(245904)
                        If HashLookup.GetValue(_indexByPath, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(TargetCell), lateArgs, Nothing))) Is Nothing Then
                            lateArgs = New Object(ManifestKeyHolder.GetInt(245908) - 1) {}
                            lateArgs(ManifestKeyHolder.GetInt(245912)) = ManifestKeyHolder.GetInt(245916)
                            HashAdder.AddEntry(_indexByPath, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(TargetCell), lateArgs, Nothing)), tgv_Taxonomy.FullIndexPath(TargetCell))
                        End If
                        lateArgs = New Object(ManifestKeyHolder.GetInt(245920) - 1) {}
                        lateArgs(ManifestKeyHolder.GetInt(245924)) = ManifestKeyHolder.GetInt(245928)
                        If HashLookup.GetValue(_fieldMap, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(TargetCell), lateArgs, Nothing))) Is Nothing Then
                            lateArgs = New Object(ManifestKeyHolder.GetInt(245932) - 1) {}
                            lateArgs(ManifestKeyHolder.GetInt(245936)) = ManifestKeyHolder.GetInt(245940)
                            HashAdder.AddEntry(_fieldMap, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(TargetCell), lateArgs, Nothing)), _searchText2)
                        End If
                    End If
                    ' ApplyNodeCellText runs for every row that reaches this point, including a
                    ' node just removed from node.Nodes.
                    ApplyNodeCellText(TargetCell)
                Catch ex As Exception
                    ' Failures outside the inner handlers, such as while building the record, are
                    ' logged here, and the loop moves to the next row. Anything already done for
                    ' this row, such as adding the node and advancing the counter, stays in place.
                    ErrorLogger.LogException(ex)
                    ErrorHandler.Recover()
                End Try
            Next
        Catch ex As Exception
            ' This handler is reached only when selecting the child rows fails, and then no nodes
            ' are added at this level.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub
End Class
