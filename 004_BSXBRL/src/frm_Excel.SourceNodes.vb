' Builds a tree-grid hierarchy from a DataTable by recursion. BuildTreeNodes selects the child
' rows of parentRow from source, drops rows that match several exclusion tests, and adds one node
' per remaining row under parentNode. It fills each node's cells from the row and from tables in
' AppSettings.ExportData, then sums totals into the node. It appends a matching row to dt_taxonomy
' numbered by the running _rowCounter and then recurses with the new node as parent. Once a node's
' subtree is built, the node is either removed or recorded in _fullPathTable and _expandedNodes.
' The form fields _keyPrefix, _selectedPath, _rowCounter, _fullPathTable and _expandedNodes carry
' state across every level of the recursion, so the order in which rows are visited affects what
' gets stored.
Imports Ionic.Zip
Imports DevExpress.Spreadsheet
Imports DevExpress.Spreadsheet.Functions
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Taskbar.Core
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpreadsheet

Imports System.Data.OleDb
Imports AdvancedDataGridView
Imports App

Partial Public Class Frm_Excel
    Inherits Form


    ''' <summary>
    ''' Adds the children of parentRow under parentNode and then recurses into each child, so a
    ''' single call from the top fills the whole subtree. filterPrefix only changes how the child
    ''' rows are selected at this level: every recursive call passes an empty prefix. parentId is
    ''' the dt_taxonomy counter value of the parent and is written into each child's taxonomy row.
    ''' </summary>
    Private Sub BuildTreeNodes(ByVal parentRow As DataRow, ByVal parentNode As TreeGridNode, ByVal source As DataTable, Optional ByVal filterPrefix As String = "", Optional ByVal parentId As Integer = 0)
        ' This outer handler only catches failures in selecting the child rows or in the loop
        ' machinery itself. Errors inside a single row are caught per row further down, so one bad
        ' row does not stop its siblings.
        Try

            Dim rows() As DataRow

            ' The test is whether filterPrefix is empty (CompareString returns 0). With an empty
            ' prefix the child filter is a fixed string joined to the parent row's
            ' GetString2(26016) value; otherwise FilterBuilder3 wraps the prefix into the leading
            ' part of the filter first.
            If App.StringComparer.CompareString(filterPrefix, "", ManifestKeyHolder.GetInt(221292) <> 0) = 0 Then
                ' The filter ends with the parent's GetString2(26016) value, so the selected rows
                ' are the ones whose link column matches that parent. The third string is passed
                ' to RowSelector.SelectRows alongside the filter and is the same in both branches.
                rows = RowSelector.SelectRows(source, StringConverter.ToText(StringJoiner2.Join(ManifestDataHolder.GetString2(26021), RowFieldReader.GetColumnValue(parentRow, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
            Else
                ' Same selection as the branch above, except that the leading filter text is built
                ' from filterPrefix between two fixed strings. The parent value is still appended
                ' last.
                rows = RowSelector.SelectRows(source, StringConverter.ToText(StringJoiner2.Join(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(219526), filterPrefix, ManifestDataHolder.GetString2(219551)), RowFieldReader.GetColumnValue(parentRow, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
            End If

            ' childRows refers to the same array as rows; no copy is made.
            Dim childRows() As DataRow = rows
            ' The start index and the step both come from ManifestKeyHolder, so the loop is not
            ' necessarily a plain walk over every element. The upper bound is the last index, and
            ' an empty selection skips the loop entirely.
            For index As Integer = ManifestKeyHolder.GetInt(221296) To childRows.Length - 1 Step ManifestKeyHolder.GetInt(222256)
                Dim row As DataRow = childRows(index)
                ' A failure anywhere in one row's handling lands in the catch at the end of the
                ' loop body, and the loop carries on with the next row.
                Try

                    ' First exclusion: the row is skipped when its GetString2(21130) column, which
                    ' later becomes the node text, contains a given normalized marker.
                    If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(218134))) Then
                        Continue For
                    End If
                    ' Second exclusion: a text marker in the same column, and'ed with a test on
                    ' the formatted AppSettings.DefaultDateFormat against a constant. The
                    ' If(...,1,0) = GetInt(...) pattern turns each Boolean into 1 or 0 and
                    ' compares it with a configured number, so whether "true" or "false" excludes
                    ' the row depends on that number.
                    If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(306243))) And (If(Not (NumberConverter.Format(AppSettings.DefaultDateFormat) >= ManifestKeyHolder.GetConstant(221304)), 1, 0) = ManifestKeyHolder.GetInt(221312)) Then
                        Continue For
                    End If
                    ' Third exclusion: depends on a comparison of AppSettings.FooterText with a
                    ' fixed string, and on whether _columnHeaders already holds this row's text
                    ' key. VB's And does not short-circuit, so ListContainsChecker.Contains runs
                    ' even when the FooterText comparison already fails.
                    If App.StringComparer.CompareString(TextNormalizer.Normalize(AppSettings.FooterText), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(107313)), ManifestKeyHolder.GetInt(221316) <> 0) = ManifestKeyHolder.GetInt(221320) And ListContainsChecker.Contains(_columnHeaders, KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130)))) Then
                        Continue For
                    End If


                    ' Only the low byte of the configured value decides the flag; for example 256
                    ' And &HFF = 0 gives False. A later test can change removeWhenEmpty, and after
                    ' the recursion it decides whether a childless node is deleted.
                    Dim removeWhenEmpty As Boolean = (ManifestKeyHolder.GetInt(221324) And &HFF) <> 0
                    ' Seven non-short-circuit tests on the same GetString2(79519) column, each
                    ' checking for one marker and comparing the 1/0 result with its own configured
                    ' number. The column is re-read and re-normalized for every test. Only when
                    ' all seven agree is removeWhenEmpty reset and the deeper test below tried.
                    If (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(221328)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(221332)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(158501)), 1, 0) = ManifestKeyHolder.GetInt(221336)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135311))), 1, 0) = ManifestKeyHolder.GetInt(221340)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135176))), 1, 0) = ManifestKeyHolder.GetInt(221344)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158534))), 1, 0) = ManifestKeyHolder.GetInt(221348)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158565))), 1, 0) = ManifestKeyHolder.GetInt(221352)) Then
                        ' The new flag value again comes from the low byte of a configured number.
                        removeWhenEmpty = (ManifestKeyHolder.GetInt(221356) And &HFF) <> 0
                        ' Four more conditions must all hold. The first counts rows in an
                        ' ExportData table that match a filter built from this row's
                        ' GetString2(26016) value. The second compares a formatted field with a
                        ' constant. The third masks a string comparison to unsigned 32 bits. The
                        ' fourth is another marker test. Because of the mask, a CompareString
                        ' result of -1 becomes 4294967295, so "less than" counts as greater than
                        ' any small positive threshold.
                        If (If(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(20559)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26326), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016))))))).Length < ManifestKeyHolder.GetInt(221360), 1, 0) = ManifestKeyHolder.GetInt(221364)) And (If(NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(128456))))) = ManifestKeyHolder.GetConstant(221368), 1, 0) = ManifestKeyHolder.GetInt(221376)) And ((CLng(App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(219576)))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(221380) <> 0)) And &HFFFFFFFFL) > (CLng(ManifestKeyHolder.GetInt(221384)) And &HFFFFFFFFL)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(213846))), 1, 0) = ManifestKeyHolder.GetInt(221388)) Then
                            ' HasMatchingRecord gets this row's GetString2(21113) text and its
                            ' GetString2(26016) value as an integer. A False result drops the row
                            ' before any node is created for it.
                            If Not HasMatchingRecord(StringConverter.ToText(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21113))), IntConverter.ToInteger(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016)))) Then
                                Continue For
                            End If
                        End If
                    End If

                    ' These locals are reused for every late-bound cell access in the body, so
                    ' each use reassigns cells and args before the call.
                    Dim node As TreeGridNode
                    Dim nodeText As String
                    Dim sourceKey As String
                    Dim ancestor As TreeGridNode
                    Dim cells As Object
                    Dim args() As Object

                    ' Rows that carry the GetString2(158472) marker inherit removeWhenEmpty from
                    ' the nearest ancestor node that does not carry it.
                    If StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(158472)) Then

                        ' The walk starts at parentNode, so the node currently being built is
                        ' never tested.
                        ancestor = parentNode
                        ' Each pass reads a fixed cell of the ancestor through
                        ' LateIndexReader.InvokeGet. The args array holds the cell index, and its
                        ' size and slot both come from ManifestKeyHolder. The loop climbs through
                        ' Parent until a cell without the marker is found.
                        Do
                            cells = NodeAccessor.GetCells(ancestor)
                            args = New Object(ManifestKeyHolder.GetInt(221392) - 1) {}
                            args(ManifestKeyHolder.GetInt(221396)) = ManifestKeyHolder.GetInt(221400)
                            ' The loop exits at the first ancestor whose cell lacks the marker.
                            ' That ancestor is the one the tests below examine.
                            If Not StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(cells, args, Nothing))))), ManifestDataHolder.GetString2(158472)) Then
                                Exit Do
                            End If
                            ancestor = ancestor.Parent
                        Loop

                        ' The five cell reads below test the same markers as the seven-part check
                        ' on the row, except the GetString2(158472) marker, which the walk above
                        ' has already ruled out for this ancestor.
                        cells = NodeAccessor.GetCells(ancestor)
                        args = New Object(ManifestKeyHolder.GetInt(221404) - 1) {}
                        args(ManifestKeyHolder.GetInt(221408)) = ManifestKeyHolder.GetInt(221412)
                        ' ancestorMatches collects the results with non-short-circuit And. A
                        ' single mismatch keeps it False, but every remaining cell read still
                        ' runs.
                        Dim ancestorMatches As Boolean = (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(cells, args, Nothing))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(221416))
                        cells = NodeAccessor.GetCells(ancestor)
                        args = New Object(ManifestKeyHolder.GetInt(221420) - 1) {}
                        args(ManifestKeyHolder.GetInt(221424)) = ManifestKeyHolder.GetInt(221428)
                        ancestorMatches = ancestorMatches And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(cells, args, Nothing))))), ManifestDataHolder.GetString2(158501)), 1, 0) = ManifestKeyHolder.GetInt(221432))
                        cells = NodeAccessor.GetCells(ancestor)
                        args = New Object(ManifestKeyHolder.GetInt(221436) - 1) {}
                        args(ManifestKeyHolder.GetInt(221440)) = ManifestKeyHolder.GetInt(221444)
                        ancestorMatches = ancestorMatches And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(cells, args, Nothing))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135311))), 1, 0) = ManifestKeyHolder.GetInt(221448))
                        cells = NodeAccessor.GetCells(ancestor)
                        args = New Object(ManifestKeyHolder.GetInt(221452) - 1) {}
                        args(ManifestKeyHolder.GetInt(221456)) = ManifestKeyHolder.GetInt(221460)
                        ancestorMatches = ancestorMatches And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(cells, args, Nothing))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135176))), 1, 0) = ManifestKeyHolder.GetInt(221464))
                        cells = NodeAccessor.GetCells(ancestor)
                        args = New Object(ManifestKeyHolder.GetInt(221468) - 1) {}
                        args(ManifestKeyHolder.GetInt(221472)) = ManifestKeyHolder.GetInt(221476)
                        ancestorMatches = ancestorMatches And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(cells, args, Nothing))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158534))), 1, 0) = ManifestKeyHolder.GetInt(221480))
                        cells = NodeAccessor.GetCells(ancestor)
                        args = New Object(ManifestKeyHolder.GetInt(221484) - 1) {}
                        args(ManifestKeyHolder.GetInt(221488)) = ManifestKeyHolder.GetInt(221492)
                        ' The last marker test is folded straight into the If instead of into
                        ' ancestorMatches.
                        If ancestorMatches And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(cells, args, Nothing))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158565))), 1, 0) = ManifestKeyHolder.GetInt(221496)) Then
                            ' removeWhenEmpty changes only when all six ancestor tests pass;
                            ' otherwise the value set earlier stays.
                            removeWhenEmpty = (ManifestKeyHolder.GetInt(221500) And &HFF) <> 0
                        End If
                    End If


                    ' _keyPrefix is a form field that changes only when this row's
                    ' GetString2(157765) value is non-empty. If one row sets it to P and a later
                    ' row's column is empty, the later node is recorded in _expandedNodes with P
                    ' as well.
                    If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(157765))))), "", ManifestKeyHolder.GetInt(221504) <> 0) <> 0 Then
                        _keyPrefix = StringConverter.ToText(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(157765)))
                    End If

                    ' The node is attached before its cells are filled. If a later step throws,
                    ' the partly filled node stays in parentNode.
                    parentNode.Nodes.Add("")
                    ' The new node is fetched by position, counting back from Nodes.Count by a
                    ' configured offset.
                    node = parentNode.Nodes(parentNode.Nodes.Count - ManifestKeyHolder.GetInt(221508))

                    ' The display text starts as the raw GetString2(21130) value; only the branch
                    ' below may shorten it.
                    nodeText = StringConverter.ToText(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130)))
                    ' A row whose GetString2(219576) value equals the fixed string updates
                    ' _selectedPath. The last such row visited anywhere in the recursion wins.
                    If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(219576)))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(221512) <> 0) = 0 Then
                        _selectedPath = StringConverter.ToText(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(27604)))
                        ' nodeText is trimmed to the part that starts after the first occurrence
                        ' of a marker, shifted by a configured offset.
                        nodeText = StringConverter2.AsString(StringSlicer.Substring(nodeText, IndexFinder.IndexOf(nodeText, ManifestDataHolder.GetString2(26361)) + ManifestKeyHolder.GetInt(221516)))
                    End If
                    ' This first write stores the text in one cell; the blocks below write the
                    ' same text into further cells.
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(221520)), nodeText)

                    ' Each node's Tag receives a new object from ListFactory.CreateStyle.
                    NodeTagSetter.SetTag(node, ListFactory.CreateStyle())

                    Dim sourceRow As DataRow
                    Dim callArgs() As Object
                    Dim copyBack() As Boolean

                    ' Late-bound call pattern used throughout: a member of the node's Cells
                    ' object, named by a string, is called with args. Slots flagged in copyBack
                    ' are treated as ByRef, and if the callee writes one back, the new value is
                    ' copied into the source row or variable afterwards.
                    cells = NodeAccessor.GetCells(node)
                    callArgs = New Object(ManifestKeyHolder.GetInt(221524) - 1) {}
                    sourceRow = row
                    ' The row's GetString2(26016) value goes in as the only argument of the member
                    ' named GetString2(218048).
                    callArgs(ManifestKeyHolder.GetInt(221528)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(26016))
                    copyBack = New Boolean(ManifestKeyHolder.GetInt(221532) - 1) {}
                    copyBack(ManifestKeyHolder.GetInt(221536)) = ManifestKeyHolder.GetInt(221540) <> 0
                    MemberInvoker.CallMember(cells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(221544) <> 0)
                    ' When the ByRef slot comes back, the possibly changed value is stored into
                    ' the row's GetString2(26016) column. That column is later used for the
                    ' taxonomy row and in filters.
                    If copyBack(ManifestKeyHolder.GetInt(221548)) Then
                        RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(26016), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(221552)))))
                    End If

                    ' sourceKey is the row's GetString2(21113) text. It selects the detail row
                    ' below and is passed ByRef, so the cell member can replace it.
                    sourceKey = StringConverter.ToText(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21113)))
                    ' Failures from here to the recursion skip the taxonomy row, the recursion and
                    ' the hash bookkeeping for this node. The node itself stays attached.
                    Try
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(221556)), nodeText)
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(221560)), TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(27604))))))

                        ' Failures in filling the cells are logged here, and processing continues
                        ' with the totals, the taxonomy row and the recursion.
                        Try
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(221568)), nodeText)
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(221572)), TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(27604))))))
                            ' The detail table in ExportData is filtered on sourceKey. When enough
                            ' rows exist, the cells are filled from the first selected detail row;
                            ' otherwise configured defaults are used.
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(sourceKey), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(221576) Then
                                ' The same Select runs a second time, and the element at a
                                ' configured index is taken as detailRow.
                                Dim detailRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(sourceKey), ManifestDataHolder.GetString2(12688)))(ManifestKeyHolder.GetInt(221580))

                                ' Three-way choice on the row's GetString2(218176) value. Two
                                ' known values map to fixed strings passed to member
                                ' GetString2(32923). Any other value is passed ByRef and may be
                                ' written back into the row.
                                If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(221584) <> 0) = 0 Then
                                    cells = NodeAccessor.GetCells(node)
                                    args = New Object(ManifestKeyHolder.GetInt(221588) - 1) {}
                                    args(ManifestKeyHolder.GetInt(221592)) = ManifestDataHolder.GetString2(218210)
                                    MemberInvoker.CallMember(cells, Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(221596) <> 0)
                                ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(221600) <> 0) = 0 Then
                                    cells = NodeAccessor.GetCells(node)
                                    args = New Object(ManifestKeyHolder.GetInt(221604) - 1) {}
                                    args(ManifestKeyHolder.GetInt(221608)) = ManifestDataHolder.GetString2(218228)
                                    MemberInvoker.CallMember(cells, Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(221612) <> 0)
                                Else
                                    ' In this fallback the row's own GetString2(218176) value is
                                    ' the argument, and it is the only case of the three where the
                                    ' row column can be changed by the call.
                                    cells = NodeAccessor.GetCells(node)
                                    callArgs = New Object(ManifestKeyHolder.GetInt(221616) - 1) {}
                                    sourceRow = row
                                    callArgs(ManifestKeyHolder.GetInt(221620)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(218176))
                                    copyBack = New Boolean(ManifestKeyHolder.GetInt(221624) - 1) {}
                                    copyBack(ManifestKeyHolder.GetInt(221628)) = ManifestKeyHolder.GetInt(221632) <> 0
                                    MemberInvoker.CallMember(cells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(221636) <> 0)
                                    If copyBack(ManifestKeyHolder.GetInt(221640)) Then
                                        RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(221644)))))
                                    End If
                                End If

                                ' Two formatted detail-row fields are passed by value to member
                                ' GetString2(218048), one after the other, so their order of calls
                                ' is kept.
                                cells = NodeAccessor.GetCells(node)
                                args = New Object(ManifestKeyHolder.GetInt(221648) - 1) {}
                                args(ManifestKeyHolder.GetInt(221652)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(detailRow, ManifestDataHolder.GetString2(19812)))))
                                MemberInvoker.CallMember(cells, Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(221656) <> 0)

                                cells = NodeAccessor.GetCells(node)
                                args = New Object(ManifestKeyHolder.GetInt(221660) - 1) {}
                                args(ManifestKeyHolder.GetInt(221664)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(detailRow, ManifestDataHolder.GetString2(21098)))))
                                MemberInvoker.CallMember(cells, Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(221668) <> 0)

                                ' sourceKey goes in ByRef. If it comes back, it is converted to
                                ' String and replaces the local key; the row's GetString2(21113)
                                ' column itself is not updated.
                                cells = NodeAccessor.GetCells(node)
                                callArgs = New Object(ManifestKeyHolder.GetInt(221672) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(221676)) = sourceKey
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(221680) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(221684)) = ManifestKeyHolder.GetInt(221688) <> 0
                                MemberInvoker.CallMember(cells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(221692) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(221696)) Then
                                    ' ValueTypeChanger converts the returned object to the String
                                    ' type before the cast, so a non-string value that converts
                                    ' cleanly does not throw at DirectCast.
                                    sourceKey = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(221700))), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                                End If

                                ' With a detail row, the row's GetString2(128439) and
                                ' GetString2(219702) values are passed by value. In the branch
                                ' without a detail row the same columns go in ByRef and may be
                                ' written back.
                                cells = NodeAccessor.GetCells(node)
                                args = New Object(ManifestKeyHolder.GetInt(221704) - 1) {}
                                args(ManifestKeyHolder.GetInt(221708)) = SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(128439))))
                                MemberInvoker.CallMember(cells, Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(221712) <> 0)

                                cells = NodeAccessor.GetCells(node)
                                args = New Object(ManifestKeyHolder.GetInt(221716) - 1) {}
                                args(ManifestKeyHolder.GetInt(221720)) = SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(219702))))
                                MemberInvoker.CallMember(cells, Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(221724) <> 0)

                                cells = NodeAccessor.GetCells(node)
                                args = New Object(ManifestKeyHolder.GetInt(221728) - 1) {}
                                args(ManifestKeyHolder.GetInt(221732)) = SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176))))
                                ' The row's GetString2(218176) value is passed a second time, here
                                ' by value to member GetString2(218048).
                                MemberInvoker.CallMember(cells, Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(221736) <> 0)

                                cells = NodeAccessor.GetCells(node)
                                args = New Object(ManifestKeyHolder.GetInt(221740) - 1) {}
                                args(ManifestKeyHolder.GetInt(221744)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(detailRow, ManifestDataHolder.GetString2(148082)))))
                                MemberInvoker.CallMember(cells, Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(221748) <> 0)

                                ' If the detail row has a non-empty GetString2(27604) value, it
                                ' becomes the cell text directly. Otherwise the text is derived
                                ' from another cell with five substrings removed.
                                If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(detailRow, ManifestDataHolder.GetString2(27604))))), "", ManifestKeyHolder.GetInt(221752) <> 0) <> 0 Then
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(221756)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(detailRow, ManifestDataHolder.GetString2(27604))))))
                                Else
                                    ' Each Replace deletes every occurrence of one fixed string,
                                    ' applied in sequence. A substring that only appears once an
                                    ' earlier removal has run is still deleted by a later step.
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(221760)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(221764)))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                                End If

                            Else
                                ' No detail row was found: the same three-way choice on
                                ' GetString2(218176) runs as in the branch above.
                                If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(221768) <> 0) = 0 Then
                                    cells = NodeAccessor.GetCells(node)
                                    args = New Object(ManifestKeyHolder.GetInt(221772) - 1) {}
                                    args(ManifestKeyHolder.GetInt(221776)) = ManifestDataHolder.GetString2(218210)
                                    MemberInvoker.CallMember(cells, Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(221780) <> 0)
                                ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(221784) <> 0) = 0 Then
                                    cells = NodeAccessor.GetCells(node)
                                    args = New Object(ManifestKeyHolder.GetInt(221788) - 1) {}
                                    args(ManifestKeyHolder.GetInt(221792)) = ManifestDataHolder.GetString2(218228)
                                    MemberInvoker.CallMember(cells, Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(221796) <> 0)
                                Else
                                    ' As above, only the fallback passes the row value ByRef and
                                    ' may write it back into the row.
                                    cells = NodeAccessor.GetCells(node)
                                    callArgs = New Object(ManifestKeyHolder.GetInt(221800) - 1) {}
                                    sourceRow = row
                                    callArgs(ManifestKeyHolder.GetInt(221804)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(218176))
                                    copyBack = New Boolean(ManifestKeyHolder.GetInt(221808) - 1) {}
                                    copyBack(ManifestKeyHolder.GetInt(221812)) = ManifestKeyHolder.GetInt(221816) <> 0
                                    MemberInvoker.CallMember(cells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(221820) <> 0)
                                    If copyBack(ManifestKeyHolder.GetInt(221824)) Then
                                        RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(221828)))))
                                    End If
                                End If

                                ' Where the detail branch passed formatted detail fields, these
                                ' two calls pass configured numbers.
                                cells = NodeAccessor.GetCells(node)
                                args = New Object(ManifestKeyHolder.GetInt(221832) - 1) {}
                                args(ManifestKeyHolder.GetInt(221836)) = ManifestKeyHolder.GetInt(221840)
                                MemberInvoker.CallMember(cells, Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(221844) <> 0)

                                cells = NodeAccessor.GetCells(node)
                                args = New Object(ManifestKeyHolder.GetInt(221848) - 1) {}
                                args(ManifestKeyHolder.GetInt(221852)) = ManifestKeyHolder.GetInt(221856)
                                MemberInvoker.CallMember(cells, Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(221860) <> 0)

                                ' sourceKey goes in ByRef here exactly as in the detail branch.
                                cells = NodeAccessor.GetCells(node)
                                callArgs = New Object(ManifestKeyHolder.GetInt(221864) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(221868)) = sourceKey
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(221872) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(221876)) = ManifestKeyHolder.GetInt(221880) <> 0
                                MemberInvoker.CallMember(cells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(221884) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(221888)) Then
                                    sourceKey = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(221892))), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                                End If

                                ' In this branch the GetString2(128439), GetString2(219702) and
                                ' GetString2(218176) columns are all passed ByRef, so the cell
                                ' member may change each of them in the source row.
                                cells = NodeAccessor.GetCells(node)
                                callArgs = New Object(ManifestKeyHolder.GetInt(221896) - 1) {}
                                sourceRow = row
                                callArgs(ManifestKeyHolder.GetInt(221900)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(128439))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(221904) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(221908)) = ManifestKeyHolder.GetInt(221912) <> 0
                                MemberInvoker.CallMember(cells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(221916) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(221920)) Then
                                    RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(128439), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(221924)))))
                                End If

                                cells = NodeAccessor.GetCells(node)
                                callArgs = New Object(ManifestKeyHolder.GetInt(221928) - 1) {}
                                sourceRow = row
                                callArgs(ManifestKeyHolder.GetInt(221932)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(219702))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(221936) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(221940)) = ManifestKeyHolder.GetInt(221944) <> 0
                                MemberInvoker.CallMember(cells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(221948) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(221952)) Then
                                    RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(219702), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(221956)))))
                                End If

                                cells = NodeAccessor.GetCells(node)
                                callArgs = New Object(ManifestKeyHolder.GetInt(221960) - 1) {}
                                sourceRow = row
                                callArgs(ManifestKeyHolder.GetInt(221964)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(221968) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(221972)) = ManifestKeyHolder.GetInt(221976) <> 0
                                MemberInvoker.CallMember(cells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(221980) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(221984)) Then
                                    RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(221988)))))
                                End If

                                cells = NodeAccessor.GetCells(node)
                                args = New Object(ManifestKeyHolder.GetInt(221992) - 1) {}
                                args(ManifestKeyHolder.GetInt(221996)) = ManifestKeyHolder.GetInt(222000)
                                MemberInvoker.CallMember(cells, Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(222004) <> 0)

                                ' Without a detail row the cleaned-up text from another cell is
                                ' written unconditionally, with the same five removals as in the
                                ' detail branch.
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(222008)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(222012)))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))

                            End If

                            ' LoadNodeValue runs only when every cell write above succeeded,
                            ' because a throw jumps past it to the catch.
                            LoadNodeValue(node)

                        Catch ex As Exception
                            ' The error is logged and ErrorHandler.Recover is called; the node
                            ' keeps whatever cells were written before the failure.
                            ErrorLogger.LogException(ex)
                            ErrorHandler.Recover()
                        End Try
                        ' The totals are computed in their own handler, so a failed cell fill
                        ' above does not prevent them.
                        Try
                            ' Two cells are blanked before the sums below read back and add to
                            ' cell values.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(222016)), "")
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(222020)), "")

                            ' The same ExportData table and filter template are fetched again for
                            ' the second sum at 325.
                            Dim totalsTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130))
                            Dim totalsFilter As String = ManifestDataHolder.GetString2(12716)
                            cells = NodeAccessor.GetCells(node)
                            args = New Object(ManifestKeyHolder.GetInt(222024) - 1) {}
                            args(ManifestKeyHolder.GetInt(222028)) = ManifestKeyHolder.GetInt(222032)
                            ' The filter is built from the template, a cell value of this node
                            ' read through LateIndexReader, a fixed string and
                            ' AppSettings.DefaultDateFormat.
                            Dim firstTotals() As DataRow = RowSelector2.Select(totalsTable, FilterBuilder2.BuildFilter(totalsFilter, SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(cells, args, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultDateFormat))
                            For totalIndex As Integer = ManifestKeyHolder.GetInt(222036) To firstTotals.Length - 1 Step ManifestKeyHolder.GetInt(222048)
                                Dim totalRow As DataRow = firstTotals(totalIndex)
                                ' Running sum: each matching row's GetString2(21383) value is
                                ' added to the cell's current value, read back on every pass. If
                                ' the cell starts at 0 and the rows hold 2, 3 and 5, it ends at
                                ' 10.
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(222040)), DoubleConverter.ToDouble(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(222044))))) + DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(totalRow, ManifestDataHolder.GetString2(21383)))))
                            Next totalIndex


                            totalsTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130))
                            totalsFilter = ManifestDataHolder.GetString2(12716)
                            cells = NodeAccessor.GetCells(node)
                            args = New Object(ManifestKeyHolder.GetInt(222052) - 1) {}
                            args(ManifestKeyHolder.GetInt(222056)) = ManifestKeyHolder.GetInt(222060)
                            ' Second sum, with the same template but a different fixed string and
                            ' AppSettings.DefaultNumberFormat in the filter.
                            Dim secondTotals() As DataRow = RowSelector2.Select(totalsTable, FilterBuilder2.BuildFilter(totalsFilter, SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(cells, args, Nothing))), ManifestDataHolder.GetString2(372121), AppSettings.DefaultNumberFormat))
                            For totalIndex As Integer = ManifestKeyHolder.GetInt(222064) To secondTotals.Length - 1 Step ManifestKeyHolder.GetInt(222076)
                                Dim totalRow As DataRow = secondTotals(totalIndex)
                                ' Accumulated the same way as the first sum, into the cell given
                                ' by this slot's configured index.
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(222068)), DoubleConverter.ToDouble(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(222072))))) + DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(totalRow, ManifestDataHolder.GetString2(21383)))))
                            Next totalIndex


                        Catch ex As Exception
                            ' A failed total leaves the affected cell with its partial sum or its
                            ' blank value, and the node continues into the taxonomy row.
                            ErrorLogger.LogException(ex)
                            ErrorHandler.Recover()
                        End Try

                        ' _rowCounter is shared by the whole recursion, so taxonomy numbers follow
                        ' visiting order, depth first. If the step is 1 and the counter was 4,
                        ' this node gets 5 and its children receive parentId 5.
                        _rowCounter = _rowCounter + ManifestKeyHolder.GetInt(222080)
                        Dim taxonomyRows As DataRowCollection = RowCollectionProvider.GetRows(dt_taxonomy)
                        ' The row array is positional: each slot index comes from
                        ' ManifestKeyHolder and is paired with one value below.
                        Dim rowValues() As Object = New Object(ManifestKeyHolder.GetInt(222084) - 1) {}
                        rowValues(ManifestKeyHolder.GetInt(222088)) = _rowCounter
                        ' The GetString2(26016) value is stored as a Double after any write-back
                        ' from the earlier ByRef call.
                        rowValues(ManifestKeyHolder.GetInt(222092)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016))))
                        ' parentId links this taxonomy row to the parent's row; the top-level
                        ' call's value comes from the caller, 0 by default.
                        rowValues(ManifestKeyHolder.GetInt(222096)) = parentId
                        rowValues(ManifestKeyHolder.GetInt(222100)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(128536))))
                        rowValues(ManifestKeyHolder.GetInt(222104)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130))
                        ' Stores a value from the parent node's cell, not from this node.
                        rowValues(ManifestKeyHolder.GetInt(222108)) = CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(parentNode.Cells, ManifestKeyHolder.GetInt(222112)))
                        rowValues(ManifestKeyHolder.GetInt(222116)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(28060))
                        ' This slot's index is held in a local first and then filled with a
                        ' late-bound read of this node's cell.
                        Dim valueIndex As Integer = ManifestKeyHolder.GetInt(222120)
                        cells = NodeAccessor.GetCells(node)
                        args = New Object(ManifestKeyHolder.GetInt(222124) - 1) {}
                        args(ManifestKeyHolder.GetInt(222128)) = ManifestKeyHolder.GetInt(222132)
                        rowValues(valueIndex) = App.LateIndexReader.InvokeGet(cells, args, Nothing)
                        rowValues(ManifestKeyHolder.GetInt(222136)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(81708))
                        rowValues(ManifestKeyHolder.GetInt(222140)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(81691))
                        rowValues(ManifestKeyHolder.GetInt(222144)) = SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(81672))))
                        ' The formatted value of a node cell, possibly one of the summed totals,
                        ' depending on the configured index.
                        rowValues(ManifestKeyHolder.GetInt(222148)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(222152))))))
                        rowValues(ManifestKeyHolder.GetInt(222156)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(27604))
                        ' The taxonomy row is added before the children are built, so a parent's
                        ' row always precedes its descendants' rows in dt_taxonomy.
                        RowAdder.AddRow(taxonomyRows, rowValues)

                        ' The empty prefix means filterPrefix only shapes the top level. Passing
                        ' _rowCounter makes this node's counter value the parentId of its
                        ' children.
                        BuildTreeNodes(row, node, source, "", _rowCounter)
                        ' The outcome depends on whether the recursion added any child that
                        ' survived. Children removed as empty do not count.
                        If node.HasChildren Then

                            ' Only nodes with surviving children get this extra style step before
                            ' their hash entries are recorded.
                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), NodeStyleColorProvider.CreateDefault())

                            cells = NodeAccessor.GetCells(node)
                            args = New Object(ManifestKeyHolder.GetInt(222160) - 1) {}
                            args(ManifestKeyHolder.GetInt(222164)) = ManifestKeyHolder.GetInt(222168)
                            ' _fullPathTable keeps the first full index path seen for each cell
                            ' key; a later node with the same key does not overwrite it.
                            If HashLookup.GetValue(_fullPathTable, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(cells, args, Nothing))) Is Nothing Then
                                cells = NodeAccessor.GetCells(node)
                                args = New Object(ManifestKeyHolder.GetInt(222172) - 1) {}
                                args(ManifestKeyHolder.GetInt(222176)) = ManifestKeyHolder.GetInt(222180)
                                ' FullIndexPath is read after the recursion. A removed sibling
                                ' earlier in this loop has already shifted the positions of the
                                ' nodes after it.
                                HashAdder.AddEntry(_fullPathTable, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(cells, args, Nothing)), tgv_Taxonomy.FullIndexPath(node))
                            End If
                            cells = NodeAccessor.GetCells(node)
                            args = New Object(ManifestKeyHolder.GetInt(222184) - 1) {}
                            args(ManifestKeyHolder.GetInt(222188)) = ManifestKeyHolder.GetInt(222192)
                            ' _expandedNodes also keeps the first entry for each key only.
                            If HashLookup.GetValue(_expandedNodes, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(cells, args, Nothing))) Is Nothing Then
                                cells = NodeAccessor.GetCells(node)
                                args = New Object(ManifestKeyHolder.GetInt(222196) - 1) {}
                                args(ManifestKeyHolder.GetInt(222200)) = ManifestKeyHolder.GetInt(222204)
                                ' _keyPrefix is read after the recursion, so it may hold a value
                                ' set by a descendant row rather than by this node's own row.
                                HashAdder.AddEntry(_expandedNodes, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(cells, args, Nothing)), _keyPrefix)
                            End If
                        ElseIf removeWhenEmpty Then

                            ' The node is removed, but its dt_taxonomy row and its _rowCounter
                            ' number stay in place.
                            parentNode.Nodes.Remove(node)
                        Else
                            ' A leaf that is kept is recorded the same way as a parent, without
                            ' the style step.
                            cells = NodeAccessor.GetCells(node)
                            args = New Object(ManifestKeyHolder.GetInt(222208) - 1) {}
                            args(ManifestKeyHolder.GetInt(222212)) = ManifestKeyHolder.GetInt(222216)
                            If HashLookup.GetValue(_fullPathTable, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(cells, args, Nothing))) Is Nothing Then
                                cells = NodeAccessor.GetCells(node)
                                args = New Object(ManifestKeyHolder.GetInt(222220) - 1) {}
                                args(ManifestKeyHolder.GetInt(222224)) = ManifestKeyHolder.GetInt(222228)
                                HashAdder.AddEntry(_fullPathTable, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(cells, args, Nothing)), tgv_Taxonomy.FullIndexPath(node))
                            End If
                            cells = NodeAccessor.GetCells(node)
                            args = New Object(ManifestKeyHolder.GetInt(222232) - 1) {}
                            args(ManifestKeyHolder.GetInt(222236)) = ManifestKeyHolder.GetInt(222240)
                            If HashLookup.GetValue(_expandedNodes, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(cells, args, Nothing))) Is Nothing Then
                                cells = NodeAccessor.GetCells(node)
                                args = New Object(ManifestKeyHolder.GetInt(222244) - 1) {}
                                args(ManifestKeyHolder.GetInt(222248)) = ManifestKeyHolder.GetInt(222252)
                                HashAdder.AddEntry(_expandedNodes, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(cells, args, Nothing)), _keyPrefix)
                            End If
                        End If

                    Catch ex As Exception
                        ' This catch covers the whole node from the first cell write to the
                        ' bookkeeping, so a throw here skips the recursion for this row.
                        ErrorLogger.LogException(ex)
                        ErrorHandler.Recover()
                    End Try


                Catch ex As Exception
                    ' Catches failures in the exclusion tests and in creating the node, then moves
                    ' on to the next row.
                    ErrorLogger.LogException(ex)
                    ErrorHandler.Recover()
                End Try


            Next index
        Catch ex As Exception
            ' Reached only when selecting the child rows or iterating them fails. Nothing further
            ' is added under parentNode at this level.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try


    End Sub

End Class
