' Applies layout, colours and read-only flags to a ReoGrid worksheet after it has been filled. A
' single method first chooses a working range from the view mode. It then formats either the
' header row, column by column, or every data cell in the range. Choices come from each cell's
' ElementNode tag and from row lookups in tables of AppSettings.ImportData. The method rebuilds
' _cellMap, sets _activeCell and _selectedRange for use elsewhere in the form, and raises _isDirty
' at the start and lowers it at the end. Later colour passes overwrite earlier ones, so the order
' of the passes decides each cell's final colour.
Imports unvell.ReoGrid
Imports unvell.ReoGrid.Graphics
Imports unvell.ReoGrid.DataFormat
Imports WeifenLuo.WinFormsUI.Docking
Imports App

Partial Public Class ReoGridForm
    Inherits DockContent

    ''' <summary>
    ''' Works in three modes. When _viewMode equals the first key, only the header row is processed.
    ''' When it matches the second key, data cells are processed row node first, and bad cells are
    ''' skipped. For any other value, data cells are processed column node first, with no per-cell
    ''' guard. After the data-cell paths, selector passes run in a fixed order: locked,
    ''' pass-through, the _parentKey-specific pass, name match, and mapping rows. Row heights come
    ''' next. The final data format, wrap and borders run in every mode.
    ''' </summary>
    Private Sub ApplyCellFormatting()
        ' Starts as Nothing. Each mapping row later wraps the previous context in a new
        ' RowContext2. The MatchesKeyedCell and MatchesRowCell lambdas therefore read the row of
        ' their own iteration.
        Dim rowContext As RowContext2 = Nothing
        Try
            ' Set before any styling. If an exception jumps to the outer Catch, the assignment at
            ' the end of the Try is skipped and the flag keeps this value.
            _isDirty = ManifestKeyHolder.GetInt(407588) <> 0
            ' A new map on every call, so entries from an earlier run never survive. The header
            ' path keys it by normalised element name. The data-cell paths key it by an item taken
            ' from each cell's tag list.
            _cellMap = HashtableFactory.Create()
            ' The header-only mode. It colours one span and then walks columns instead of
            ' individual data cells.
            If _viewMode = ManifestKeyHolder.GetInt(407592) Then
                ' The row index is derived from _columnCount and the column index from
                ' _currentColumn, each reduced by a key offset.
                _activeCell = IndexedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), _columnCount - ManifestKeyHolder.GetInt(407596), _currentColumn - ManifestKeyHolder.GetInt(407600))
                ' The span runs from the cell at a fixed address to the cell at the same two
                ' derived indices used for _activeCell.
                _selectedRange = SpanRangeResolver.GetRange(SheetRangesReader.GetRanges(GridAccessor.GetWorksheet(ReoGridControl1)),
                    CellAddressor.GetPosition(AddressedCellReader.GetCellByAddress(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), ManifestDataHolder.GetString2(57809))),
                    CellAddressor.GetPosition(IndexedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), _columnCount - ManifestKeyHolder.GetInt(407604), _currentColumn - ManifestKeyHolder.GetInt(407608))))
                ' Fills the whole span with one colour built from four key integers. Per-column
                ' colours set in the loop below are painted over it.
                BackColorSetter.SetBackColor(RangeStyleGetter.GetStyle(_selectedRange), New SolidColor(ManifestKeyHolder.GetInt(407612), ManifestKeyHolder.GetInt(407616), ManifestKeyHolder.GetInt(407620), ManifestKeyHolder.GetInt(407624)))

                ' Walks column indices from a key start up to _currentColumn minus an offset. The
                ' step also comes from a key.
                For column As Integer = ManifestKeyHolder.GetInt(407632) To _currentColumn - ManifestKeyHolder.GetInt(407628) Step ManifestKeyHolder.GetInt(407788)
                    ' The letter name of a shifted column. Every column-wide address below is
                    ' built as name, a fixed joiner, name, then _columnCount. For example, name
                    ' "D" and _columnCount 25 give "D", joiner, "D", "25", which is one column
                    ' down to row number 25.
                    Dim columnName As String = ToColumnName(column + ManifestKeyHolder.GetInt(407636))
                    ' The header cell sits on a fixed row. Its Tag must hold an ElementNode,
                    ' because the next statements cast it and call its members late-bound.
                    Dim headerCell As Cell = IndexedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), ManifestKeyHolder.GetInt(407640), column)
                    CellReadOnlySetter.SetReadOnly(headerCell, ManifestKeyHolder.GetInt(407644) <> 0)
                    ' If the tag is not an ElementNode, or is Nothing, the cast or the ElementName
                    ' access throws. The outer Catch then reports it, and the remaining columns
                    ' are left unformatted.
                    HashAdder.AddEntry(_cellMap, TextNormalizer.Normalize(CType(CellDataAccessor.GetTag(headerCell), ElementNode).ElementName), ItemKeyResolver.GetKey(headerCell))

                    ' OrValues is an ordinary function, so all five late-bound member calls run
                    ' before the Or is taken. A column qualifies when the tag member equals any of
                    ' the five fixed strings. The data-cell paths test the same five strings
                    ' against a node's DataType.
                    If BoolConverter2.ToBoolean(BoolConverter.OrValues(BoolConverter.OrValues(BoolConverter.OrValues(BoolConverter.OrValues(
                            ValueEqualityChecker.EqualsValue(MemberInvoker2.InvokeSheetMember(CellDataAccessor.GetTag(headerCell), Nothing, ManifestDataHolder.GetString2(79519), New Object(ManifestKeyHolder.GetInt(407648) - 1) {}, Nothing, Nothing, Nothing), ManifestDataHolder.GetString2(134871), ManifestKeyHolder.GetInt(407652) <> 0),
                            ValueEqualityChecker.EqualsValue(MemberInvoker2.InvokeSheetMember(CellDataAccessor.GetTag(headerCell), Nothing, ManifestDataHolder.GetString2(79519), New Object(ManifestKeyHolder.GetInt(407656) - 1) {}, Nothing, Nothing, Nothing), ManifestDataHolder.GetString2(135410), ManifestKeyHolder.GetInt(407660) <> 0)),
                            ValueEqualityChecker.EqualsValue(MemberInvoker2.InvokeSheetMember(CellDataAccessor.GetTag(headerCell), Nothing, ManifestDataHolder.GetString2(79519), New Object(ManifestKeyHolder.GetInt(407664) - 1) {}, Nothing, Nothing, Nothing), ManifestDataHolder.GetString2(135176), ManifestKeyHolder.GetInt(407668) <> 0)),
                            ValueEqualityChecker.EqualsValue(MemberInvoker2.InvokeSheetMember(CellDataAccessor.GetTag(headerCell), Nothing, ManifestDataHolder.GetString2(79519), New Object(ManifestKeyHolder.GetInt(407672) - 1) {}, Nothing, Nothing, Nothing), ManifestDataHolder.GetString2(133761), ManifestKeyHolder.GetInt(407676) <> 0)),
                            ValueEqualityChecker.EqualsValue(MemberInvoker2.InvokeSheetMember(CellDataAccessor.GetTag(headerCell), Nothing, ManifestDataHolder.GetString2(79519), New Object(ManifestKeyHolder.GetInt(407680) - 1) {}, Nothing, Nothing, Nothing), ManifestDataHolder.GetString2(135336), ManifestKeyHolder.GetInt(407684) <> 0))) Then

                        ' Qualifying columns get one alignment on the header cell and another on
                        ' the column's range down to row _columnCount.
                        HorizontalAlignSetter.SetHorizontalAlign(CellStyleReader.GetCellStyle(headerCell), CType(ManifestKeyHolder.GetInt(407688), ReoGridHorAlign))
                        RangeAlignSetter.SetHorizontalAlign(RangeStyleGetter.GetStyle(AddressRangeResolver.GetRangeByAddress(SheetRangesReader.GetRanges(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder2.Concat4(columnName, ManifestDataHolder.GetString2(44509), columnName, IndexBoxer.Box(_columnCount)))), CType(ManifestKeyHolder.GetInt(407692), ReoGridHorAlign))
                        RangeVerticalAligner.SetVerticalAlign(RangeStyleGetter.GetStyle(AddressRangeResolver.GetRangeByAddress(SheetRangesReader.GetRanges(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder2.Concat4(columnName, ManifestDataHolder.GetString2(44509), columnName, IndexBoxer.Box(_columnCount)))), CType(ManifestKeyHolder.GetInt(407696), ReoGridVerAlign))

                        ' Stays empty unless one of the colouring steps below assigns a shifted
                        ' column name.
                        Dim targetColumn As String = ""
                        ' The same ImportData table is queried with a filter that depends on the
                        ' tag and on OperatorId. The data-cell paths repeat this query with a
                        ' node's LabelName instead.
                        Dim rateTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(82950))
                        ' The array length and each slot index come from keys. Fixed strings
                        ' alternate with a tag value and OperatorId, and ArrayJoiner.JoinValues
                        ' joins them into one filter text for RowSelector2.Select.
                        Dim filterParts As String() = New String(ManifestKeyHolder.GetInt(407700) - 1) {}
                        filterParts(ManifestKeyHolder.GetInt(407704)) = ManifestDataHolder.GetString2(360050)
                        filterParts(ManifestKeyHolder.GetInt(407708)) = SessionState.ToStr(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(CellDataAccessor.GetTag(headerCell), Nothing, ManifestDataHolder.GetString2(27604), New Object(ManifestKeyHolder.GetInt(407712) - 1) {}, Nothing, Nothing, Nothing)))
                        filterParts(ManifestKeyHolder.GetInt(407716)) = ManifestDataHolder.GetString2(27805)
                        filterParts(ManifestKeyHolder.GetInt(407720)) = SessionState.ToStr(OperatorId)
                        filterParts(ManifestKeyHolder.GetInt(407724)) = ManifestDataHolder.GetString2(12688)

                        ' And does not short-circuit, so IsDetailCode runs even when no rows
                        ' match. The If turns its result into 1 or 0 to compare with a key. For
                        ' example, a False result gives 0, and the test passes only if that key is
                        ' 0 and the row count exceeds the threshold.
                        If RowSelector2.Select(rateTable, ArrayJoiner.JoinValues(filterParts)).Length > ManifestKeyHolder.GetInt(407728) And If(IsDetailCode(StringConverter.ToText(MemberInvoker2.InvokeSheetMember(CellDataAccessor.GetTag(headerCell), Nothing, ManifestDataHolder.GetString2(135666), New Object(ManifestKeyHolder.GetInt(407732) - 1) {}, Nothing, Nothing, Nothing))), 1, 0) = ManifestKeyHolder.GetInt(407736) Then
                            ' The same column offset key is used here and in the path-table match
                            ' below. Both auto-colour routes therefore paint the same shifted
                            ' column.
                            targetColumn = ToColumnName(column + ManifestKeyHolder.GetInt(407740))
                            BackColorSetter.SetBackColor(RangeStyleGetter.GetStyle(AddressRangeResolver.GetRangeByAddress(SheetRangesReader.GetRanges(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder2.Concat4(targetColumn, ManifestDataHolder.GetString2(44509), targetColumn, IndexBoxer.Box(_columnCount)))), _autoColour)
                        Else
                            ' Runs only when _parentKey matches either of two fixed strings, using
                            ' the key result for equality.
                            If App.StringComparer.CompareString(_parentKey, ManifestDataHolder.GetString2(493595), ManifestKeyHolder.GetInt(407744) <> 0) = ManifestKeyHolder.GetInt(407748) Or App.StringComparer.CompareString(_parentKey, ManifestDataHolder.GetString2(493670), ManifestKeyHolder.GetInt(407752) <> 0) = ManifestKeyHolder.GetInt(407756) Then
                                ' The column is highlighted only when both the detail-code check
                                ' and AppSettings.ExportFormat match. This step uses its own
                                ' column offset key.
                                If IsDetailCode(StringConverter.ToText(MemberInvoker2.InvokeSheetMember(CellDataAccessor.GetTag(headerCell), Nothing, ManifestDataHolder.GetString2(135666), New Object(ManifestKeyHolder.GetInt(407760) - 1) {}, Nothing, Nothing, Nothing))) And AppSettings.ExportFormat = ManifestKeyHolder.GetInt(407764) Then
                                    targetColumn = ToColumnName(column + ManifestKeyHolder.GetInt(407768))
                                    BackColorSetter.SetBackColor(RangeStyleGetter.GetStyle(AddressRangeResolver.GetRangeByAddress(SheetRangesReader.GetRanges(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder2.Concat4(targetColumn, ManifestDataHolder.GetString2(44509), targetColumn, IndexBoxer.Box(_columnCount)))), _highlightColor)
                                End If
                            End If

                            ' Runs whatever the _parentKey test gave. When the path table has a
                            ' row for the tag value, the shifted column is auto-coloured. If that
                            ' column is the one just highlighted, the auto colour replaces the
                            ' highlight.
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(307736)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12669), SessionState.ToStr(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(CellDataAccessor.GetTag(headerCell), Nothing, ManifestDataHolder.GetString2(21113), New Object(ManifestKeyHolder.GetInt(407772) - 1) {}, Nothing, Nothing, Nothing))), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(407776) Then
                                targetColumn = ToColumnName(column + ManifestKeyHolder.GetInt(407740))
                                BackColorSetter.SetBackColor(RangeStyleGetter.GetStyle(AddressRangeResolver.GetRangeByAddress(SheetRangesReader.GetRanges(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder2.Concat4(targetColumn, ManifestDataHolder.GetString2(44509), targetColumn, IndexBoxer.Box(_columnCount)))), _autoColour)
                            End If
                        End If
                    Else
                        ' Columns whose type matched none of the five strings get a different
                        ' horizontal and vertical alignment over the same column range.
                        RangeAlignSetter.SetHorizontalAlign(RangeStyleGetter.GetStyle(AddressRangeResolver.GetRangeByAddress(SheetRangesReader.GetRanges(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder2.Concat4(columnName, ManifestDataHolder.GetString2(44509), columnName, IndexBoxer.Box(_columnCount)))), CType(ManifestKeyHolder.GetInt(407780), ReoGridHorAlign))
                        RangeVerticalAligner.SetVerticalAlign(RangeStyleGetter.GetStyle(AddressRangeResolver.GetRangeByAddress(SheetRangesReader.GetRanges(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder2.Concat4(columnName, ManifestDataHolder.GetString2(44509), columnName, IndexBoxer.Box(_columnCount)))), CType(ManifestKeyHolder.GetInt(407784), ReoGridVerAlign))
                    End If
                Next
            Else
                ' The data-cell modes anchor on _currentRow2 and _currentColumn, each reduced by a
                ' key offset.
                _activeCell = IndexedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), _currentRow2 - ManifestKeyHolder.GetInt(407792), _currentColumn - ManifestKeyHolder.GetInt(407796))
                ' The span starts at a cell offset from _anchorCell's row and column and ends at
                ' _activeCell. Every later pass, the row heights and the final formatting work on
                ' this range.
                _selectedRange = SpanRangeResolver.GetRange(SheetRangesReader.GetRanges(GridAccessor.GetWorksheet(ReoGridControl1)),
                    CellAddressor.GetPosition(IndexedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), RowIndexer2.GetRow(_anchorCell) + ManifestKeyHolder.GetInt(407800), CellColumnIndexReader.GetColumn(_anchorCell) + ManifestKeyHolder.GetInt(407804))),
                    CellAddressor.GetPosition(_activeCell))
                ' A base fill for the span. Per-cell colours below are painted over it.
                BackColorSetter.SetBackColor(RangeStyleGetter.GetStyle(_selectedRange), New SolidColor(ManifestKeyHolder.GetInt(407808), ManifestKeyHolder.GetInt(407812), ManifestKeyHolder.GetInt(407816), ManifestKeyHolder.GetInt(407820)))

                Dim rowHeight As Integer
                Dim nodes As List(Of ElementNode)
                ' Reused further down as the loop counter over mapping rows. Its value from the
                ' cell loops is discarded there.
                Dim rowNumber As Integer
                Dim rateRows As DataRow()
                Dim elementPath As String

                ' Both data-cell branches do the same work per cell. They differ in the order the
                ' two nodes are added and in error handling. This branch guards each cell with its
                ' own Try; the other has no per-cell guard.
                If _viewMode = ManifestKeyHolder.GetInt(407824) Then
                    For Each dataCell As Cell In CellCollector.GetCells(_selectedRange)
                        ' An exception here only skips the current cell. The loop goes on and
                        ' _cellMap keeps the entries added before the failure.
                        Try
                            ' Replaces whatever the cell's tag held with a new list. The IndexOf
                            ' and GetItem calls below cast the tag back to ArrayList.
                            CellTagSetter.SetTag(dataCell, ListFactory.CreateStyle())
                            nodes = NodeListFactory.Create()
                            ' The cell's row index plus an offset. It becomes the row part of the
                            ' address of the row's label cell.
                            rowNumber = RowIndexer2.GetRow(dataCell) + ManifestKeyHolder.GetInt(407828)
                            ' The row label's node is added first and the column header's node,
                            ' from _anchorCell's row, second. The other branch adds them in the
                            ' opposite order, while its node lookups use separate keys.
                            NodeAdder.AddNode(nodes, CType(CellDataAccessor.GetTag(AddressedCellReader.GetCellByAddress(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexBoxer.Box(rowNumber)))), ElementNode))
                            NodeAdder.AddNode(nodes, CType(CellDataAccessor.GetTag(IndexedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), RowIndexer2.GetRow(_anchorCell), CellColumnIndexReader.GetColumn(dataCell))), ElementNode))
                            Dim nodeIndex As Integer = ListIndexer.IndexOf(CType(CellDataAccessor.GetTag(dataCell), ArrayList), nodes)
                            ' The searched text joins the FullPath of two nodes and then swaps one
                            ' fixed substring for another before looking it up in the tag list.
                            Dim pathIndex As Integer = ListIndexer.IndexOf(CType(CellDataAccessor.GetTag(dataCell), ArrayList), StringReplacer.Replace(FilterBuilder.BuildFilter(NodeItemReader.GetItem(nodes, ManifestKeyHolder.GetInt(407832)).FullPath, NodeItemReader.GetItem(nodes, ManifestKeyHolder.GetInt(407836)).FullPath), ManifestDataHolder.GetString2(330669), ManifestDataHolder.GetString2(12799)))
                            ' The map key is an item of the tag list just replaced, so it depends
                            ' on what ListFactory.CreateStyle places in the new list.
                            HashAdder.AddEntry(_cellMap, ValueUnwrapper.GetObject(IndexedItemReader.GetItem(CType(CellDataAccessor.GetTag(dataCell), ArrayList), ManifestKeyHolder.GetInt(407840))), ItemKeyResolver.GetKey(dataCell))

                            ' Plain Or evaluates all five comparisons. A cell qualifies when the
                            ' chosen node's DataType matches any of the same five strings used in
                            ' the header test.
                            If App.StringComparer.CompareString(NodeItemReader.GetItem(nodes, ManifestKeyHolder.GetInt(407844)).DataType, ManifestDataHolder.GetString2(134871), ManifestKeyHolder.GetInt(407848) <> 0) = ManifestKeyHolder.GetInt(407852) Or
                               App.StringComparer.CompareString(NodeItemReader.GetItem(nodes, ManifestKeyHolder.GetInt(407856)).DataType, ManifestDataHolder.GetString2(135410), ManifestKeyHolder.GetInt(407860) <> 0) = ManifestKeyHolder.GetInt(407864) Or
                               App.StringComparer.CompareString(NodeItemReader.GetItem(nodes, ManifestKeyHolder.GetInt(407868)).DataType, ManifestDataHolder.GetString2(135176), ManifestKeyHolder.GetInt(407872) <> 0) = ManifestKeyHolder.GetInt(407876) Or
                               App.StringComparer.CompareString(NodeItemReader.GetItem(nodes, ManifestKeyHolder.GetInt(407880)).DataType, ManifestDataHolder.GetString2(133761), ManifestKeyHolder.GetInt(407884) <> 0) = ManifestKeyHolder.GetInt(407888) Or
                               App.StringComparer.CompareString(NodeItemReader.GetItem(nodes, ManifestKeyHolder.GetInt(407892)).DataType, ManifestDataHolder.GetString2(135336), ManifestKeyHolder.GetInt(407896) <> 0) = ManifestKeyHolder.GetInt(407900) Then

                                Dim rateTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(82950))
                                Dim filterParts As String() = New String(ManifestKeyHolder.GetInt(407904) - 1) {}
                                filterParts(ManifestKeyHolder.GetInt(407908)) = ManifestDataHolder.GetString2(360050)
                                ' The rate-table filter uses the node's LabelName where the header
                                ' path used a tag member.
                                filterParts(ManifestKeyHolder.GetInt(407912)) = SessionState.ToStr(NodeItemReader.GetItem(nodes, ManifestKeyHolder.GetInt(407916)).LabelName)
                                filterParts(ManifestKeyHolder.GetInt(407920)) = ManifestDataHolder.GetString2(27805)
                                filterParts(ManifestKeyHolder.GetInt(407924)) = SessionState.ToStr(OperatorId)
                                filterParts(ManifestKeyHolder.GetInt(407928)) = ManifestDataHolder.GetString2(12688)
                                rateRows = RowSelector2.Select(rateTable, ArrayJoiner.JoinValues(filterParts))
                                ' Qualifying cells are aligned before any colouring. Alignment is
                                ' therefore set even when no colour applies.
                                HorizontalAlignSetter.SetHorizontalAlign(CellStyleReader.GetCellStyle(dataCell), CType(ManifestKeyHolder.GetInt(407932), ReoGridHorAlign))
                                CellVerticalAligner.SetVerticalAlign(CellStyleReader.GetCellStyle(dataCell), CType(ManifestKeyHolder.GetInt(407936), ReoGridVerAlign))

                                ' Highlighting needs both the detail-code check and the export
                                ' format to match. A later auto colour in this cell can replace
                                ' it.
                                If IsDetailCode(NodeItemReader.GetItem(nodes, ManifestKeyHolder.GetInt(407940)).ElementName) And AppSettings.ExportFormat = ManifestKeyHolder.GetInt(407944) Then
                                    StyleBackColorSetter.SetBackColor(CellStyleReader.GetCellStyle(dataCell), _highlightColor)
                                End If

                                ' The auto-colour tests run only when _parentKey differs from this
                                ' fixed string. The other data branch has no such gate.
                                If App.StringComparer.CompareString(_parentKey, ManifestDataHolder.GetString2(493852), ManifestKeyHolder.GetInt(407948) <> 0) <> 0 Then
                                    ' Rate rows plus the detail-code check select the auto colour.
                                    ' Otherwise the element path is looked up instead.
                                    If rateRows.Length > ManifestKeyHolder.GetInt(407952) And If(IsDetailCode(NodeItemReader.GetItem(nodes, ManifestKeyHolder.GetInt(407956)).ElementName), 1, 0) = ManifestKeyHolder.GetInt(407960) Then
                                        StyleBackColorSetter.SetBackColor(CellStyleReader.GetCellStyle(dataCell), _autoColour)
                                    Else
                                        elementPath = NodeItemReader.GetItem(nodes, ManifestKeyHolder.GetInt(407964)).FullPath
                                        ' The presence check uses one fixed string, but the cut
                                        ' point is taken from where a second fixed string is
                                        ' found, plus an offset. The kept part runs from there to
                                        ' the end.
                                        If StringMatcher.Contains(elementPath, ManifestDataHolder.GetString2(493941)) Then
                                            elementPath = StringSlicer.Substring(elementPath, IndexFinder.IndexOf(elementPath, ManifestDataHolder.GetString2(493952)) + ManifestKeyHolder.GetInt(407968))
                                        End If
                                        ' Reuses rateRows for the path-table result. The
                                        ' rate-table rows are no longer needed at this point.
                                        rateRows = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(307736)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12669), SessionState.ToStr(elementPath), ManifestDataHolder.GetString2(12688)))
                                        If rateRows.Length > ManifestKeyHolder.GetInt(407972) Then
                                            StyleBackColorSetter.SetBackColor(CellStyleReader.GetCellStyle(dataCell), _autoColour)
                                        End If
                                    End If
                                End If
                            Else
                                ' Cells of other types get this alignment pair and no colour from
                                ' this pass.
                                HorizontalAlignSetter.SetHorizontalAlign(CellStyleReader.GetCellStyle(dataCell), CType(ManifestKeyHolder.GetInt(407976), ReoGridHorAlign))
                                CellVerticalAligner.SetVerticalAlign(CellStyleReader.GetCellStyle(dataCell), CType(ManifestKeyHolder.GetInt(407980), ReoGridVerAlign))
                            End If
                        Catch cellError As Exception
                        End Try
                    Next
                Else
                    Dim detailNodes As List(Of ElementNode)
                    Dim detailPath As String
                    ' There is no per-cell Try here. One failing cell sends control to the outer
                    ' Catch, which skips the remaining cells, every later pass, the row heights
                    ' and the final formatting.
                    For Each dataCell As Cell In CellCollector.GetCells(_selectedRange)
                        CellTagSetter.SetTag(dataCell, ListFactory.CreateStyle())
                        detailNodes = NodeListFactory.Create()
                        ' The column header node is added first and the row label node second.
                        NodeAdder.AddNode(detailNodes, CType(CellDataAccessor.GetTag(IndexedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), RowIndexer2.GetRow(_anchorCell), CellColumnIndexReader.GetColumn(dataCell))), ElementNode))
                        rowNumber = RowIndexer2.GetRow(dataCell) + ManifestKeyHolder.GetInt(407984)
                        NodeAdder.AddNode(detailNodes, CType(CellDataAccessor.GetTag(AddressedCellReader.GetCellByAddress(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexBoxer.Box(rowNumber)))), ElementNode))
                        Dim nodeIndex As Integer = ListIndexer.IndexOf(CType(CellDataAccessor.GetTag(dataCell), ArrayList), detailNodes)
                        Dim pathIndex As Integer = ListIndexer.IndexOf(CType(CellDataAccessor.GetTag(dataCell), ArrayList), StringReplacer.Replace(FilterBuilder.BuildFilter(NodeItemReader.GetItem(detailNodes, ManifestKeyHolder.GetInt(407988)).FullPath, NodeItemReader.GetItem(detailNodes, ManifestKeyHolder.GetInt(407992)).FullPath), ManifestDataHolder.GetString2(330669), ManifestDataHolder.GetString2(12799)))
                        HashAdder.AddEntry(_cellMap, ValueUnwrapper.GetObject(IndexedItemReader.GetItem(CType(CellDataAccessor.GetTag(dataCell), ArrayList), ManifestKeyHolder.GetInt(407996))), ItemKeyResolver.GetKey(dataCell))

                        If App.StringComparer.CompareString(NodeItemReader.GetItem(detailNodes, ManifestKeyHolder.GetInt(408000)).DataType, ManifestDataHolder.GetString2(134871), ManifestKeyHolder.GetInt(408004) <> 0) = ManifestKeyHolder.GetInt(408008) Or
                           App.StringComparer.CompareString(NodeItemReader.GetItem(detailNodes, ManifestKeyHolder.GetInt(408012)).DataType, ManifestDataHolder.GetString2(135410), ManifestKeyHolder.GetInt(408016) <> 0) = ManifestKeyHolder.GetInt(408020) Or
                           App.StringComparer.CompareString(NodeItemReader.GetItem(detailNodes, ManifestKeyHolder.GetInt(408024)).DataType, ManifestDataHolder.GetString2(135176), ManifestKeyHolder.GetInt(408028) <> 0) = ManifestKeyHolder.GetInt(408032) Or
                           App.StringComparer.CompareString(NodeItemReader.GetItem(detailNodes, ManifestKeyHolder.GetInt(408036)).DataType, ManifestDataHolder.GetString2(133761), ManifestKeyHolder.GetInt(408040) <> 0) = ManifestKeyHolder.GetInt(408044) Or
                           App.StringComparer.CompareString(NodeItemReader.GetItem(detailNodes, ManifestKeyHolder.GetInt(408048)).DataType, ManifestDataHolder.GetString2(135336), ManifestKeyHolder.GetInt(408052) <> 0) = ManifestKeyHolder.GetInt(408056) Then

                            Dim rateTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(82950))
                            Dim filterParts As String() = New String(ManifestKeyHolder.GetInt(408060) - 1) {}
                            filterParts(ManifestKeyHolder.GetInt(408064)) = ManifestDataHolder.GetString2(360050)
                            filterParts(ManifestKeyHolder.GetInt(408068)) = SessionState.ToStr(NodeItemReader.GetItem(detailNodes, ManifestKeyHolder.GetInt(408072)).LabelName)
                            filterParts(ManifestKeyHolder.GetInt(408076)) = ManifestDataHolder.GetString2(27805)
                            filterParts(ManifestKeyHolder.GetInt(408080)) = SessionState.ToStr(OperatorId)
                            filterParts(ManifestKeyHolder.GetInt(408084)) = ManifestDataHolder.GetString2(12688)
                            Dim matchedRows As DataRow() = RowSelector2.Select(rateTable, ArrayJoiner.JoinValues(filterParts))
                            HorizontalAlignSetter.SetHorizontalAlign(CellStyleReader.GetCellStyle(dataCell), CType(ManifestKeyHolder.GetInt(408088), ReoGridHorAlign))
                            CellVerticalAligner.SetVerticalAlign(CellStyleReader.GetCellStyle(dataCell), CType(ManifestKeyHolder.GetInt(408092), ReoGridVerAlign))

                            If IsDetailCode(NodeItemReader.GetItem(detailNodes, ManifestKeyHolder.GetInt(408096)).ElementName) And AppSettings.ExportFormat = ManifestKeyHolder.GetInt(408100) Then
                                StyleBackColorSetter.SetBackColor(CellStyleReader.GetCellStyle(dataCell), _highlightColor)
                            End If

                            ' Unlike the other branch, this auto-colour test runs whatever
                            ' _parentKey holds.
                            If matchedRows.Length > ManifestKeyHolder.GetInt(408104) And If(IsDetailCode(NodeItemReader.GetItem(detailNodes, ManifestKeyHolder.GetInt(408108)).ElementName), 1, 0) = ManifestKeyHolder.GetInt(408112) Then
                                StyleBackColorSetter.SetBackColor(CellStyleReader.GetCellStyle(dataCell), _autoColour)
                            Else
                                ' Cut the same way as in the other branch, then looked up in the
                                ' same path table.
                                detailPath = NodeItemReader.GetItem(detailNodes, ManifestKeyHolder.GetInt(408116)).FullPath
                                If StringMatcher.Contains(detailPath, ManifestDataHolder.GetString2(493941)) Then
                                    detailPath = StringSlicer.Substring(detailPath, IndexFinder.IndexOf(detailPath, ManifestDataHolder.GetString2(493952)) + ManifestKeyHolder.GetInt(408120))
                                End If
                                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(307736)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12669), SessionState.ToStr(detailPath), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(408124) Then
                                    StyleBackColorSetter.SetBackColor(CellStyleReader.GetCellStyle(dataCell), _autoColour)
                                End If
                            End If
                        Else
                            HorizontalAlignSetter.SetHorizontalAlign(CellStyleReader.GetCellStyle(dataCell), CType(ManifestKeyHolder.GetInt(408128), ReoGridHorAlign))
                            CellVerticalAligner.SetVerticalAlign(CellStyleReader.GetCellStyle(dataCell), CType(ManifestKeyHolder.GetInt(408132), ReoGridVerAlign))
                        End If
                    Next
                End If

                ' Each selector pass runs after the per-cell colouring and overrides it. ToList
                ' evaluates every predicate before any cell changes, so clearing data here cannot
                ' alter which cells were chosen. These cells are locked, highlighted and emptied.
                For Each lockedCell As Cell In CellCollector.GetCells(_selectedRange).Where(Function(c) CellSelectorCache.Instance.GetCellIndexSecond(c)).Select(Function(c) CellSelectorCache.Instance.IdentityCell13(c)).ToList()
                    CellReadOnlySetter.SetReadOnly(lockedCell, ManifestKeyHolder.GetInt(408136) <> 0)
                    StyleBackColorSetter.SetBackColor(CellStyleReader.GetCellStyle(lockedCell), _highlightColor)
                    CellDataWriter.SetData(lockedCell, "")
                Next

                ' Pass-through cells get their read-only flag from a key and the auto colour. This
                ' replaces any highlight just applied to the same cell.
                For Each passCell As Cell In CellCollector.GetCells(_selectedRange).Where(Function(c) CellSelectorCache.Instance.PassThroughCell2(c)).Select(Function(c) CellSelectorCache.Instance.IdentityCell14(c)).ToList()
                    CellReadOnlySetter.SetReadOnly(passCell, ManifestKeyHolder.GetInt(408140) <> 0)
                    StyleBackColorSetter.SetBackColor(CellStyleReader.GetCellStyle(passCell), _autoColour)
                Next

                ' The first arm must stay ahead of the ElseIf that tests the same _parentKey
                ' string alone. Otherwise the Encoding-specific selector would never run. AndAlso
                ' skips the Encoding comparison when _parentKey does not match.
                If App.StringComparer.CompareString(_parentKey, ManifestDataHolder.GetString2(493959), ManifestKeyHolder.GetInt(408144) <> 0) = 0 AndAlso App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(21567), ManifestKeyHolder.GetInt(408148) <> 0) = 0 Then
                    ' Typed Object, so the For Each below iterates late-bound over the
                    ' materialised list.
                    Dim pathCells As Object = CellCollector.GetCells(_selectedRange).Where(Function(c) CellSelectorCache.Instance.HasMatchingPaths1(c)).Select(Function(c) CellSelectorCache.Instance.IdentityCell15(c)).ToList()
                    For Each pathCell As Cell In pathCells
                        CellReadOnlySetter.SetReadOnly(pathCell, ManifestKeyHolder.GetInt(408152) <> 0)
                        StyleBackColorSetter.SetBackColor(CellStyleReader.GetCellStyle(pathCell), _autoColour)
                    Next
                ElseIf App.StringComparer.CompareString(_parentKey, ManifestDataHolder.GetString2(493959), ManifestKeyHolder.GetInt(408156) <> 0) = 0 Then
                    Dim pathCells As Object = CellCollector.GetCells(_selectedRange).Where(Function(c) CellSelectorCache.Instance.HasMatchingPaths2(c)).Select(Function(c) CellSelectorCache.Instance.IdentityCell16(c)).ToList()
                    For Each pathCell As Cell In pathCells
                        CellReadOnlySetter.SetReadOnly(pathCell, ManifestKeyHolder.GetInt(408160) <> 0)
                        StyleBackColorSetter.SetBackColor(CellStyleReader.GetCellStyle(pathCell), _autoColour)
                    Next
                ElseIf App.StringComparer.CompareString(_parentKey, ManifestDataHolder.GetString2(494044), ManifestKeyHolder.GetInt(408164) <> 0) = 0 Then
                    ' At most one arm of this chain runs, picked by _parentKey. Each arm pairs a
                    ' selector predicate with its matching identity projection.
                    Dim ancestorCells As Object = CellCollector.GetCells(_selectedRange).Where(Function(c) CellSelectorCache.Instance.MatchesNodePathsAndAncestor(c)).Select(Function(c) CellSelectorCache.Instance.IdentityCell17(c)).ToList()
                    For Each ancestorCell As Cell In ancestorCells
                        CellReadOnlySetter.SetReadOnly(ancestorCell, ManifestKeyHolder.GetInt(408168) <> 0)
                        StyleBackColorSetter.SetBackColor(CellStyleReader.GetCellStyle(ancestorCell), _autoColour)
                    Next
                ElseIf App.StringComparer.CompareString(_parentKey, ManifestDataHolder.GetString2(494169), ManifestKeyHolder.GetInt(408172) <> 0) = 0 Then
                    Dim codeCells As Object = CellCollector.GetCells(_selectedRange).Where(Function(c) CellSelectorCache.Instance.MatchesNodePathsWithCode(c)).Select(Function(c) CellSelectorCache.Instance.IdentityCell18(c)).ToList()
                    For Each codeCell As Cell In codeCells
                        CellReadOnlySetter.SetReadOnly(codeCell, ManifestKeyHolder.GetInt(408176) <> 0)
                        StyleBackColorSetter.SetBackColor(CellStyleReader.GetCellStyle(codeCell), _autoColour)
                    Next
                ElseIf App.StringComparer.CompareString(_parentKey, ManifestDataHolder.GetString2(494232), ManifestKeyHolder.GetInt(408180) <> 0) = 0 Then
                    Dim suffixCells As Object = CellCollector.GetCells(_selectedRange).Where(Function(c) CellSelectorCache.Instance.MatchesNodePathsWithSuffix(c)).Select(Function(c) CellSelectorCache.Instance.IdentityCell19(c)).ToList()
                    For Each suffixCell As Cell In suffixCells
                        CellReadOnlySetter.SetReadOnly(suffixCell, ManifestKeyHolder.GetInt(408184) <> 0)
                        StyleBackColorSetter.SetBackColor(CellStyleReader.GetCellStyle(suffixCell), _autoColour)
                    Next
                ElseIf App.StringComparer.CompareString(_parentKey, ManifestDataHolder.GetString2(494299), ManifestKeyHolder.GetInt(408188) <> 0) = 0 Then
                    Dim shortPathCells As Object = CellCollector.GetCells(_selectedRange).Where(Function(c) CellSelectorCache.Instance.MatchesShortNodePaths(c)).Select(Function(c) CellSelectorCache.Instance.IdentityCell20(c)).ToList()
                    For Each shortPathCell As Cell In shortPathCells
                        CellReadOnlySetter.SetReadOnly(shortPathCell, ManifestKeyHolder.GetInt(408192) <> 0)
                        StyleBackColorSetter.SetBackColor(CellStyleReader.GetCellStyle(shortPathCell), _autoColour)
                    Next
                End If

                ' Runs after the _parentKey passes, so the base colour wins over their auto colour
                ' for name-matched cells.
                For Each namedCell As Cell In CellCollector.GetCells(_selectedRange).Where(Function(c) CellSelectorCache.Instance.HasElementNameMatch(c)).Select(Function(c) CellSelectorCache.Instance.IdentityCell21(c)).ToList()
                    StyleBackColorSetter.SetBackColor(CellStyleReader.GetCellStyle(namedCell), _baseColor)
                Next

                ' Mapping rows are filtered by _parentKey in a third ImportData table. Zero rows
                ' means the loop body never runs.
                Dim mappingRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(308006)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(494414), SessionState.ToStr(_parentKey), ManifestDataHolder.GetString2(12688)))
                ' Counts from a key start to Length minus one, with a key step.
                For rowNumber = ManifestKeyHolder.GetInt(408196) To mappingRows.Length - 1 Step ManifestKeyHolder.GetInt(408204)
                    ' A fresh context for each row keeps the lambdas below tied to this row.
                    ' ToList runs them before the next iteration replaces rowContext.
                    rowContext = New RowContext2(rowContext)
                    rowContext.Row = mappingRows(rowNumber)
                    ' A cleaned field of the row, compared with a fixed string, chooses between
                    ' the keyed-cell and row-cell selectors. Both highlight and empty the matched
                    ' cells.
                    If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rowContext.Row, ManifestDataHolder.GetString2(12206))))), ManifestDataHolder.GetString2(12221), ManifestKeyHolder.GetInt(408200) <> 0) = 0 Then
                        Dim keyedCells As List(Of Cell) = CellCollector.GetCells(_selectedRange).Where(Function(c) rowContext.MatchesKeyedCell(c)).Select(Function(c) CellSelectorCache.Instance.IdentityCell22(c)).ToList()
                        For Each keyedCell As Cell In keyedCells
                            StyleBackColorSetter.SetBackColor(CellStyleReader.GetCellStyle(keyedCell), _highlightColor)
                            CellDataWriter.SetData(keyedCell, "")
                        Next
                    Else
                        Dim rowCells As List(Of Cell) = CellCollector.GetCells(_selectedRange).Where(Function(c) rowContext.MatchesRowCell(c)).Select(Function(c) CellSelectorCache.Instance.IdentityCell23(c)).ToList()
                        For Each rowCell As Cell In rowCells
                            StyleBackColorSetter.SetBackColor(CellStyleReader.GetCellStyle(rowCell), _highlightColor)
                            CellDataWriter.SetData(rowCell, "")
                        Next
                    End If
                Next

                ' This starting value is overwritten on the first row. It survives only if the
                ' range yields no rows.
                rowHeight = ManifestKeyHolder.GetInt(408208)
                ' rangePosition holds the start position first and the end position next. Only
                ' their row numbers bound the loop.
                Dim rangePosition As CellPosition = RangeStartPositionReader.GetStartPosition(_selectedRange)
                Dim firstRow As Integer = PositionRowReader.GetRow(rangePosition)
                rangePosition = RangeCornerReader.GetEndPosition(_selectedRange)
                ' Each row's height is read before the auto-height flag is set and written back
                ' after. Each row therefore ends with the height it had on entry. CUShort throws
                ' OverflowException for a height outside 0 to 65535.
                For headerRow As Integer = firstRow To PositionRowReader.GetRow(rangePosition) Step ManifestKeyHolder.GetInt(408216)
                    rowHeight = RowHeaderHeightReader.GetHeight(HeaderItemReader.GetRowHeader(SheetRowHeadersReader.GetRowHeaders(GridAccessor.GetWorksheet(ReoGridControl1)), headerRow))
                    RowHeaderFlagSetter.SetAutoHeight(HeaderItemReader.GetRowHeader(SheetRowHeadersReader.GetRowHeaders(GridAccessor.GetWorksheet(ReoGridControl1)), headerRow), ManifestKeyHolder.GetInt(408212) <> 0)
                    RowHeaderHeightSetter.SetHeight(HeaderItemReader.GetRowHeader(SheetRowHeadersReader.GetRowHeaders(GridAccessor.GetWorksheet(ReoGridControl1)), headerRow), CUShort(rowHeight))
                Next
            End If

            ' Shared by every mode. It formats whichever _selectedRange the branch above assigned.
            RangeDataFormatSetter.SetRangeDataFormat(GridAccessor.GetWorksheet(ReoGridControl1), RangePositionReader.GetPosition(_selectedRange), CType(ManifestKeyHolder.GetInt(408220), CellDataFormatFlag), Nothing)
            StyleTextWrapSetter.SetTextWrap(RangeStyleGetter.GetStyle(_selectedRange), CType(ManifestKeyHolder.GetInt(408224), TextWrapMode))
            ' Borders cover the sheet's whole used range, not just _selectedRange, so cells
            ' outside the span are bordered too.
            AllBordersSetter.SetAllBorders(RangeBorderReader.GetBorder(PositionRangeResolver.GetRangeByPosition(SheetRangesReader.GetRanges(GridAccessor.GetWorksheet(ReoGridControl1)), UsedRangeReader.GetUsedRange(GridAccessor.GetWorksheet(ReoGridControl1)))), RangeBorderStyle.GraySolid)
            ' Reached only when nothing above threw.
            _isDirty = ManifestKeyHolder.GetInt(408228) <> 0

        Catch ex As Exception
            ' The exception is shown to the user and not rethrown, so callers return normally.
            ' Styling done before the failure stays on the sheet.
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(494447), ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

End Class
