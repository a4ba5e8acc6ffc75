' Builds one level of a tree grid from a data table and then recurses, so that a whole hierarchy
' of rows becomes nested nodes under a given parent node. Each accepted row gets a new child node,
' and its grid cells are filled from the row, from an optional linked row in ModelDataSet, and
' from summed values in another ModelDataSet table. The row is also recorded in dt_taxonomy, and
' its key cells are mapped to a tree path in LabelPathIndex and to a footnote in CodePathIndex.
' The class fields RowSequence, _footNoteText and _currentFilter are shared across the whole
' recursion, so their values depend on the order in which rows are visited.
Imports App

Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds a child node under parentNode for each row of sourceTable selected for sectionRow, then
    ''' calls itself with that row as the new section row. The recursion ends along a branch once
    ''' the filter matches no rows. parentSequence is the RowSequence value recorded for the
    ''' parent's dt_taxonomy row, and it is 0 when the caller leaves it out. Every failure is caught
    ''' and ignored at several levels, so this method never throws.
    ''' </summary>
    Private Sub AddTaxonomyNodes(sectionRow As DataRow, parentNode As AdvancedDataGridView.TreeGridNode, sourceTable As DataTable, Optional parentPrefix As String = "", Optional parentSequence As Integer = 0)
        ' The outer Try only catches failures in choosing the rows, because every row in the loop
        ' has its own Try. If the filter text or the sort text cannot be evaluated, nothing is
        ' added under parentNode.
        Try
            Dim rows As DataRow()
            ' There are two filter forms, both keyed on the value of the same column of
            ' sectionRow. With no prefix, a fixed text is joined to that value. With a prefix, the
            ' text built around parentPrefix comes first. Both forms sort by the same order text.
            ' Recursive calls always pass an empty prefix, so only the first caller can use the
            ' prefix form.
            If App.StringComparer.CompareString(parentPrefix, "", ManifestKeyHolder.GetInt(266792) <> 0) = 0 Then
                rows = RowSelector.SelectRows(sourceTable, StringConverter.ToText(StringJoiner2.Join(ManifestDataHolder.GetString2(26021), RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
            Else
                rows = RowSelector.SelectRows(sourceTable, StringConverter.ToText(StringJoiner2.Join(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(219526), parentPrefix, ManifestDataHolder.GetString2(219551)), RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
            End If
            ' Each row is handled inside its own Try. If a row fails before its node is added, no
            ' node appears for it. If it fails after that point, the node stays in the tree partly
            ' filled, and the loop goes on with the next row.
            For Each row As DataRow In rows
                Try
                    ' Rows whose normalized label column contains either of two fixed keys are
                    ' skipped. They get no node, no dt_taxonomy row and no visit to their own
                    ' child rows.
                    If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(334142))) Then
                        Continue For
                    End If
                    If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(377324))) Then
                        Continue For
                    End If
                    Dim labelCompare As Integer = App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(393337)), ManifestKeyHolder.GetInt(266800) <> 0)
                    ' removeWhenEmpty decides later whether a node that ends up with no children
                    ' is removed from the tree. Only the low byte of the setting counts, so any
                    ' value with a nonzero low byte means true.
                    Dim removeWhenEmpty As Boolean = (ManifestKeyHolder.GetInt(266804) And &HFF) <> 0
                    ' Each of the seven tests turns a containment check on the same cleaned and
                    ' normalized column into 1 or 0, then compares it with an expected flag from
                    ' the settings. The block runs only when all seven match. For example, with
                    ' expected flags 1,0,0,0,0,0,0, the row matches only if the column contains
                    ' the first text and none of the other six. VB's And does not short-circuit on
                    ' Booleans, so all seven checks are always evaluated.
                    If (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(266808)) And
                       (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(266812)) And
                       (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(158501)), 1, 0) = ManifestKeyHolder.GetInt(266816)) And
                       (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135311))), 1, 0) = ManifestKeyHolder.GetInt(266820)) And
                       (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135176))), 1, 0) = ManifestKeyHolder.GetInt(266824)) And
                       (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158534))), 1, 0) = ManifestKeyHolder.GetInt(266828)) And
                       (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158565))), 1, 0) = ManifestKeyHolder.GetInt(266832)) Then
                        ' For rows that match the pattern above, the empty-node rule is replaced
                        ' by a second setting. This also affects rows that are not skipped by the
                        ' test that follows.
                        removeWhenEmpty = (ManifestKeyHolder.GetInt(266836) And &HFF) <> 0
                        ' Four more tests must all hold for a matching row to be skipped. They
                        ' are: how many rows in a named ModelDataSet table match this row's key,
                        ' compared with a threshold; a formatted number column compared with a
                        ' constant; a text comparison; and one more containment check. The third
                        ' test masks CompareString's result to an unsigned 32-bit value, so -1
                        ' becomes 4294967295. With a setting of 0, that test is true whenever the
                        ' texts differ in either direction and false only when they are equal.
                        If (If(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(20559)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26326), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016)))))).Length < ManifestKeyHolder.GetInt(266840), 1, 0) = ManifestKeyHolder.GetInt(266844)) And
                           (If(NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(128456)))) = ManifestKeyHolder.GetConstant(266848), 1, 0) = ManifestKeyHolder.GetInt(266856)) And
                           ((CLng(App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(219576))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(266860) <> 0)) And &HFFFFFFFFL) > (CLng(ManifestKeyHolder.GetInt(266864)) And &HFFFFFFFFL)) And
                           (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(213846))), 1, 0) = ManifestKeyHolder.GetInt(266868)) Then
                            ' A skipped row gets no node and no dt_taxonomy entry, does not move
                            ' RowSequence, and none of its descendants are visited.
                            Continue For
                        End If
                    End If
                    ' _footNoteText is overwritten only when this column is non-empty. A row
                    ' with an empty note keeps the text left by the previous row, and that can
                    ' be a row at another depth because recursion shares the field.
                    ' CodePathIndex stores rowFootNote, which holds only this row's own note.
                    Dim rowFootNote As String = ""
                    If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(157765)))), "", ManifestKeyHolder.GetInt(266872) <> 0) <> 0 Then
                        _footNoteText = StringConverter.ToText(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(157765)))
                        rowFootNote = _footNoteText
                    End If
                    ' A blank child is appended to parentNode. The node that is worked on is then
                    ' read back from parentNode.Nodes by a position counted from the end of the
                    ' collection.
                    Dim addedNode As AdvancedDataGridView.TreeGridNode = parentNode.Nodes.Add("")
                    Dim node As AdvancedDataGridView.TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - ManifestKeyHolder.GetInt(266876))
                    ' The label is the raw value of the column used by the skip tests above. Those
                    ' tests looked at a normalized key form of it, but the grid shows this
                    ' unnormalized text.
                    Dim label As String = StringConverter.ToText(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130)))
                    Dim labelMatches As Boolean = StringMatcher.Contains(TextNormalizer.Normalize(label), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(393396)))
                    ' Rows whose column equals a fixed text overwrite the shared _currentFilter
                    ' with another of their columns, so the last such row visited anywhere in the
                    ' recursion decides its value. These rows also display only the part of the
                    ' label that comes after a marker text, starting at the marker's position plus
                    ' an offset.
                    If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(219576))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(266880) <> 0) = 0 Then
                        _currentFilter = StringConverter.ToText(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(27604)))
                        label = StringConverter2.AsString(StringSlicer.Substring(label, IndexFinder.IndexOf(label, ManifestDataHolder.GetString2(26361)) + ManifestKeyHolder.GetInt(266884)))
                    End If
                    ' The label is written to a cell, and the node's Tag gets a new style object,
                    ' before any late-bound cell calls run.
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(266888)), label)
                    NodeTagSetter.SetTag(node, ListFactory.CreateStyle())
                    ' A late-bound call on the node's cells passes the row's key value. copyBack
                    ' marks the argument as written back. If the invoked member changed it, the
                    ' new value is stored into the same column of the source row, which means this
                    ' can modify sourceTable.
                    Dim args As Object() = New Object(ManifestKeyHolder.GetInt(266892) - 1) {}
                    args(ManifestKeyHolder.GetInt(266896)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016))
                    Dim copyBack As Boolean() = New Boolean(ManifestKeyHolder.GetInt(266900) - 1) {}
                    copyBack(ManifestKeyHolder.GetInt(266904)) = ManifestKeyHolder.GetInt(266908) <> 0
                    MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(266912) <> 0)
                    If copyBack(ManifestKeyHolder.GetInt(266916)) Then
                        RowValueWriter.SetRowValue(row, ManifestDataHolder.GetString2(26016), args(ManifestKeyHolder.GetInt(266920)))
                    End If
                    ' linkCode is read once here and used to find a linked row. A later
                    ' by-reference call may replace it, but that happens only after the lookup has
                    ' already used the original value.
                    Dim linkCode As String = StringConverter.ToText(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21113)))
                    SetCellFont(node)
                    ' This Try covers all display cells. Any failure jumps to ex1, which skips the
                    ' remaining cell writes and RefreshNodeValue. The totals block and the
                    ' dt_taxonomy insert below still run.
                    Try
                        ' The same label and normalized key go into two pairs of cells, at
                        ' different indices taken from the settings.
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(266924)), label)
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(266928)), TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(27604))))))
                        Try
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(266932)), label)
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(266936)), TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(27604))))))
                            ' The linked row is the row of a named ModelDataSet table whose filter
                            ' matches linkCode. The same Select runs twice: first to check that
                            ' the count exceeds a threshold, then to take one row by index. A
                            ' change to the filter has to be made in both places.
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(linkCode), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(266940) Then
                                Dim linkedRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(linkCode), ManifestDataHolder.GetString2(12688)))(ManifestKeyHolder.GetInt(266944))
                                ' The column decides what goes to the cell member. Two fixed
                                ' values are each replaced by their own fixed text, and any other
                                ' value is passed as it is and may be written back into the row.
                                If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(266948) <> 0) = 0 Then
                                    args = New Object(ManifestKeyHolder.GetInt(266952) - 1) {}
                                    args(ManifestKeyHolder.GetInt(266956)) = ManifestDataHolder.GetString2(218210)
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(266960) <> 0)
                                ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(266964) <> 0) = 0 Then
                                    args = New Object(ManifestKeyHolder.GetInt(266968) - 1) {}
                                    args(ManifestKeyHolder.GetInt(266972)) = ManifestDataHolder.GetString2(218228)
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(266976) <> 0)
                                Else
                                    args = New Object(ManifestKeyHolder.GetInt(266980) - 1) {}
                                    args(ManifestKeyHolder.GetInt(266984)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176))
                                    copyBack = New Boolean(ManifestKeyHolder.GetInt(266988) - 1) {}
                                    copyBack(ManifestKeyHolder.GetInt(266992)) = ManifestKeyHolder.GetInt(266996) <> 0
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(267000) <> 0)
                                    If copyBack(ManifestKeyHolder.GetInt(267004)) Then
                                        RowValueWriter.SetRowValue(row, ManifestDataHolder.GetString2(218176), args(ManifestKeyHolder.GetInt(267008)))
                                    End If
                                End If
                                ' With a linked row, the numeric cells come from formatted columns
                                ' of linkedRow. The remaining cells come from the source row.
                                ' linkCode is passed by reference, so the call can change it.
                                args = New Object(ManifestKeyHolder.GetInt(267012) - 1) {}
                                args(ManifestKeyHolder.GetInt(267016)) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(linkedRow, ManifestDataHolder.GetString2(19812))))
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(267020) <> 0)
                                args = New Object(ManifestKeyHolder.GetInt(267024) - 1) {}
                                args(ManifestKeyHolder.GetInt(267028)) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(linkedRow, ManifestDataHolder.GetString2(21098))))
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(267032) <> 0)
                                args = New Object(ManifestKeyHolder.GetInt(267036) - 1) {}
                                args(ManifestKeyHolder.GetInt(267040)) = linkCode
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(267044) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(267048)) = ManifestKeyHolder.GetInt(267052) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(267056) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(267060)) Then
                                    linkCode = DirectCast(ValueTypeChanger.ChangeType(args(ManifestKeyHolder.GetInt(267064)), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                                End If
                                args = New Object(ManifestKeyHolder.GetInt(267068) - 1) {}
                                ' These two calls pass cleaned row values without write-back,
                                ' unlike the branch with no linked row, where the same columns can
                                ' be updated from the call.
                                args(ManifestKeyHolder.GetInt(267072)) = SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(128439)))
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(267076) <> 0)
                                args = New Object(ManifestKeyHolder.GetInt(267080) - 1) {}
                                args(ManifestKeyHolder.GetInt(267084)) = SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(219702)))
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(267088) <> 0)
                                args = New Object(ManifestKeyHolder.GetInt(267092) - 1) {}
                                args(ManifestKeyHolder.GetInt(267096)) = SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176)))
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(267100) <> 0)
                                args = New Object(ManifestKeyHolder.GetInt(267104) - 1) {}
                                args(ManifestKeyHolder.GetInt(267108)) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(linkedRow, ManifestDataHolder.GetString2(148082))))
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(267112) <> 0)
                                ' The cell prefers linkedRow's value of the column that also
                                ' supplies _currentFilter. When that value is empty, the cell is
                                ' built from another cell's value with five fixed substrings
                                ' removed one after another.
                                If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(linkedRow, ManifestDataHolder.GetString2(27604)))), "", ManifestKeyHolder.GetInt(267116) <> 0) <> 0 Then
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(267120)), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(linkedRow, ManifestDataHolder.GetString2(27604)))))
                                Else
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(267124)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(267128))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                                End If
                            Else
                                ' With no linked row, the same three-way choice on the column
                                ' applies. Fixed setting values then take the place of linkedRow's
                                ' numbers.
                                If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(267132) <> 0) = 0 Then
                                    args = New Object(ManifestKeyHolder.GetInt(267136) - 1) {}
                                    args(ManifestKeyHolder.GetInt(267140)) = ManifestDataHolder.GetString2(218210)
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(267144) <> 0)
                                ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(267148) <> 0) = 0 Then
                                    args = New Object(ManifestKeyHolder.GetInt(267152) - 1) {}
                                    args(ManifestKeyHolder.GetInt(267156)) = ManifestDataHolder.GetString2(218228)
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(267160) <> 0)
                                Else
                                    args = New Object(ManifestKeyHolder.GetInt(267164) - 1) {}
                                    args(ManifestKeyHolder.GetInt(267168)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176))
                                    copyBack = New Boolean(ManifestKeyHolder.GetInt(267172) - 1) {}
                                    copyBack(ManifestKeyHolder.GetInt(267176)) = ManifestKeyHolder.GetInt(267180) <> 0
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(267184) <> 0)
                                    If copyBack(ManifestKeyHolder.GetInt(267188)) Then
                                        RowValueWriter.SetRowValue(row, ManifestDataHolder.GetString2(218176), args(ManifestKeyHolder.GetInt(267192)))
                                    End If
                                End If
                                ' These two cell calls pass constant setting values where the
                                ' linked branch would pass numbers from linkedRow.
                                args = New Object(ManifestKeyHolder.GetInt(267196) - 1) {}
                                args(ManifestKeyHolder.GetInt(267200)) = ManifestKeyHolder.GetInt(267204)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(267208) <> 0)
                                args = New Object(ManifestKeyHolder.GetInt(267212) - 1) {}
                                args(ManifestKeyHolder.GetInt(267216)) = ManifestKeyHolder.GetInt(267220)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(267224) <> 0)
                                args = New Object(ManifestKeyHolder.GetInt(267228) - 1) {}
                                args(ManifestKeyHolder.GetInt(267232)) = linkCode
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(267236) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(267240)) = ManifestKeyHolder.GetInt(267244) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(267248) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(267252)) Then
                                    linkCode = DirectCast(ValueTypeChanger.ChangeType(args(ManifestKeyHolder.GetInt(267256)), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                                End If
                                args = New Object(ManifestKeyHolder.GetInt(267260) - 1) {}
                                ' In this branch the two row columns are passed by reference. Any
                                ' value the call changes is written back into the source row,
                                ' unlike the linked branch.
                                args(ManifestKeyHolder.GetInt(267264)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(128439))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(267268) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(267272)) = ManifestKeyHolder.GetInt(267276) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(267280) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(267284)) Then
                                    RowValueWriter.SetRowValue(row, ManifestDataHolder.GetString2(128439), args(ManifestKeyHolder.GetInt(267288)))
                                End If
                                args = New Object(ManifestKeyHolder.GetInt(267292) - 1) {}
                                args(ManifestKeyHolder.GetInt(267296)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(219702))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(267300) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(267304)) = ManifestKeyHolder.GetInt(267308) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(267312) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(267316)) Then
                                    RowValueWriter.SetRowValue(row, ManifestDataHolder.GetString2(219702), args(ManifestKeyHolder.GetInt(267320)))
                                End If
                                ' The column already used in the three-way choice is passed again,
                                ' with write-back, so the source row may be updated twice for that
                                ' column in one visit.
                                args = New Object(ManifestKeyHolder.GetInt(267324) - 1) {}
                                args(ManifestKeyHolder.GetInt(267328)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(267332) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(267336)) = ManifestKeyHolder.GetInt(267340) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(267344) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(267348)) Then
                                    RowValueWriter.SetRowValue(row, ManifestDataHolder.GetString2(218176), args(ManifestKeyHolder.GetInt(267352)))
                                End If
                                args = New Object(ManifestKeyHolder.GetInt(267356) - 1) {}
                                args(ManifestKeyHolder.GetInt(267360)) = ManifestKeyHolder.GetInt(267364)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(267368) <> 0)
                                ' With nothing linked to supply the value, this cell is always
                                ' derived by removing the same five substrings from another cell's
                                ' text.
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(267372)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(267376))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                            End If
                            ' RefreshNodeValue runs only when every cell write above succeeded.
                            ' After a failure, the node keeps whatever values had been set up to
                            ' that point.
                            RefreshNodeValue(node)
                        Catch ex1 As Exception
                        End Try
                        ' This block is separate from the one above, so a failure in filling the
                        ' cells does not stop the totals from being worked out.
                        Try
                            ' Both total cells are reset before adding, so a node never keeps
                            ' totals from an earlier fill.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(267380)), "")
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(267384)), "")
                            ' Totals are worked out only when cmb_Name has an item selected at or
                            ' above the threshold index. Otherwise the two cells stay empty.
                            If ComboSelectedIndexReader.GetSelectedIndex(cmb_Name) >= ManifestKeyHolder.GetInt(267388) Then
                                ' The filter is built from parts that alternate fixed texts with
                                ' values: a key read from the node's cells, the selected cmb_Name
                                ' item's data, and AppSettings.Original. The parts are then joined
                                ' into one expression for a named ModelDataSet table.
                                Dim filterParts As String() = New String(ManifestKeyHolder.GetInt(267392) - 1) {}
                                filterParts(ManifestKeyHolder.GetInt(267396)) = ManifestDataHolder.GetString2(12716)
                                Dim indexArgs As Object() = New Object(ManifestKeyHolder.GetInt(267404) - 1) {}
                                indexArgs(ManifestKeyHolder.GetInt(267408)) = ManifestKeyHolder.GetInt(267412)
                                filterParts(ManifestKeyHolder.GetInt(267400)) = SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), indexArgs, Nothing))
                                filterParts(ManifestKeyHolder.GetInt(267416)) = ManifestDataHolder.GetString2(387351)
                                filterParts(ManifestKeyHolder.GetInt(267420)) = KeyConverter.ToKey(IndexedItemReader.GetItem(cmb_Name.ItemData1, ComboSelectedIndexReader.GetSelectedIndex(cmb_Name)))
                                filterParts(ManifestKeyHolder.GetInt(267424)) = ManifestDataHolder.GetString2(21329)
                                filterParts(ManifestKeyHolder.GetInt(267428)) = AppSettings.Original
                                Dim originalRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), ArrayJoiner.JoinValues(filterParts))
                                For Each originalRow As DataRow In originalRows
                                    ' Each matching row's numeric column is added onto the cell's
                                    ' current numeric value. If the read cell and the written cell
                                    ' are the same, the loop keeps a running total. For example,
                                    ' starting from 0 with matches of 10 and 2.5, the result is
                                    ' 12.5.
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(267436)), DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(267440)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(originalRow, ManifestDataHolder.GetString2(21383))))
                                Next
                                ' This is the same sum for AppSettings.Current instead of
                                ' AppSettings.Original, with a different fixed text in front of
                                ' it. It goes into its own cell, so the two totals can be compared
                                ' side by side.
                                filterParts = New String(ManifestKeyHolder.GetInt(267448) - 1) {}
                                filterParts(ManifestKeyHolder.GetInt(267452)) = ManifestDataHolder.GetString2(12716)
                                indexArgs = New Object(ManifestKeyHolder.GetInt(267460) - 1) {}
                                indexArgs(ManifestKeyHolder.GetInt(267464)) = ManifestKeyHolder.GetInt(267468)
                                filterParts(ManifestKeyHolder.GetInt(267456)) = SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), indexArgs, Nothing))
                                filterParts(ManifestKeyHolder.GetInt(267472)) = ManifestDataHolder.GetString2(387351)
                                filterParts(ManifestKeyHolder.GetInt(267476)) = KeyConverter.ToKey(IndexedItemReader.GetItem(cmb_Name.ItemData1, ComboSelectedIndexReader.GetSelectedIndex(cmb_Name)))
                                filterParts(ManifestKeyHolder.GetInt(267480)) = ManifestDataHolder.GetString2(372121)
                                filterParts(ManifestKeyHolder.GetInt(267484)) = AppSettings.Current
                                Dim currentRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130)), ArrayJoiner.JoinValues(filterParts))
                                For Each currentRow As DataRow In currentRows
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(267492)), DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(267496)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(currentRow, ManifestDataHolder.GetString2(21383))))
                                Next
                            End If
                        Catch ex2 As Exception
                        End Try
                        ' RowSequence is a class field shared by every level of recursion. This
                        ' row's number is taken before its children are visited, so a parent
                        ' always gets its number before any of its descendants.
                        RowSequence += ManifestKeyHolder.GetInt(267504)
                        ' The slots of values are chosen by setting indices and passed to
                        ' RowAdder.AddRow together with the rows of dt_taxonomy. Each slot
                        ' therefore has to line up with the column the table expects at that
                        ' position.
                        Dim values As Object() = New Object(ManifestKeyHolder.GetInt(267508) - 1) {}
                        values(ManifestKeyHolder.GetInt(267512)) = RowSequence
                        values(ManifestKeyHolder.GetInt(267516)) = DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016)))
                        ' The parent's sequence number links this dt_taxonomy row to its parent's
                        ' row. It is 0 for rows directly under the first parentNode.
                        values(ManifestKeyHolder.GetInt(267520)) = parentSequence
                        values(ManifestKeyHolder.GetInt(267524)) = DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(128536)))
                        values(ManifestKeyHolder.GetInt(267528)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130))
                        ' The value of one of the parent node's cells is also stored, so each row
                        ' keeps a copy of that parent cell as well as the parent's sequence
                        ' number.
                        values(ManifestKeyHolder.GetInt(267532)) = CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(parentNode.Cells, ManifestKeyHolder.GetInt(267536)))
                        values(ManifestKeyHolder.GetInt(267540)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(28060))
                        Dim cellArgs As Object() = New Object(ManifestKeyHolder.GetInt(267548) - 1) {}
                        cellArgs(ManifestKeyHolder.GetInt(267552)) = ManifestKeyHolder.GetInt(267556)
                        values(ManifestKeyHolder.GetInt(267544)) = LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), cellArgs, Nothing)
                        values(ManifestKeyHolder.GetInt(267560)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(81708))
                        values(ManifestKeyHolder.GetInt(267564)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(81691))
                        values(ManifestKeyHolder.GetInt(267568)) = SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(81672)))
                        ' This slot stores the formatted value of one of the node's cells as it
                        ' stands after the cell and totals blocks above, including any partial
                        ' values left by a caught failure.
                        values(ManifestKeyHolder.GetInt(267572)) = NumberConverter.Format(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(267576)))))
                        values(ManifestKeyHolder.GetInt(267580)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(27604))
                        ' The row is added before the recursion, so in dt_taxonomy a parent comes
                        ' before its descendants. The row stays there even if the node is removed
                        ' later as empty.
                        Dim addedRow As DataRow = RowAdder.AddRow(RowCollectionProvider.GetRows(dt_taxonomy), values)
                        SetCellFont(node)
                        ' The recursion uses this row as the new section row and the node as the
                        ' new parent, with no prefix. RowSequence is passed so that each child
                        ' records this row's number. For example, if this row took 5, every direct
                        ' child stores 5 as its parent sequence, while the children themselves
                        ' move the shared counter on.
                        AddTaxonomyNodes(row, node, sourceTable, "", RowSequence)
                        ' HasChildren is checked after the recursion. If every child was removed
                        ' as empty, this node counts as childless too, so removal can run up a
                        ' chain of empty ancestors.
                        If node.HasChildren Then
                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), NodeStyleColorProvider.CreateDefault())
                            cellArgs = New Object(ManifestKeyHolder.GetInt(267584) - 1) {}
                            cellArgs(ManifestKeyHolder.GetInt(267588)) = ManifestKeyHolder.GetInt(267592)
                            ' The key from one cell is mapped to the node's full index path. This
                            ' happens only if the key is not already present, so when two nodes
                            ' share a key the first one visited wins.
                            If HashLookup.GetValue(LabelPathIndex, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), cellArgs, Nothing))) Is Nothing Then
                                cellArgs = New Object(ManifestKeyHolder.GetInt(267596) - 1) {}
                                cellArgs(ManifestKeyHolder.GetInt(267600)) = ManifestKeyHolder.GetInt(267604)
                                HashAdder.AddEntry(LabelPathIndex, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), cellArgs, Nothing)), tgv_Taxonomy.FullIndexPath(node))
                            End If
                            cellArgs = New Object(ManifestKeyHolder.GetInt(267608) - 1) {}
                            cellArgs(ManifestKeyHolder.GetInt(267612)) = ManifestKeyHolder.GetInt(267616)
                            ' CodePathIndex follows the same rule, where the first key wins. It
                            ' maps a key from one cell to this row's own footnote, which is empty
                            ' when the row had none.
                            If HashLookup.GetValue(CodePathIndex, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), cellArgs, Nothing))) Is Nothing Then
                                cellArgs = New Object(ManifestKeyHolder.GetInt(267620) - 1) {}
                                cellArgs(ManifestKeyHolder.GetInt(267624)) = ManifestKeyHolder.GetInt(267628)
                                ' CodePathIndex stores rowFootNote, this row's own note
                                ' (see the note above).
                                HashAdder.AddEntry(CodePathIndex, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), cellArgs, Nothing)), rowFootNote)
                            End If
                        ElseIf removeWhenEmpty Then
                            ' A node with no children is removed only under the removeWhenEmpty
                            ' rule. Its dt_taxonomy row, the RowSequence value it used and any
                            ' shared fields it changed all remain, and no index entries are added
                            ' for it.
                            Dim removed As Boolean = parentNode.Nodes.Remove(node)
                        Else
                            ' A leaf that is kept gets the same two index entries as a parent
                            ' node, but without the extra cell style given to nodes that have
                            ' children.
                            cellArgs = New Object(ManifestKeyHolder.GetInt(267632) - 1) {}
                            cellArgs(ManifestKeyHolder.GetInt(267636)) = ManifestKeyHolder.GetInt(267640)
                            If HashLookup.GetValue(LabelPathIndex, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), cellArgs, Nothing))) Is Nothing Then
                                cellArgs = New Object(ManifestKeyHolder.GetInt(267644) - 1) {}
                                cellArgs(ManifestKeyHolder.GetInt(267648)) = ManifestKeyHolder.GetInt(267652)
                                HashAdder.AddEntry(LabelPathIndex, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), cellArgs, Nothing)), tgv_Taxonomy.FullIndexPath(node))
                            End If
                            cellArgs = New Object(ManifestKeyHolder.GetInt(267656) - 1) {}
                            cellArgs(ManifestKeyHolder.GetInt(267660)) = ManifestKeyHolder.GetInt(267664)
                            If HashLookup.GetValue(CodePathIndex, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), cellArgs, Nothing))) Is Nothing Then
                                cellArgs = New Object(ManifestKeyHolder.GetInt(267668) - 1) {}
                                cellArgs(ManifestKeyHolder.GetInt(267672)) = ManifestKeyHolder.GetInt(267676)
                                HashAdder.AddEntry(CodePathIndex, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), cellArgs, Nothing)), rowFootNote)
                            End If
                        End If
                        ' SetCellFont runs again after the recursion and the possible removal.
                        ' This also happens for a node that was just taken out of parentNode.
                        SetCellFont(node)
                    Catch ex3 As Exception
                    End Try
                Catch ex4 As Exception
                End Try
            Next
        Catch ex5 As Exception
        End Try
    End Sub
End Class
