' Compares the current ReoGrid worksheet with amounts fetched from a remote server and recolors
' cells based on the result. LoadReportData chooses one of three layouts from _viewMode. It
' queries _remoteServer.GetDataSet using the report code, a year picked through cmb_Year and, in
' two layouts, ComboValue. It then fills _cellMap2 with server amounts keyed by cell address,
' using _cellMap to turn each server row's code into an address. Next it walks the sheet: cells
' whose content equals the stored amount can lose the alert color, and differing cells are queued
' in _collectedItems. Finally every queued cell is painted with AlertStyle's color. _ratioTable
' and _cellMap must be filled before this runs.
Imports App
Imports unvell.ReoGrid

Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Returns result, which starts from a stored flag and is overwritten only by the final
    ''' painting step. Each early Exit Try keeps that starting value: one is taken when _ratioTable
    ''' has no entry for the report, the others when cmb_Year holds an index no branch handles.
    ''' Exceptions are shown through SessionState.ShowError rather than rethrown, so a failure
    ''' reaches callers only as the returned flag and the message.
    ''' </summary>
    Private Function LoadReportData() As Boolean
        Dim result As Boolean
        Dim context As ReportContext = Nothing
        Dim cellScope As CellStringsScope = Nothing
        Try
            ' context carries context.Strings, the report's label list, into the later label
            ' comparisons and, through CellStringsScope, into the cell predicates of the first
            ' layout.
            context = New ReportContext(context)
            ' This starting value is what the caller receives whenever no cell ends up painted or
            ' the method leaves early.
            result = ManifestKeyHolder.GetInt(412084) <> 0
            Dim year As Integer
            Dim columnLetter As String = ""
            ' Every _remoteServer.GetDataSet call below fills this DataSet under the same table
            ' name, passed as its last argument. Every later row selection reads that same table
            ' through TableLookup.
            Dim ds As DataSet = DataSetFactory.Create()
            ' The queue is cleared first so only cells found in this pass are painted at the end;
            ' otherwise entries left from a previous call would be recolored again.
            ListClearer.Clear(_collectedItems)
            ' creditRows, debitRows and balanceRows are filled only in the second layout, and
            ' highlightedKeys and editedKeys only in the first.
            Dim creditRows As List(Of Integer) = IntListFactory.CreateIntList()
            Dim debitRows As List(Of Integer) = IntListFactory.CreateIntList()
            Dim balanceRows As List(Of Integer) = IntListFactory.CreateIntList()
            Dim highlightedKeys As List(Of String) = StringListFactory.CreateStringList()
            Dim editedKeys As List(Of String) = StringListFactory.CreateStringList()
            ' _cellMap2 is replaced rather than cleared. It maps a cell address to the server
            ' amount accepted for it, and each layout fills it before its comparison loops read
            ' the keys.
            _cellMap2 = HashtableFactory.Create()
            ' The report's label list is looked up by _reportCode. Without one there is nothing to
            ' compare against, so the method leaves with the starting result.
            context.Strings = CType(HashLookup.GetValue(_ratioTable, _reportCode), List(Of String))
            If context.Strings Is Nothing Then
                Exit Try
            End If

            ' When AmountText holds any text, ComboValue is the position chosen in ComboBox2
            ' shifted by a stored constant. Otherwise it is the numeric value of the selected item
            ' itself. Either way the value is rounded before CInt, so a selected item holding 7.0
            ' gives 7.
            If App.StringComparer.CompareString(StringConverter2.AsString(AmountText), "", ManifestKeyHolder.GetInt(412088) <> 0) <> 0 Then
                ComboValue = CInt(IntegerConverter.Round(DoubleConverter.ToDouble(ComboSelectedIndexReader.GetSelectedIndex(ComboBox2)) + ManifestKeyHolder.GetConstant(412092)))
            Else
                ComboValue = CInt(IntegerConverter.Round(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(ComboSelectionReader.GetSelectedItem(ComboBox2)))))
            End If

            Dim mapKeys As ICollection
            Dim rows As DataRow()
            Dim position As CellPosition
            Dim amount As Double

            ' The first layout pairs two sets of cells taken from the selection by predicates. One
            ' set names the addresses matched against server keys, and the other names the cells
            ' whose contents are checked and recolored. The two cmb_Year choices swap these roles.
            If _viewMode = 0 Then
                ' cellScope gives both predicates the label context and the cell at the
                ' selection's row and start column, so each has them available while filtering the
                ' selection.
                cellScope = New CellStringsScope(cellScope)
                cellScope.StringsScope = context
                cellScope.Cell = IndexedCellReader.GetCellAt(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), RangeRowReader.GetRow(_selectedRange), RangeStartReader.GetColumn(_selectedRange))

                ' Both lists are materialised with ToList, so the indexed loops below read a fixed
                ' snapshot of the filtered cells in selection order.
                _highlightedCells = CType(CellCollector.GetCells(_selectedRange), IEnumerable(Of Cell)).Where(New Func(Of Cell, Boolean)(AddressOf cellScope.MatchesHighlighted)).Select(New Func(Of Cell, Cell)(AddressOf CellSelectorCache.Instance.IdentityCell47)).ToList()
                _editedCells = CType(CellCollector.GetCells(_selectedRange), IEnumerable(Of Cell)).Where(New Func(Of Cell, Boolean)(AddressOf cellScope.MatchesEdited)).Select(New Func(Of Cell, Cell)(AddressOf CellSelectorCache.Instance.IdentityCell48)).ToList()

                For index As Integer = ManifestKeyHolder.GetInt(412104) To ListCounter3.Count(_highlightedCells) - ManifestKeyHolder.GetInt(412100) Step ManifestKeyHolder.GetInt(412108)
                    ' Each key is the first group extracted from the normalized text resolved for
                    ' a cell. highlightedKeys(i) and editedKeys(i) stay aligned by position and
                    ' are later joined with a row number to form a cell address.
                    StringListAdder.AddItem(highlightedKeys, ExtractFirstGroup(TextConverter.Normalize(ItemKeyResolver.Resolve(CellListReader.GetItem(_highlightedCells, index)))))
                Next

                For index As Integer = ManifestKeyHolder.GetInt(412116) To ListCounter3.Count(_editedCells) - ManifestKeyHolder.GetInt(412112) Step ManifestKeyHolder.GetInt(412120)
                    StringListAdder.AddItem(editedKeys, ExtractFirstGroup(TextConverter.Normalize(ItemKeyResolver.Resolve(CellListReader.GetItem(_editedCells, index)))))
                Next

                ' cmb_Year picks both the year queried and which key list drives the matching.
                ' Index 0 and one other stored index each have a branch, and any other index
                ' leaves through Exit Try.
                If ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = 0 Then
                    year = CInt(IntegerConverter.Round(NumberConverter.Format(AppSettings.DefaultNumberFormat)))
                    ' The query text comes from six slot assignments that alternate stored text
                    ' with ComboValue, the report code and the year. ArrayJoiner then joins them
                    ' into one string for GetDataSet.
                    Dim parts As String() = New String(ManifestKeyHolder.GetInt(412124) - 1) {}
                    parts(ManifestKeyHolder.GetInt(412128)) = ManifestDataHolder.GetString2(494909)
                    parts(ManifestKeyHolder.GetInt(412132)) = IndexBoxer.ToText(ComboValue)
                    parts(ManifestKeyHolder.GetInt(412136)) = ManifestDataHolder.GetString2(501354)
                    parts(ManifestKeyHolder.GetInt(412140)) = SessionState.ToStr(_reportCode)
                    parts(ManifestKeyHolder.GetInt(412144)) = ManifestDataHolder.GetString2(501385)
                    parts(ManifestKeyHolder.GetInt(412148)) = IndexBoxer.ToText(year)
                    _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ArrayJoiner.JoinValues(parts), AppSettings.LastMessage, ds, ManifestDataHolder.GetString2(19943))

                    ' For every key position the server rows for the current OperatorId are
                    ' selected again. Each row's code is mapped through _cellMap to a cell
                    ' address; a row with no mapping yields Nothing and is skipped by the key
                    ' check below.
                    For itemIndex As Integer = ManifestKeyHolder.GetInt(412156) To KeyListCounter.Count(editedKeys) - ManifestKeyHolder.GetInt(412152) Step ManifestKeyHolder.GetInt(412196)
                        ' The same OperatorId filter is rebuilt on every pass because it does not
                        ' depend on the key position, so each pass sees the identical set of rows.
                        rows = RowSelector.SelectRows(TableLookup.GetTable(DataSetAccessor.GetTables(ds), ManifestDataHolder.GetString2(19943)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(494995), SessionState.ToStr(OperatorId), ManifestDataHolder.GetString2(12688)), ManifestDataHolder.GetString2(27591))
                        For Each reportRow As DataRow In rows
                            Dim key As String = StringConverter.ToText(HashLookup.GetValue(_cellMap, ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(reportRow, ManifestDataHolder.GetString2(135666)))))
                            position = RangeStartPositionReader.GetStart(_selectedRange)
                            ' The scanned band runs from the selection's first row to its last
                            ' row, each shifted by a stored offset, so the band moves with the
                            ' selection rather than with fixed sheet rows.
                            Dim firstRow As Integer = PositionRowReader.GetRow(position) + ManifestKeyHolder.GetInt(412164)
                            position = RangeCornerReader.GetEnd(_selectedRange)
                            For rowNumber As Integer = firstRow To PositionRowReader.GetRow(position) + ManifestKeyHolder.GetInt(412168) Step ManifestKeyHolder.GetInt(412188)
                                If key IsNot Nothing Then
                                    ' A server amount is accepted for this key only when two
                                    ' things hold. The key must equal the address built from the
                                    ' edited key at this position and the row. The amount, cleaned
                                    ' by SessionState.Clean and converted to a number, must exceed
                                    ' a stored threshold.
                                    If App.StringComparer.CompareString(StringConverter2.AsString(key), StringConverter2.AsString(FilterBuilder.BuildFilter(ListAccess.GetItem(editedKeys, itemIndex), IndexFormatter.ToText(rowNumber))), ManifestKeyHolder.GetInt(412172) <> 0) = ManifestKeyHolder.GetInt(412176) And NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(reportRow, ManifestDataHolder.GetString2(21383))))) > ManifestKeyHolder.GetConstant(412180) Then
                                        ' The candidate is kept only if the cell named by
                                        ' columnLetter, the highlighted key at the same position
                                        ' and the row has the _autoColour background. Cells with
                                        ' any other background never feed _cellMap2 here.
                                        If ColorEqualityChecker.ColorEquals(CellStyleColorReader.GetBackColor(CellStyleReader.GetStyle(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder3.BuildFilter(columnLetter, ListAccess.GetItem(highlightedKeys, itemIndex), IndexFormatter.ToText(rowNumber))))), SolidColorConverter.ToGraphicsColor(ArgbColorFactory.GetColour(_autoColour))) Then
                                            amount = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(reportRow, ManifestDataHolder.GetString2(21383)))))
                                            ' The amount is stored under the server's own key,
                                            ' which is the address the comparison loops later look
                                            ' up with the other key list.
                                            HashAdder.AddEntry(_cellMap2, StringConverter2.AsString(key), DoubleBoxer.Box(amount))
                                            ' Leaving the row loop after the first hit means each
                                            ' server row contributes at most once per key
                                            ' position.
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next
                        Next
                    Next

                ElseIf ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = ManifestKeyHolder.GetInt(412200) Then
                    ' The second year choice takes its year from AppSettings.DefaultDateFormat. It
                    ' iterates over highlightedKeys and compares server keys with highlighted
                    ' addresses instead of edited ones; everything else mirrors the first branch.
                    year = CInt(IntegerConverter.Round(NumberConverter.Format(AppSettings.DefaultDateFormat)))
                    Dim parts As String() = New String(ManifestKeyHolder.GetInt(412204) - 1) {}
                    parts(ManifestKeyHolder.GetInt(412208)) = ManifestDataHolder.GetString2(494909)
                    parts(ManifestKeyHolder.GetInt(412212)) = IndexBoxer.ToText(ComboValue)
                    parts(ManifestKeyHolder.GetInt(412216)) = ManifestDataHolder.GetString2(501354)
                    parts(ManifestKeyHolder.GetInt(412220)) = SessionState.ToStr(_reportCode)
                    parts(ManifestKeyHolder.GetInt(412224)) = ManifestDataHolder.GetString2(501385)
                    parts(ManifestKeyHolder.GetInt(412228)) = IndexBoxer.ToText(year)
                    _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ArrayJoiner.JoinValues(parts), AppSettings.LastMessage, ds, ManifestDataHolder.GetString2(19943))

                    For itemIndex As Integer = ManifestKeyHolder.GetInt(412236) To KeyListCounter.Count(highlightedKeys) - ManifestKeyHolder.GetInt(412232) Step ManifestKeyHolder.GetInt(412276)
                        Dim yearRows As DataRow() = RowSelector.SelectRows(TableLookup.GetTable(DataSetAccessor.GetTables(ds), ManifestDataHolder.GetString2(19943)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(494995), SessionState.ToStr(OperatorId), ManifestDataHolder.GetString2(12688)), ManifestDataHolder.GetString2(27591))
                        For Each reportRow As DataRow In yearRows
                            Dim key As String = StringConverter.ToText(HashLookup.GetValue(_cellMap, ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(reportRow, ManifestDataHolder.GetString2(135666)))))
                            position = RangeStartPositionReader.GetStart(_selectedRange)
                            Dim firstRow As Integer = PositionRowReader.GetRow(position) + ManifestKeyHolder.GetInt(412244)
                            position = RangeCornerReader.GetEnd(_selectedRange)
                            For rowNumber As Integer = firstRow To PositionRowReader.GetRow(position) + ManifestKeyHolder.GetInt(412248) Step ManifestKeyHolder.GetInt(412268)
                                If key IsNot Nothing Then
                                    If App.StringComparer.CompareString(StringConverter2.AsString(key), StringConverter2.AsString(FilterBuilder.BuildFilter(ListAccess.GetItem(highlightedKeys, itemIndex), IndexFormatter.ToText(rowNumber))), ManifestKeyHolder.GetInt(412252) <> 0) = ManifestKeyHolder.GetInt(412256) And NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(reportRow, ManifestDataHolder.GetString2(21383))))) > ManifestKeyHolder.GetConstant(412260) Then
                                        If ColorEqualityChecker.ColorEquals(CellStyleColorReader.GetBackColor(CellStyleReader.GetStyle(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder3.BuildFilter(columnLetter, ListAccess.GetItem(highlightedKeys, itemIndex), IndexFormatter.ToText(rowNumber))))), SolidColorConverter.ToGraphicsColor(ArgbColorFactory.GetColour(_autoColour))) Then
                                            amount = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(reportRow, ManifestDataHolder.GetString2(21383)))))
                                            HashAdder.AddEntry(_cellMap2, StringConverter2.AsString(key), DoubleBoxer.Box(amount))
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next
                        Next
                    Next
                Else
                    ' An unhandled year index leaves before _cellMap2 receives anything, so no
                    ' cell is compared or painted.
                    Exit Try
                End If

                ' The address keys are snapshotted here. The loops below only read _cellMap2, so
                ' the key collection does not change while it is enumerated.
                mapKeys = MapKeysReader.GetKeys(_cellMap2)

                ' For index 0, the edited address selects the server entry, and the highlighted
                ' cell at the same position and row is the one read and recolored.
                If ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = 0 Then
                    For itemIndex As Integer = ManifestKeyHolder.GetInt(412284) To KeyListCounter.Count(highlightedKeys) - ManifestKeyHolder.GetInt(412280) Step ManifestKeyHolder.GetInt(412304)
                        position = RangeStartPositionReader.GetStart(_selectedRange)
                        Dim firstRow As Integer = PositionRowReader.GetRow(position) + ManifestKeyHolder.GetInt(412288)
                        position = RangeCornerReader.GetEnd(_selectedRange)
                        ' Unlike the collecting loops, this band ends at the selection's last row
                        ' with no added offset.
                        For rowNumber As Integer = firstRow To PositionRowReader.GetRow(position) Step ManifestKeyHolder.GetInt(412300)
                            For Each mapKey As String In mapKeys
                                ' Only the map key equal to this row's edited address goes
                                ' further; the string comparison skips every other key.
                                If App.StringComparer.CompareString(StringConverter2.AsString(FilterBuilder.BuildFilter(ListAccess.GetItem(editedKeys, itemIndex), IndexFormatter.ToText(rowNumber))), StringConverter2.AsString(mapKey), ManifestKeyHolder.GetInt(412292) <> 0) = 0 Then
                                    ' Empty cells are neither cleared nor queued, so a blank cell
                                    ' never receives the alert color in this pass.
                                    If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ListAccess.GetItem(highlightedKeys, itemIndex), IndexFormatter.ToText(rowNumber)))))), "", ManifestKeyHolder.GetInt(412296) <> 0) <> 0 Then
                                        ' Equal values mean the sheet agrees with the server. A
                                        ' cell holding 1250 against a stored 1250 has its alert
                                        ' color removed and ends the key loop, while 1249 falls
                                        ' through to the queue below.
                                        If NumberConverter.Format(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ListAccess.GetItem(highlightedKeys, itemIndex), IndexFormatter.ToText(rowNumber)))))) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(HashLookup.GetValue(_cellMap2, mapKey)))) Then
                                            ' The background is reset to the default color only if
                                            ' it currently carries the alert color, so any other
                                            ' colors stay as they are.
                                            If BackColorMatcher.Matches(CellStyleColorReader.GetBackColor(CellStyleReader.GetStyle(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ListAccess.GetItem(highlightedKeys, itemIndex), IndexFormatter.ToText(rowNumber))))), AlertStyle.GetColor()) Then
                                                StyleBackColorSetter.SetBackColor(CellStyleReader.GetStyle(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ListAccess.GetItem(highlightedKeys, itemIndex), IndexFormatter.ToText(rowNumber)))), GridSolidColorMaker.ToSolidColor(ColorFactory3.CreateDefault()))
                                            End If
                                            ' Leaving the key loop after a match keeps a cell that
                                            ' agrees with the server from also being queued.
                                            Exit For
                                        End If
                                        ' A non-empty cell whose value differs from the server
                                        ' amount is queued for the alert color applied at the end
                                        ' of the method.
                                        ListIndexer.Add(_collectedItems, FilterBuilder.BuildFilter(ListAccess.GetItem(highlightedKeys, itemIndex), IndexFormatter.ToText(rowNumber)))
                                    End If
                                End If
                            Next
                        Next
                    Next
                ElseIf ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = ManifestKeyHolder.GetInt(412308) Then
                    ' The second year choice mirrors this step with the roles swapped. Highlighted
                    ' addresses select the map entry, edited cells are read, and a matching
                    ' alert-colored cell is reset to _autoColour instead of the default color.
                    For itemIndex As Integer = ManifestKeyHolder.GetInt(412316) To KeyListCounter.Count(editedKeys) - ManifestKeyHolder.GetInt(412312) Step ManifestKeyHolder.GetInt(412336)
                        position = RangeStartPositionReader.GetStart(_selectedRange)
                        Dim firstRow As Integer = PositionRowReader.GetRow(position) + ManifestKeyHolder.GetInt(412320)
                        position = RangeCornerReader.GetEnd(_selectedRange)
                        For rowNumber As Integer = firstRow To PositionRowReader.GetRow(position) Step ManifestKeyHolder.GetInt(412332)
                            For Each mapKey As String In mapKeys
                                If App.StringComparer.CompareString(StringConverter2.AsString(FilterBuilder.BuildFilter(ListAccess.GetItem(highlightedKeys, itemIndex), IndexFormatter.ToText(rowNumber))), StringConverter2.AsString(mapKey), ManifestKeyHolder.GetInt(412324) <> 0) = 0 Then
                                    If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ListAccess.GetItem(editedKeys, itemIndex), IndexFormatter.ToText(rowNumber)))))), "", ManifestKeyHolder.GetInt(412328) <> 0) <> 0 Then
                                        If NumberConverter.Format(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ListAccess.GetItem(editedKeys, itemIndex), IndexFormatter.ToText(rowNumber)))))) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(HashLookup.GetValue(_cellMap2, mapKey)))) Then
                                            If BackColorMatcher.Matches(CellStyleColorReader.GetBackColor(CellStyleReader.GetStyle(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ListAccess.GetItem(editedKeys, itemIndex), IndexFormatter.ToText(rowNumber))))), AlertStyle.GetColor()) Then
                                                StyleBackColorSetter.SetBackColor(CellStyleReader.GetStyle(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ListAccess.GetItem(editedKeys, itemIndex), IndexFormatter.ToText(rowNumber)))), GridSolidColorMaker.ToSolidColor(SolidColorConverter.ToGraphicsColor(ArgbColorFactory.GetColour(_autoColour))))
                                            End If
                                            Exit For
                                        End If
                                        ListIndexer.Add(_collectedItems, FilterBuilder.BuildFilter(ListAccess.GetItem(editedKeys, itemIndex), IndexFormatter.ToText(rowNumber)))
                                    End If
                                End If
                            Next
                        Next
                    Next
                End If

            ElseIf _viewMode = ManifestKeyHolder.GetInt(412340) Then
                ' offset is subtracted from the selection's last column in the comparison step,
                ' which trims how many trailing columns are compared.
                Dim balanceKeys As ICollection
                Dim offset As Integer

                ' The second layout first sorts each selected row by the label in one fixed
                ' column. Labels matching some entries of context.Strings send the row to
                ' debitRows, and labels matching others send it to creditRows. For index 0,
                ' balanceRows records the debit rows.
                If ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = 0 Then
                    year = CInt(IntegerConverter.Round(NumberConverter.Format(AppSettings.DefaultNumberFormat)))
                    Dim parts As String() = New String(ManifestKeyHolder.GetInt(412344) - 1) {}
                    parts(ManifestKeyHolder.GetInt(412348)) = ManifestDataHolder.GetString2(494909)
                    parts(ManifestKeyHolder.GetInt(412352)) = IndexBoxer.ToText(ComboValue)
                    parts(ManifestKeyHolder.GetInt(412356)) = ManifestDataHolder.GetString2(501354)
                    parts(ManifestKeyHolder.GetInt(412360)) = SessionState.ToStr(_reportCode)
                    parts(ManifestKeyHolder.GetInt(412364)) = ManifestDataHolder.GetString2(501385)
                    parts(ManifestKeyHolder.GetInt(412368)) = IndexBoxer.ToText(year)
                    _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ArrayJoiner.JoinValues(parts), AppSettings.LastMessage, ds, ManifestDataHolder.GetString2(19943))

                    position = RangeStartPositionReader.GetStart(_selectedRange)
                    Dim firstRow As Integer = PositionRowReader.GetRow(position) + ManifestKeyHolder.GetInt(412372)
                    position = RangeCornerReader.GetEnd(_selectedRange)
                    ' The row band has the same shape as in the first layout: selection start and
                    ' end, each shifted by a stored offset.
                    For rowNumber As Integer = firstRow To PositionRowReader.GetRow(position) + ManifestKeyHolder.GetInt(412376) Step ManifestKeyHolder.GetInt(412456)
                        ' Three specific report codes accept either of two labels per list,
                        ' compared after normalizing both sides. Every other report code accepts a
                        ' single label per list. The code test depends only on _reportCode, yet it
                        ' is evaluated for every row.
                        If App.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(29792)), ManifestKeyHolder.GetInt(412380) <> 0) = 0 OrElse (App.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(30039)), ManifestKeyHolder.GetInt(412384) <> 0) = 0 OrElse App.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(306243)), ManifestKeyHolder.GetInt(412388) <> 0) = 0) Then
                            ' A row whose label matches the entries of both lists lands in
                            ' debitRows and in creditRows.
                            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(rowNumber)))))), StringConverter2.AsString(ListAccess.GetItem(context.Strings, ManifestKeyHolder.GetInt(412392))), ManifestKeyHolder.GetInt(412396) <> 0) = ManifestKeyHolder.GetInt(412400) Or App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(rowNumber)))))), StringConverter2.AsString(ListAccess.GetItem(context.Strings, ManifestKeyHolder.GetInt(412404))), ManifestKeyHolder.GetInt(412408) <> 0) = ManifestKeyHolder.GetInt(412412) Then
                                ListItemAdder.AddItem(debitRows, rowNumber)
                                ListItemAdder.AddItem(balanceRows, rowNumber)
                            End If
                            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(rowNumber)))))), StringConverter2.AsString(ListAccess.GetItem(context.Strings, ManifestKeyHolder.GetInt(412416))), ManifestKeyHolder.GetInt(412420) <> 0) = ManifestKeyHolder.GetInt(412424) Or App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(rowNumber)))))), StringConverter2.AsString(ListAccess.GetItem(context.Strings, ManifestKeyHolder.GetInt(412428))), ManifestKeyHolder.GetInt(412432) <> 0) = ManifestKeyHolder.GetInt(412436) Then
                                ListItemAdder.AddItem(creditRows, rowNumber)
                            End If
                        Else
                            ' For other report codes one label per list decides the row, tested by
                            ' plain equality of the cleaned cell text with the list entry.
                            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(rowNumber)))))), StringConverter2.AsString(ListAccess.GetItem(context.Strings, ManifestKeyHolder.GetInt(412440))), ManifestKeyHolder.GetInt(412444) <> 0) = 0 Then
                                ListItemAdder.AddItem(debitRows, rowNumber)
                                ListItemAdder.AddItem(balanceRows, rowNumber)
                            End If
                            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(rowNumber)))))), StringConverter2.AsString(ListAccess.GetItem(context.Strings, ManifestKeyHolder.GetInt(412448))), ManifestKeyHolder.GetInt(412452) <> 0) = 0 Then
                                ListItemAdder.AddItem(creditRows, rowNumber)
                            End If
                        End If
                    Next

                ElseIf ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = ManifestKeyHolder.GetInt(412460) Then
                    ' For the second year choice, balanceRows records the credit rows instead. The
                    ' balance loop below therefore walks credit positions.
                    year = CInt(IntegerConverter.Round(NumberConverter.Format(AppSettings.DefaultDateFormat)))
                    Dim parts As String() = New String(ManifestKeyHolder.GetInt(412464) - 1) {}
                    parts(ManifestKeyHolder.GetInt(412468)) = ManifestDataHolder.GetString2(494909)
                    parts(ManifestKeyHolder.GetInt(412472)) = IndexBoxer.ToText(ComboValue)
                    parts(ManifestKeyHolder.GetInt(412476)) = ManifestDataHolder.GetString2(501354)
                    parts(ManifestKeyHolder.GetInt(412480)) = SessionState.ToStr(_reportCode)
                    parts(ManifestKeyHolder.GetInt(412484)) = ManifestDataHolder.GetString2(501385)
                    parts(ManifestKeyHolder.GetInt(412488)) = IndexBoxer.ToText(year)
                    _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ArrayJoiner.JoinValues(parts), AppSettings.LastMessage, ds, ManifestDataHolder.GetString2(19943))

                    position = RangeStartPositionReader.GetStart(_selectedRange)
                    Dim firstRow As Integer = PositionRowReader.GetRow(position) + ManifestKeyHolder.GetInt(412492)
                    position = RangeCornerReader.GetEnd(_selectedRange)
                    For rowNumber As Integer = firstRow To PositionRowReader.GetRow(position) + ManifestKeyHolder.GetInt(412496) Step ManifestKeyHolder.GetInt(412576)
                        If App.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(29792)), ManifestKeyHolder.GetInt(412500) <> 0) = 0 OrElse (App.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(30039)), ManifestKeyHolder.GetInt(412504) <> 0) = 0 OrElse App.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(306243)), ManifestKeyHolder.GetInt(412508) <> 0) = 0) Then
                            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(rowNumber)))))), StringConverter2.AsString(ListAccess.GetItem(context.Strings, ManifestKeyHolder.GetInt(412512))), ManifestKeyHolder.GetInt(412516) <> 0) = ManifestKeyHolder.GetInt(412520) Or App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(rowNumber)))))), StringConverter2.AsString(ListAccess.GetItem(context.Strings, ManifestKeyHolder.GetInt(412524))), ManifestKeyHolder.GetInt(412528) <> 0) = ManifestKeyHolder.GetInt(412532) Then
                                ListItemAdder.AddItem(debitRows, rowNumber)
                            End If
                            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(rowNumber)))))), StringConverter2.AsString(ListAccess.GetItem(context.Strings, ManifestKeyHolder.GetInt(412536))), ManifestKeyHolder.GetInt(412540) <> 0) = ManifestKeyHolder.GetInt(412544) Or App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(rowNumber)))))), StringConverter2.AsString(ListAccess.GetItem(context.Strings, ManifestKeyHolder.GetInt(412548))), ManifestKeyHolder.GetInt(412552) <> 0) = ManifestKeyHolder.GetInt(412556) Then
                                ListItemAdder.AddItem(creditRows, rowNumber)
                                ListItemAdder.AddItem(balanceRows, rowNumber)
                            End If
                        Else
                            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(rowNumber)))))), StringConverter2.AsString(ListAccess.GetItem(context.Strings, ManifestKeyHolder.GetInt(412560))), ManifestKeyHolder.GetInt(412564) <> 0) = 0 Then
                                ListItemAdder.AddItem(debitRows, rowNumber)
                            End If
                            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(rowNumber)))))), StringConverter2.AsString(ListAccess.GetItem(context.Strings, ManifestKeyHolder.GetInt(412568))), ManifestKeyHolder.GetInt(412572) <> 0) = 0 Then
                                ListItemAdder.AddItem(creditRows, rowNumber)
                                ListItemAdder.AddItem(balanceRows, rowNumber)
                            End If
                        End If
                    Next
                Else
                    ' An unhandled year index leaves before any column is scanned or any server
                    ' amount is gathered.
                    Exit Try
                End If

                Dim letter As Char
                ' Each column from a stored start to the selection's last column is turned into a
                ' name. Server amounts are then gathered for every debit or credit row in that
                ' column.
                For columnIndex As Integer = ManifestKeyHolder.GetInt(412580) To RangeEndColumnReader.GetEndColumn(_selectedRange) Step ManifestKeyHolder.GetInt(412688)
                    ' Column names come from character codes. Indexes up to a stored limit give
                    ' one character offset from a stored base. Larger indexes give a fixed leading
                    ' character plus a second character counted past the limit, so names continue
                    ' in sequence beyond the single-character range.
                    If columnIndex <= ManifestKeyHolder.GetInt(412584) Then
                        letter = CharConverter.ToChar(ManifestKeyHolder.GetInt(412588) + columnIndex)
                        columnLetter = CharToString.Convert(letter)
                    Else
                        letter = CharConverter.ToChar(ManifestKeyHolder.GetInt(412592))
                        Dim prefix As String = CharToString.Convert(letter)
                        letter = CharConverter.ToChar(ManifestKeyHolder.GetInt(412596) + (columnIndex - ManifestKeyHolder.GetInt(412600)))
                        columnLetter = FilterBuilder.BuildFilter(prefix, CharToString.Convert(letter))
                    End If

                    ' Index 0 gathers amounts for debit rows, and the other choice gathers them
                    ' for credit rows.
                    If ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = 0 Then
                        For debitIndex As Integer = ManifestKeyHolder.GetInt(412608) To LedgerRowCounter.Count(debitRows) - ManifestKeyHolder.GetInt(412604) Step ManifestKeyHolder.GetInt(412640)
                            ' Server rows are matched only while the count taken from ds.Tables
                            ' exceeds a stored minimum, so an empty result skips the lookup.
                            If RowCounter.Count(DataSetAccessor.GetTables(ds)) > ManifestKeyHolder.GetInt(412612) Then
                                Dim matchRows As DataRow() = RowSelector.SelectRows(TableLookup.GetTable(DataSetAccessor.GetTables(ds), ManifestDataHolder.GetString2(19943)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(494995), SessionState.ToStr(OperatorId), ManifestDataHolder.GetString2(12688)), ManifestDataHolder.GetString2(27591))
                                For Each reportRow As DataRow In matchRows
                                    Dim key As String = StringConverter.ToText(HashLookup.GetValue(_cellMap, ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(reportRow, ManifestDataHolder.GetString2(135666)))))
                                    If key IsNot Nothing Then
                                        ' Here the key must equal the column name joined with the
                                        ' listed row, and amounts at or below the stored threshold
                                        ' are dropped. No Exit For follows, so every qualifying
                                        ' server row is added.
                                        If App.StringComparer.CompareString(StringConverter2.AsString(key), StringConverter2.AsString(FilterBuilder.BuildFilter(columnLetter, IndexFormatter.ToText(RowListReader.GetItem(debitRows, debitIndex)))), ManifestKeyHolder.GetInt(412620) <> 0) = ManifestKeyHolder.GetInt(412624) And NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(reportRow, ManifestDataHolder.GetString2(21383))))) > ManifestKeyHolder.GetConstant(412628) Then
                                            amount = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(reportRow, ManifestDataHolder.GetString2(21383)))))
                                            HashAdder.AddEntry(_cellMap2, StringConverter2.AsString(key), DoubleBoxer.Box(amount))
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    ElseIf ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = ManifestKeyHolder.GetInt(412644) Then
                        ' This branch mirrors the debit loop over creditRows for the second year
                        ' choice.
                        For creditIndex As Integer = ManifestKeyHolder.GetInt(412652) To LedgerRowCounter.Count(creditRows) - ManifestKeyHolder.GetInt(412648) Step ManifestKeyHolder.GetInt(412684)
                            If RowCounter.Count(DataSetAccessor.GetTables(ds)) > ManifestKeyHolder.GetInt(412656) Then
                                Dim matchRows As DataRow() = RowSelector.SelectRows(TableLookup.GetTable(DataSetAccessor.GetTables(ds), ManifestDataHolder.GetString2(19943)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(494995), SessionState.ToStr(OperatorId), ManifestDataHolder.GetString2(12688)), ManifestDataHolder.GetString2(27591))
                                For Each reportRow As DataRow In matchRows
                                    Dim key As String = StringConverter.ToText(HashLookup.GetValue(_cellMap, ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(reportRow, ManifestDataHolder.GetString2(135666)))))
                                    If key IsNot Nothing Then
                                        If App.StringComparer.CompareString(StringConverter2.AsString(key), StringConverter2.AsString(FilterBuilder.BuildFilter(columnLetter, IndexFormatter.ToText(RowListReader.GetItem(creditRows, creditIndex)))), ManifestKeyHolder.GetInt(412664) <> 0) = ManifestKeyHolder.GetInt(412668) And NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(reportRow, ManifestDataHolder.GetString2(21383))))) > ManifestKeyHolder.GetConstant(412672) Then
                                            amount = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(reportRow, ManifestDataHolder.GetString2(21383)))))
                                            HashAdder.AddEntry(_cellMap2, StringConverter2.AsString(key), DoubleBoxer.Box(amount))
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next

                ' The gathered keys are snapshotted for the comparison loops, which only read
                ' _cellMap2.
                balanceKeys = MapKeysReader.GetKeys(_cellMap2)
                offset = ManifestKeyHolder.GetInt(412692)
                ' When the selection's last column equals a stored value, one stored offset
                ' applies; otherwise another one does. The result shortens the column range of the
                ' comparison loop.
                If DoubleConverter.ToDouble(RangeEndColumnReader.GetEndColumn(_selectedRange)) = ManifestKeyHolder.GetConstant(412696) Then
                    offset = ManifestKeyHolder.GetInt(412704)
                Else
                    offset = ManifestKeyHolder.GetInt(412708)
                End If

                ' Entries at the same position in debitRows and creditRows form a pair. For index
                ' 0 the debit address selects the server amount and the paired credit cell is
                ' read; the other choice reverses the roles. The loop relies on both lists having
                ' an entry at every balanceIndex.
                For balanceIndex As Integer = ManifestKeyHolder.GetInt(412716) To LedgerRowCounter.Count(balanceRows) - ManifestKeyHolder.GetInt(412712) Step ManifestKeyHolder.GetInt(412768)
                    ' Column names are rebuilt with the same character-code rule used while
                    ' gathering amounts, so keys line up with the stored addresses.
                    For columnIndex As Integer = ManifestKeyHolder.GetInt(412720) To RangeEndColumnReader.GetEndColumn(_selectedRange) - offset Step ManifestKeyHolder.GetInt(412764)
                        If columnIndex <= ManifestKeyHolder.GetInt(412724) Then
                            letter = CharConverter.ToChar(ManifestKeyHolder.GetInt(412728) + columnIndex)
                            columnLetter = CharToString.Convert(letter)
                        Else
                            letter = CharConverter.ToChar(ManifestKeyHolder.GetInt(412732))
                            Dim prefix As String = CharToString.Convert(letter)
                            letter = CharConverter.ToChar(ManifestKeyHolder.GetInt(412736) + (columnIndex - ManifestKeyHolder.GetInt(412740)))
                            columnLetter = FilterBuilder.BuildFilter(prefix, CharToString.Convert(letter))
                        End If

                        For Each mapKey As String In balanceKeys
                            If ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = 0 Then
                                ' Only the map key equal to the debit address for this column and
                                ' pair goes further.
                                If App.StringComparer.CompareString(StringConverter2.AsString(FilterBuilder.BuildFilter(columnLetter, IndexFormatter.ToText(RowListReader.GetItem(debitRows, balanceIndex)))), StringConverter2.AsString(mapKey), ManifestKeyHolder.GetInt(412744) <> 0) = 0 Then
                                    ' Empty paired cells are skipped, so they are neither reset
                                    ' nor queued.
                                    If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnLetter, IndexFormatter.ToText(RowListReader.GetItem(creditRows, balanceIndex))))))), "", ManifestKeyHolder.GetInt(412748) <> 0) <> 0 Then
                                        ' Matching amounts reset an alert-colored credit cell to
                                        ' the default color and end the key loop.
                                        If NumberConverter.Format(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnLetter, IndexFormatter.ToText(RowListReader.GetItem(creditRows, balanceIndex))))))) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(HashLookup.GetValue(_cellMap2, mapKey)))) Then
                                            If BackColorMatcher.Matches(CellStyleColorReader.GetBackColor(CellStyleReader.GetStyle(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnLetter, IndexFormatter.ToText(RowListReader.GetItem(creditRows, balanceIndex)))))), AlertStyle.GetColor()) Then
                                                StyleBackColorSetter.SetBackColor(CellStyleReader.GetStyle(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnLetter, IndexFormatter.ToText(RowListReader.GetItem(creditRows, balanceIndex))))), GridSolidColorMaker.ToSolidColor(ColorFactory3.CreateDefault()))
                                            End If
                                            Exit For
                                        End If
                                        ' Differing amounts queue the credit cell only when its
                                        ' background is _autoColour, so cells carrying other
                                        ' colors are left untouched.
                                        If ColorEqualityChecker.ColorEquals(CellStyleColorReader.GetBackColor(CellStyleReader.GetStyle(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnLetter, IndexFormatter.ToText(RowListReader.GetItem(creditRows, balanceIndex)))))), SolidColorConverter.ToGraphicsColor(ArgbColorFactory.GetColour(_autoColour))) Then
                                            ListIndexer.Add(_collectedItems, FilterBuilder.BuildFilter(columnLetter, IndexFormatter.ToText(RowListReader.GetItem(creditRows, balanceIndex))))
                                        End If
                                    End If
                                End If
                            ElseIf ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = ManifestKeyHolder.GetInt(412752) Then
                                ' The mirrored branch reads the paired debit cell and resets a
                                ' matching alert-colored one to _autoColour rather than the
                                ' default.
                                If App.StringComparer.CompareString(StringConverter2.AsString(FilterBuilder.BuildFilter(columnLetter, IndexFormatter.ToText(RowListReader.GetItem(creditRows, balanceIndex)))), StringConverter2.AsString(mapKey), ManifestKeyHolder.GetInt(412756) <> 0) = 0 Then
                                    If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnLetter, IndexFormatter.ToText(RowListReader.GetItem(debitRows, balanceIndex))))))), "", ManifestKeyHolder.GetInt(412760) <> 0) <> 0 Then
                                        If NumberConverter.Format(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnLetter, IndexFormatter.ToText(RowListReader.GetItem(debitRows, balanceIndex))))))) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(HashLookup.GetValue(_cellMap2, mapKey)))) Then
                                            If BackColorMatcher.Matches(CellStyleColorReader.GetBackColor(CellStyleReader.GetStyle(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnLetter, IndexFormatter.ToText(RowListReader.GetItem(debitRows, balanceIndex)))))), AlertStyle.GetColor()) Then
                                                StyleBackColorSetter.SetBackColor(CellStyleReader.GetStyle(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnLetter, IndexFormatter.ToText(RowListReader.GetItem(debitRows, balanceIndex))))), GridSolidColorMaker.ToSolidColor(SolidColorConverter.ToGraphicsColor(ArgbColorFactory.GetColour(_autoColour))))
                                            End If
                                            Exit For
                                        End If
                                        ' Here any non-empty differing debit cell is queued, with
                                        ' no background check.
                                        ListIndexer.Add(_collectedItems, FilterBuilder.BuildFilter(columnLetter, IndexFormatter.ToText(RowListReader.GetItem(debitRows, balanceIndex))))
                                    End If
                                End If
                            End If
                        Next
                    Next
                Next

            ElseIf _viewMode = ManifestKeyHolder.GetInt(412772) Then
                ' The third layout finds two anchor addresses by searching the sheet for two
                ' entries of the report's label list. Both anchors are later joined with indexes
                ' or text to build the addresses that are read and written.
                Dim firstAddress As Object = FindCellAddressByText(ListAccess.GetItem(context.Strings, ManifestKeyHolder.GetInt(412776)))
                Dim secondAddress As Object = FindCellAddressByText(ListAccess.GetItem(context.Strings, ManifestKeyHolder.GetInt(412780)))

                ' This layout's query is built by FilterBuilder2 from the report code and the year
                ' only; ComboValue is not part of it.
                If ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = 0 Then
                    year = CInt(IntegerConverter.Round(NumberConverter.Format(AppSettings.DefaultNumberFormat)))
                    _remoteServer.GetDataSet(AppSettings.ReportSubtitle, FilterBuilder2.Build(ManifestDataHolder.GetString2(494728), SessionState.ToStr(_reportCode), ManifestDataHolder.GetString2(494813), IndexBoxer.ToText(year)), AppSettings.LastMessage, ds, ManifestDataHolder.GetString2(19943))
                ElseIf ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = ManifestKeyHolder.GetInt(412784) Then
                    year = CInt(IntegerConverter.Round(NumberConverter.Format(AppSettings.DefaultDateFormat)))
                    _remoteServer.GetDataSet(AppSettings.ReportSubtitle, FilterBuilder2.Build(ManifestDataHolder.GetString2(494728), SessionState.ToStr(_reportCode), ManifestDataHolder.GetString2(494813), IndexBoxer.ToText(year)), AppSettings.LastMessage, ds, ManifestDataHolder.GetString2(19943))
                Else
                    ' An unhandled year index leaves before the anchors are used.
                    Exit Try
                End If

                ' Server rows are read only while the count taken from ds.Tables exceeds a stored
                ' minimum.
                If RowCounter.Count(DataSetAccessor.GetTables(ds)) > ManifestKeyHolder.GetInt(412788) Then
                    ' The OperatorId filter here is built from a different stored expression than
                    ' in the other two layouts.
                    Dim addressRows As DataRow() = RowSelector.SelectRows(TableLookup.GetTable(DataSetAccessor.GetTables(ds), ManifestDataHolder.GetString2(19943)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(494840), SessionState.ToStr(OperatorId), ManifestDataHolder.GetString2(12688)), ManifestDataHolder.GetString2(27591))
                    For Each reportRow As DataRow In addressRows
                        Dim address As String = StringConverter.ToText(RowFieldReader.GetColumnValue(reportRow, ManifestDataHolder.GetString2(135666)))
                        ' Two parts are cut from each row's code. The text after one marker,
                        ' shifted by a stored amount, becomes the lookup text. The text between a
                        ' stored start and a second marker is parsed as an integer offset.
                        Dim suffix As String = StringSlicer.Substring(address, IndexFinder.IndexOf(address, ManifestDataHolder.GetString2(12799)) + ManifestKeyHolder.GetInt(412796))
                        Dim offsetIndex As Integer = CodeConverter.ToInteger(SubstringExtractor.Substring(address, ManifestKeyHolder.GetInt(412800), IndexFinder.IndexOf(address, ManifestDataHolder.GetString2(44174))))
                        ' The lookup text is normalized before searching _cellMap; codes that map
                        ' to nothing are skipped.
                        Dim mappedKey As String = StringConverter.ToText(HashLookup.GetValue(_cellMap, TextNormalizer.Normalize(suffix)))
                        If mappedKey IsNot Nothing Then
                            If ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = 0 Then
                                ' For index 0 a row is accepted when the mapped key equals a
                                ' member read late-bound from the second anchor joined with stored
                                ' text. The amount's equality test against a stored constant,
                                ' turned into 1 or 0, must also equal a stored value.
                                If BoolConverter2.ToBoolean(BoolPairOperator.AndObject(ValueEqualityChecker.EqualsObject(StringConverter2.AsString(mappedKey), MemberInvoker2.InvokeSheetMember(StringJoiner2.Join(secondAddress, ManifestDataHolder.GetString2(12221)), Nothing, ManifestDataHolder.GetString2(101125), New Object(ManifestKeyHolder.GetInt(412804) - 1) {}, Nothing, Nothing, Nothing), ManifestKeyHolder.GetInt(412808) <> 0), (If(NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(reportRow, ManifestDataHolder.GetString2(21383))))) = ManifestKeyHolder.GetConstant(412812), 1, 0) = ManifestKeyHolder.GetInt(412820)))) Then
                                    amount = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(reportRow, ManifestDataHolder.GetString2(21383)))))
                                    ' The amount is stored under the second anchor joined with
                                    ' offsetIndex plus a stored shift, which forms the address
                                    ' probed by the setIndex loop below.
                                    HashAdder.AddEntry(_cellMap2, StringJoiner2.Join(secondAddress, offsetIndex + ManifestKeyHolder.GetInt(412824)), DoubleBoxer.Box(amount))
                                End If
                            ElseIf ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = ManifestKeyHolder.GetInt(412828) Then
                                ' The other year choice applies the same rule to the first anchor.
                                If BoolConverter2.ToBoolean(BoolPairOperator.AndObject(ValueEqualityChecker.EqualsObject(StringConverter2.AsString(mappedKey), MemberInvoker2.InvokeSheetMember(StringJoiner2.Join(firstAddress, ManifestDataHolder.GetString2(12221)), Nothing, ManifestDataHolder.GetString2(101125), New Object(ManifestKeyHolder.GetInt(412832) - 1) {}, Nothing, Nothing, Nothing), ManifestKeyHolder.GetInt(412836) <> 0), (If(NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(reportRow, ManifestDataHolder.GetString2(21383))))) = ManifestKeyHolder.GetConstant(412840), 1, 0) = ManifestKeyHolder.GetInt(412848)))) Then
                                    amount = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(reportRow, ManifestDataHolder.GetString2(21383)))))
                                    HashAdder.AddEntry(_cellMap2, StringJoiner2.Join(firstAddress, offsetIndex + ManifestKeyHolder.GetInt(412852)), DoubleBoxer.Box(amount))
                                End If
                            End If
                        End If
                    Next
                End If

                Dim addressKeys As ICollection = MapKeysReader.GetKeys(_cellMap2)
                ' The comparison covers a fixed span of indexes given by stored bounds, not the
                ' selection, and checks every stored key at each index.
                For setIndex As Integer = ManifestKeyHolder.GetInt(412860) To ManifestKeyHolder.GetInt(413000) Step ManifestKeyHolder.GetInt(412996)
                    For Each mapKey As String In addressKeys
                        If ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = 0 Then
                            ' A member read from the second anchor joined with setIndex must equal
                            ' the key. The cell at the first anchor and the same index is then
                            ' fetched from the worksheet's cells by late-bound calls.
                            If ConditionalEqualityChecker.IsEqual(MemberInvoker2.InvokeSheetMember(StringJoiner2.Join(secondAddress, setIndex), Nothing, ManifestDataHolder.GetString2(131201), New Object(ManifestKeyHolder.GetInt(412864) - 1) {}, Nothing, Nothing, Nothing), StringConverter2.AsString(mapKey), ManifestKeyHolder.GetInt(412868) <> 0) Then
                                Dim contentArgs As Object() = New Object(ManifestKeyHolder.GetInt(412872) - 1) {}
                                contentArgs(ManifestKeyHolder.GetInt(412876)) = StringJoiner2.Join(firstAddress, setIndex)
                                ' Empty content is skipped, so that cell is neither reset nor
                                ' queued.
                                If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(MemberInvoker2.InvokeSheetMember(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), Nothing, ManifestDataHolder.GetString2(334167), contentArgs, Nothing, Nothing, Nothing), Nothing, ManifestDataHolder.GetString2(501448), New Object(ManifestKeyHolder.GetInt(412880) - 1) {}, Nothing, Nothing, Nothing)))), "", ManifestKeyHolder.GetInt(412884) <> 0) <> 0 Then
                                    Dim valueArgs As Object() = New Object(ManifestKeyHolder.GetInt(412888) - 1) {}
                                    valueArgs(ManifestKeyHolder.GetInt(412892)) = StringJoiner2.Join(firstAddress, setIndex)
                                    ' Non-empty content equal to the stored amount resets the
                                    ' cell's color member to the default. Unlike the other
                                    ' layouts, there is no prior check for the alert color.
                                    If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(MemberInvoker2.InvokeSheetMember(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), Nothing, ManifestDataHolder.GetString2(334167), valueArgs, Nothing, Nothing, Nothing), Nothing, ManifestDataHolder.GetString2(501448), New Object(ManifestKeyHolder.GetInt(412896) - 1) {}, Nothing, Nothing, Nothing)))) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(HashLookup.GetValue(_cellMap2, mapKey)))) Then
                                        Dim styleArgs As Object() = New Object(ManifestKeyHolder.GetInt(412900) - 1) {}
                                        styleArgs(ManifestKeyHolder.GetInt(412904)) = StringJoiner2.Join(firstAddress, setIndex)
                                        Dim cellStyle As Object = MemberInvoker2.InvokeSheetMember(MemberInvoker2.InvokeSheetMember(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), Nothing, ManifestDataHolder.GetString2(334167), styleArgs, Nothing, Nothing, Nothing), Nothing, ManifestDataHolder.GetString2(377285), New Object(ManifestKeyHolder.GetInt(412908) - 1) {}, Nothing, Nothing, Nothing)
                                        Dim colorArgs As Object() = New Object(ManifestKeyHolder.GetInt(412912) - 1) {}
                                        colorArgs(ManifestKeyHolder.GetInt(412916)) = ColorFactory3.CreateDefault()
                                        LateComplexSetter.Invoke(cellStyle, Nothing, ManifestDataHolder.GetString2(497473), colorArgs, Nothing, Nothing, ManifestKeyHolder.GetInt(412920) <> 0, ManifestKeyHolder.GetInt(412924) <> 0)
                                        ' Leaving the key loop after a match keeps an agreeing
                                        ' cell out of the queue.
                                        Exit For
                                    End If
                                    ' A non-empty cell whose value differs from the stored amount
                                    ' is queued under its first-anchor address.
                                    ListIndexer.Add(_collectedItems, StringJoiner2.Join(firstAddress, setIndex))
                                End If
                            End If
                        ElseIf ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = ManifestKeyHolder.GetInt(412928) Then
                            ' The mirrored branch probes the first anchor, reads and writes cells
                            ' at the second anchor, and resets matches to _autoColour.
                            If ConditionalEqualityChecker.IsEqual(MemberInvoker2.InvokeSheetMember(StringJoiner2.Join(firstAddress, setIndex), Nothing, ManifestDataHolder.GetString2(131201), New Object(ManifestKeyHolder.GetInt(412932) - 1) {}, Nothing, Nothing, Nothing), StringConverter2.AsString(mapKey), ManifestKeyHolder.GetInt(412936) <> 0) Then
                                Dim contentArgs As Object() = New Object(ManifestKeyHolder.GetInt(412940) - 1) {}
                                contentArgs(ManifestKeyHolder.GetInt(412944)) = StringJoiner2.Join(secondAddress, setIndex)
                                If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(MemberInvoker2.InvokeSheetMember(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), Nothing, ManifestDataHolder.GetString2(334167), contentArgs, Nothing, Nothing, Nothing), Nothing, ManifestDataHolder.GetString2(501448), New Object(ManifestKeyHolder.GetInt(412948) - 1) {}, Nothing, Nothing, Nothing)))), "", ManifestKeyHolder.GetInt(412952) <> 0) <> 0 Then
                                    Dim valueArgs As Object() = New Object(ManifestKeyHolder.GetInt(412956) - 1) {}
                                    valueArgs(ManifestKeyHolder.GetInt(412960)) = StringJoiner2.Join(secondAddress, setIndex)
                                    If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(MemberInvoker2.InvokeSheetMember(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), Nothing, ManifestDataHolder.GetString2(334167), valueArgs, Nothing, Nothing, Nothing), Nothing, ManifestDataHolder.GetString2(501448), New Object(ManifestKeyHolder.GetInt(412964) - 1) {}, Nothing, Nothing, Nothing)))) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(HashLookup.GetValue(_cellMap2, mapKey)))) Then
                                        Dim styleArgs As Object() = New Object(ManifestKeyHolder.GetInt(412968) - 1) {}
                                        styleArgs(ManifestKeyHolder.GetInt(412972)) = StringJoiner2.Join(secondAddress, setIndex)
                                        Dim cellStyle As Object = MemberInvoker2.InvokeSheetMember(MemberInvoker2.InvokeSheetMember(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), Nothing, ManifestDataHolder.GetString2(334167), styleArgs, Nothing, Nothing, Nothing), Nothing, ManifestDataHolder.GetString2(377285), New Object(ManifestKeyHolder.GetInt(412976) - 1) {}, Nothing, Nothing, Nothing)
                                        Dim colorArgs As Object() = New Object(ManifestKeyHolder.GetInt(412980) - 1) {}
                                        colorArgs(ManifestKeyHolder.GetInt(412984)) = SolidColorConverter.ToGraphicsColor(ArgbColorFactory.GetColour(_autoColour))
                                        LateComplexSetter.Invoke(cellStyle, Nothing, ManifestDataHolder.GetString2(497473), colorArgs, Nothing, Nothing, ManifestKeyHolder.GetInt(412988) <> 0, ManifestKeyHolder.GetInt(412992) <> 0)
                                        Exit For
                                    End If
                                    ListIndexer.Add(_collectedItems, StringJoiner2.Join(secondAddress, setIndex))
                                End If
                            End If
                        End If
                    Next
                Next
            End If

            ' Queued addresses are painted only after every comparison has finished. Painting runs
            ' only when the queue count exceeds a stored minimum, and only then is result changed.
            If ListCounter.Count(_collectedItems) > ManifestKeyHolder.GetInt(413004) Then
                For itemIndex As Integer = ManifestKeyHolder.GetInt(413012) To ListCounter.Count(_collectedItems) - ManifestKeyHolder.GetInt(413008) Step ManifestKeyHolder.GetInt(413064)
                    Dim cellArgs As Object() = New Object(ManifestKeyHolder.GetInt(413016) - 1) {}
                    cellArgs(ManifestKeyHolder.GetInt(413020)) = IndexedItemReader.GetItem(_collectedItems, itemIndex)
                    ' copyBack reports whether the late-bound call wrote back into its argument.
                    ' When the flag comes back set, the queued entry is replaced with the value
                    ' left in cellArgs.
                    Dim copyBack As Boolean() = New Boolean(ManifestKeyHolder.GetInt(413024) - 1) {}
                    copyBack(ManifestKeyHolder.GetInt(413028)) = ManifestKeyHolder.GetInt(413032) <> 0
                    ' Each queued address is resolved to a cell of the current worksheet by a
                    ' late-bound call.
                    Dim sheetCell As Object = MemberInvoker2.InvokeSheetMember(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), Nothing, ManifestDataHolder.GetString2(334167), cellArgs, Nothing, Nothing, copyBack)
                    If copyBack(ManifestKeyHolder.GetInt(413036)) Then
                        IndexedItemWriter.SetItem(_collectedItems, itemIndex, ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(cellArgs(ManifestKeyHolder.GetInt(413040)))))
                    End If
                    ' The color member of the object read from the cell is set late-bound to
                    ' AlertStyle.GetColor(). This is the same color the comparison loops test
                    ' before clearing, so a later call can reset these cells once they agree with
                    ' the server.
                    Dim cellStyle As Object = MemberInvoker2.InvokeSheetMember(sheetCell, Nothing, ManifestDataHolder.GetString2(377285), New Object(ManifestKeyHolder.GetInt(413044) - 1) {}, Nothing, Nothing, Nothing)
                    Dim colorArgs As Object() = New Object(ManifestKeyHolder.GetInt(413048) - 1) {}
                    colorArgs(ManifestKeyHolder.GetInt(413052)) = AlertStyle.GetColor()
                    LateComplexSetter.Invoke(cellStyle, Nothing, ManifestDataHolder.GetString2(497473), colorArgs, Nothing, Nothing, ManifestKeyHolder.GetInt(413056) <> 0, ManifestKeyHolder.GetInt(413060) <> 0)
                Next
                ' result changes only here, after at least one pass of painting.
                result = ManifestKeyHolder.GetInt(413068) <> 0
            End If

        Catch ex As Exception
            ' Any exception raised inside the Try is reported with a stored prefix and the
            ' formatted message. This includes failed server calls, failed late-bound member
            ' access and list reads past the end. result keeps the value it held at the moment of
            ' failure.
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(501471), ExceptionFormatter.FormatMessage(ex)))
        End Try
        ' Returns either the starting flag or the flag set after painting.
        Return result
    End Function

End Class
