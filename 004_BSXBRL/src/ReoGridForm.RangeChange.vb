' Handles a range event on the ReoGrid sheet hosted in this docking form. It reapplies cell
' formatting first. Then, only while _isDirty is set, it copies the event cell's content into
' matching cells of _selectedRange, and walks the cells of the event's range to update totals,
' post status text or process each cell. The copy step picks one of six report keys by comparing
' the normalized _reportCode, and within each report picks a path by _viewMode. RangeArgsScope
' carries the event arguments so that its RangeFilter methods can choose the target cells. Sheet,
' cell, range and comparison work goes through accessor objects on App, and the numbers in the
' App.ManifestKeyHolder and App.ManifestDataHolder calls are arguments to those holders; the
' flags, counts, colors and keys the code acts on are what the holders return.
Imports unvell.ReoGrid
Imports unvell.ReoGrid.Events
Imports unvell.ReoGrid.Graphics

Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Runs the whole update for one range event and returns nothing. Its effects are the writes to
    ''' target cells, the changes to _isDirty and HasChanges, the calls to UpdateRowTotals,
    ''' SumMatchingCells and ProcessCell, the status text and the selection move at the end. No
    ''' statement follows the two Return statements inside the handler, so they end the event
    ''' without skipping any later work.
    ''' </summary>
    Private Sub ApplyToCell(ByVal sender As Object, ByVal e As RangeEventArgs)
        Dim scope As RangeArgsScope = Nothing
        scope = New RangeArgsScope(scope)
        ' The event args are stored on the scope object so that the RangeFilter1 to RangeFilter12
        ' methods, passed as LINQ predicates below, can read the same range. Every later range
        ' lookup in this handler reads scope.RangeArgs instead of e.
        scope.RangeArgs = e
        ' This runs before the _isDirty test, so formatting is reapplied on every event, including
        ' events that arrive while _isDirty is False.
        ApplyCellFormatting()
        ' One position variable serves the whole handler. Each use reassigns it from
        ' scope.RangeArgs first, so no value carries over from one step to the next.
        Dim position As RangePosition
        ' Copying, totals and the selection move happen only while _isDirty is True. The copy
        ' loops reassign _isDirty around each write, so any range event raised during a write sees
        ' the value the loop set just before it.
        If _isDirty Then
            ' HasChanges is assigned from a manifest flag on every event that passes the _isDirty
            ' test. This happens before any report key is compared, so it takes effect even when
            ' no key matches or the copy throws.
            HasChanges = App.ManifestKeyHolder.GetInt(403808) <> 0
            ' The Catch is empty, so any exception in the copy step is dropped, such as a cast to
            ' ElementNode that fails or an index outside the list. The totals and selection step
            ' after End Try still runs for the same event.
            Try
                ' The six branches compare the normalized _reportCode with six report keys, each
                ' passed through NormalizeKey. CompareString yields 0 on a match, and its third
                ' argument comes from a manifest flag. The branches are tested in order and only
                ' the first match runs, so at most one report's copy happens per event.
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(_reportCode), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(29074)), App.ManifestKeyHolder.GetInt(403812) <> 0) = 0 Then
                    ' For this report, _viewMode 0 checks the element name held in the event
                    ' cell's data. The ElseIf mode checks the text of a cell found by address. Any
                    ' other _viewMode skips copying, but it still reaches the totals step.
                    If _viewMode = 0 Then
                        ' The cells come from the worksheet currently shown in ReoGridControl1,
                        ' read again on each event rather than cached.
                        Dim cells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                        ' The source row and column both come from the event range, so the cell
                        ' checked is the one the event points at.
                        position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                        Dim row As Integer = App.RowIndexReader.GetRow(position)
                        position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                        ' GetData returns the cell's attached data object as Object. The two
                        ' indexing steps that follow are late bound, so a type mismatch shows up
                        ' only at run time, inside the Try.
                        Dim cellData As Object = App.CellDataAccessor.GetData(App.IndexedCellReader.GetCell(cells, row, App.PositionColumnReader.GetCol(position)))
                        ' In VB, Dim a(n - 1) creates n slots, so a manifest count of 2 would give
                        ' slots 0 and 1. One slot is then filled with a manifest value, and
                        ' InvokeGet uses the whole array as index arguments on the cell data.
                        Dim firstArgs(App.ManifestKeyHolder.GetInt(403816) - 1) As Object
                        firstArgs(App.ManifestKeyHolder.GetInt(403820)) = App.ManifestKeyHolder.GetInt(403824)
                        Dim firstValue As Object = App.LateIndexReader.InvokeGet(cellData, firstArgs, Nothing)
                        ' The first result is indexed again in the same way, and the second result
                        ' is expected to be an ElementNode.
                        Dim secondArgs(App.ManifestKeyHolder.GetInt(403828) - 1) As Object
                        secondArgs(App.ManifestKeyHolder.GetInt(403832)) = App.ManifestKeyHolder.GetInt(403836)
                        ' The copy runs only when the ElementNode's ElementName, after
                        ' TextConverter.Normalize and AsString, equals this report's element key
                        ' wrapped by AsText. If the indexed value is not an ElementNode, CType
                        ' throws and the Catch ends the copy step.
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextConverter.Normalize(CType(App.LateIndexReader.InvokeGet(firstValue, secondArgs, Nothing), ElementNode).ElementName)), App.StringConverter2.AsText(App.ManifestDataHolder.GetString2(491032)), App.ManifestKeyHolder.GetInt(403840) <> 0) = 0 Then
                            ' Targets are the cells of _selectedRange that scope.RangeFilter1
                            ' keeps. ToList fixes the list before any write starts, so writing a
                            ' cell cannot change which cells are visited.
                            Dim matched As List(Of Cell) = App.CellCollector.Collect(_selectedRange).Where(New Func(Of Cell, Boolean)(AddressOf scope.RangeFilter1)).Select(New Func(Of Cell, Cell)(AddressOf CellSelectorCache.Instance.PassThroughCell)).ToList()
                            ' VB evaluates For bounds once. The index runs from a manifest start
                            ' to the list count minus a manifest offset, in manifest steps. For
                            ' example, with a start of 0, an offset of 1 and a step of 1, a list
                            ' of 3 visits 0, 1 and 2, while an empty list gives an upper bound of
                            ' -1 and the body never runs.
                            For index As Integer = App.ManifestKeyHolder.GetInt(403848) To App.ListCounter3.Count(matched) - App.ManifestKeyHolder.GetInt(403844) Step App.ManifestKeyHolder.GetInt(403860)
                                ' _isDirty is set from one manifest flag before the write and from
                                ' another after it. Because the handler's outer test reads
                                ' _isDirty, the first value decides whether an event raised by
                                ' SetData copies again. The second value is what the next event
                                ' sees.
                                _isDirty = App.ManifestKeyHolder.GetInt(403852) <> 0
                                ' ItemAt reads by position in the fixed list, so the order of
                                ' targets is the order CellCollector and the filter produced.
                                Dim targetCell As Cell = App.CellListReader.ItemAt(matched, index)
                                ' The source cell is looked up again for each target from the
                                ' worksheet and the event range, rather than reusing the cell read
                                ' before the loop.
                                Dim sourceCells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                Dim sourceRow As Integer = App.RowIndexReader.GetRow(position)
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                ' The target receives the source's content as ReadContent returns
                                ' it at the moment of this write. For a source that is itself a
                                ' target, a later target gets the value just written to it.
                                App.CellDataWriter.SetData(targetCell, App.CellDataReader.ReadContent(App.IndexedCellReader.GetCell(sourceCells, sourceRow, App.PositionColumnReader.GetCol(position))))
                                _isDirty = App.ManifestKeyHolder.GetInt(403856) <> 0
                            Next
                        End If
                    ElseIf _viewMode = App.ManifestKeyHolder.GetInt(403864) Then
                        ' In the address mode the check cell is not the event cell. Its address is
                        ' built from a prefix text and a row number derived from the event row.
                        Dim cells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                        Dim addressPrefix As String = App.ManifestDataHolder.GetString2(43469)
                        position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                        ' IndexFormatter turns the event row plus a manifest offset into text, and
                        ' BuildFilter joins it to the prefix. For example, an event row of 4 and
                        ' an offset of 1 give the text 5. For this report the cell's content is
                        ' compared with the raw key, without TextNormalizer.
                        If App.StringComparer.CompareString(App.CellDataReader.ReadContent(App.AddressedCellReader.GetByAddress(cells, App.FilterBuilder.BuildFilter(addressPrefix, App.IndexFormatter.ToText(App.RowIndexReader.GetRow(position) + App.ManifestKeyHolder.GetInt(403868))))), App.ManifestDataHolder.GetString2(491032), App.ManifestKeyHolder.GetInt(403872) <> 0) = 0 Then
                            ' Each report and mode has its own RangeFilter method on the scope, so
                            ' the target cells can differ between branches while the copy loop
                            ' stays the same.
                            Dim matched As List(Of Cell) = App.CellCollector.Collect(_selectedRange).Where(New Func(Of Cell, Boolean)(AddressOf scope.RangeFilter2)).Select(New Func(Of Cell, Cell)(AddressOf CellSelectorCache.Instance.PassThroughCell)).ToList()
                            ' This loop copies the same way as the mode 0 loop, with its own
                            ' manifest bounds and step.
                            For index As Integer = App.ManifestKeyHolder.GetInt(403880) To App.ListCounter3.Count(matched) - App.ManifestKeyHolder.GetInt(403876) Step App.ManifestKeyHolder.GetInt(403892)
                                ' _isDirty is set before and after each write here too, with its
                                ' own pair of manifest flags.
                                _isDirty = App.ManifestKeyHolder.GetInt(403884) <> 0
                                Dim targetCell As Cell = App.CellListReader.ItemAt(matched, index)
                                Dim sourceCells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                Dim sourceRow As Integer = App.RowIndexReader.GetRow(position)
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                ' The source is the cell at the event row and column, not the
                                ' address-built check cell, so the check only gates the copy.
                                App.CellDataWriter.SetData(targetCell, App.CellDataReader.ReadContent(App.IndexedCellReader.GetCell(sourceCells, sourceRow, App.PositionColumnReader.GetCol(position))))
                                _isDirty = App.ManifestKeyHolder.GetInt(403888) <> 0
                            Next
                        End If
                    End If
                ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(_reportCode), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(491135)), App.ManifestKeyHolder.GetInt(403896) <> 0) = 0 Then
                    ' Apart from the report key, the element key and the RangeFilter3 and
                    ' RangeFilter4 predicates, this mode 0 path reads and copies as the first
                    ' report does.
                    If _viewMode = 0 Then
                        Dim cells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                        position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                        Dim row As Integer = App.RowIndexReader.GetRow(position)
                        position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                        Dim cellData As Object = App.CellDataAccessor.GetData(App.IndexedCellReader.GetCell(cells, row, App.PositionColumnReader.GetCol(position)))
                        Dim firstArgs(App.ManifestKeyHolder.GetInt(403900) - 1) As Object
                        firstArgs(App.ManifestKeyHolder.GetInt(403904)) = App.ManifestKeyHolder.GetInt(403908)
                        Dim firstValue As Object = App.LateIndexReader.InvokeGet(cellData, firstArgs, Nothing)
                        Dim secondArgs(App.ManifestKeyHolder.GetInt(403912) - 1) As Object
                        secondArgs(App.ManifestKeyHolder.GetInt(403916)) = App.ManifestKeyHolder.GetInt(403920)
                        ' Here the normalized ElementName is normalized once more with
                        ' TextNormalizer before it is compared with this report's element key.
                        If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.TextConverter.Normalize(CType(App.LateIndexReader.InvokeGet(firstValue, secondArgs, Nothing), ElementNode).ElementName))), App.StringConverter2.AsText(App.ManifestDataHolder.GetString2(491275)), App.ManifestKeyHolder.GetInt(403924) <> 0) = 0 Then
                            ' RangeFilter3 chooses the targets for this report and mode, and
                            ' ToList fixes them before the writes.
                            Dim matched As List(Of Cell) = App.CellCollector.Collect(_selectedRange).Where(New Func(Of Cell, Boolean)(AddressOf scope.RangeFilter3)).Select(New Func(Of Cell, Cell)(AddressOf CellSelectorCache.Instance.PassThroughCell)).ToList()
                            ' The bounds are again read once, so a count that changes during the
                            ' writes does not change how many cells are visited.
                            For index As Integer = App.ManifestKeyHolder.GetInt(403932) To App.ListCounter3.Count(matched) - App.ManifestKeyHolder.GetInt(403928) Step App.ManifestKeyHolder.GetInt(403944)
                                _isDirty = App.ManifestKeyHolder.GetInt(403936) <> 0
                                Dim targetCell As Cell = App.CellListReader.ItemAt(matched, index)
                                Dim sourceCells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                Dim sourceRow As Integer = App.RowIndexReader.GetRow(position)
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                App.CellDataWriter.SetData(targetCell, App.CellDataReader.ReadContent(App.IndexedCellReader.GetCell(sourceCells, sourceRow, App.PositionColumnReader.GetCol(position))))
                                _isDirty = App.ManifestKeyHolder.GetInt(403940) <> 0
                            Next
                        End If
                    ElseIf _viewMode = App.ManifestKeyHolder.GetInt(403948) Then
                        Dim cells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                        Dim addressPrefix As String = App.ManifestDataHolder.GetString2(43469)
                        position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                        ' The check cell's content is normalized before it is compared with the
                        ' raw element key.
                        If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.CellDataReader.ReadContent(App.AddressedCellReader.GetByAddress(cells, App.FilterBuilder.BuildFilter(addressPrefix, App.IndexFormatter.ToText(App.RowIndexReader.GetRow(position) + App.ManifestKeyHolder.GetInt(403952)))))), App.ManifestDataHolder.GetString2(491275), App.ManifestKeyHolder.GetInt(403956) <> 0) = 0 Then
                            Dim matched As List(Of Cell) = App.CellCollector.Collect(_selectedRange).Where(New Func(Of Cell, Boolean)(AddressOf scope.RangeFilter4)).Select(New Func(Of Cell, Cell)(AddressOf CellSelectorCache.Instance.PassThroughCell)).ToList()
                            For index As Integer = App.ManifestKeyHolder.GetInt(403964) To App.ListCounter3.Count(matched) - App.ManifestKeyHolder.GetInt(403960) Step App.ManifestKeyHolder.GetInt(403976)
                                ' The flag is reset around each of this loop's writes as in the
                                ' other loops, using this branch's own manifest values.
                                _isDirty = App.ManifestKeyHolder.GetInt(403968) <> 0
                                Dim targetCell As Cell = App.CellListReader.ItemAt(matched, index)
                                Dim sourceCells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                Dim sourceRow As Integer = App.RowIndexReader.GetRow(position)
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                App.CellDataWriter.SetData(targetCell, App.CellDataReader.ReadContent(App.IndexedCellReader.GetCell(sourceCells, sourceRow, App.PositionColumnReader.GetCol(position))))
                                _isDirty = App.ManifestKeyHolder.GetInt(403972) <> 0
                            Next
                        End If
                    End If
                ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(_reportCode), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(30716)), App.ManifestKeyHolder.GetInt(403980) <> 0) = 0 Then
                    If _viewMode = 0 Then
                        Dim cells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                        position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                        Dim row As Integer = App.RowIndexReader.GetRow(position)
                        position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                        Dim cellData As Object = App.CellDataAccessor.GetData(App.IndexedCellReader.GetCell(cells, row, App.PositionColumnReader.GetCol(position)))
                        Dim firstArgs(App.ManifestKeyHolder.GetInt(403984) - 1) As Object
                        firstArgs(App.ManifestKeyHolder.GetInt(403988)) = App.ManifestKeyHolder.GetInt(403992)
                        Dim firstValue As Object = App.LateIndexReader.InvokeGet(cellData, firstArgs, Nothing)
                        Dim secondArgs(App.ManifestKeyHolder.GetInt(403996) - 1) As Object
                        secondArgs(App.ManifestKeyHolder.GetInt(404000)) = App.ManifestKeyHolder.GetInt(404004)
                        ' A match here requires the double-normalized name to equal the AsText
                        ' form of this report's element key.
                        If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.TextConverter.Normalize(CType(App.LateIndexReader.InvokeGet(firstValue, secondArgs, Nothing), ElementNode).ElementName))), App.StringConverter2.AsText(App.ManifestDataHolder.GetString2(491360)), App.ManifestKeyHolder.GetInt(404008) <> 0) = 0 Then
                            ' RangeFilter5 selects this report's mode 0 targets from
                            ' _selectedRange.
                            Dim matched As List(Of Cell) = App.CellCollector.Collect(_selectedRange).Where(New Func(Of Cell, Boolean)(AddressOf scope.RangeFilter5)).Select(New Func(Of Cell, Cell)(AddressOf CellSelectorCache.Instance.PassThroughCell)).ToList()
                            For index As Integer = App.ManifestKeyHolder.GetInt(404016) To App.ListCounter3.Count(matched) - App.ManifestKeyHolder.GetInt(404012) Step App.ManifestKeyHolder.GetInt(404028)
                                _isDirty = App.ManifestKeyHolder.GetInt(404020) <> 0
                                Dim targetCell As Cell = App.CellListReader.ItemAt(matched, index)
                                Dim sourceCells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                Dim sourceRow As Integer = App.RowIndexReader.GetRow(position)
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                App.CellDataWriter.SetData(targetCell, App.CellDataReader.ReadContent(App.IndexedCellReader.GetCell(sourceCells, sourceRow, App.PositionColumnReader.GetCol(position))))
                                _isDirty = App.ManifestKeyHolder.GetInt(404024) <> 0
                            Next
                        End If
                    ElseIf _viewMode = App.ManifestKeyHolder.GetInt(404032) Then
                        Dim cells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                        Dim addressPrefix As String = App.ManifestDataHolder.GetString2(43469)
                        position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                        ' The content is normalized and compared with the raw key of the third
                        ' report.
                        If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.CellDataReader.ReadContent(App.AddressedCellReader.GetByAddress(cells, App.FilterBuilder.BuildFilter(addressPrefix, App.IndexFormatter.ToText(App.RowIndexReader.GetRow(position) + App.ManifestKeyHolder.GetInt(404036)))))), App.ManifestDataHolder.GetString2(491360), App.ManifestKeyHolder.GetInt(404040) <> 0) = 0 Then
                            ' RangeFilter6 selects this report's address-mode targets.
                            Dim matched As List(Of Cell) = App.CellCollector.Collect(_selectedRange).Where(New Func(Of Cell, Boolean)(AddressOf scope.RangeFilter6)).Select(New Func(Of Cell, Cell)(AddressOf CellSelectorCache.Instance.PassThroughCell)).ToList()
                            For index As Integer = App.ManifestKeyHolder.GetInt(404048) To App.ListCounter3.Count(matched) - App.ManifestKeyHolder.GetInt(404044) Step App.ManifestKeyHolder.GetInt(404060)
                                _isDirty = App.ManifestKeyHolder.GetInt(404052) <> 0
                                Dim targetCell As Cell = App.CellListReader.ItemAt(matched, index)
                                Dim sourceCells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                Dim sourceRow As Integer = App.RowIndexReader.GetRow(position)
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                App.CellDataWriter.SetData(targetCell, App.CellDataReader.ReadContent(App.IndexedCellReader.GetCell(sourceCells, sourceRow, App.PositionColumnReader.GetCol(position))))
                                _isDirty = App.ManifestKeyHolder.GetInt(404056) <> 0
                            Next
                        End If
                    End If
                ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(_reportCode), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(30132)), App.ManifestKeyHolder.GetInt(404064) <> 0) = 0 Then
                    If _viewMode = 0 Then
                        Dim cells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                        position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                        Dim row As Integer = App.RowIndexReader.GetRow(position)
                        position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                        Dim cellData As Object = App.CellDataAccessor.GetData(App.IndexedCellReader.GetCell(cells, row, App.PositionColumnReader.GetCol(position)))
                        Dim firstArgs(App.ManifestKeyHolder.GetInt(404068) - 1) As Object
                        firstArgs(App.ManifestKeyHolder.GetInt(404072)) = App.ManifestKeyHolder.GetInt(404076)
                        Dim firstValue As Object = App.LateIndexReader.InvokeGet(cellData, firstArgs, Nothing)
                        Dim secondArgs(App.ManifestKeyHolder.GetInt(404080) - 1) As Object
                        secondArgs(App.ManifestKeyHolder.GetInt(404084)) = App.ManifestKeyHolder.GetInt(404088)
                        ' The element name is converted with TextConverter and AsString only, then
                        ' compared with the fourth report's key.
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextConverter.Normalize(CType(App.LateIndexReader.InvokeGet(firstValue, secondArgs, Nothing), ElementNode).ElementName)), App.StringConverter2.AsText(App.ManifestDataHolder.GetString2(491449)), App.ManifestKeyHolder.GetInt(404092) <> 0) = 0 Then
                            Dim matched As List(Of Cell) = App.CellCollector.Collect(_selectedRange).Where(New Func(Of Cell, Boolean)(AddressOf scope.RangeFilter7)).Select(New Func(Of Cell, Cell)(AddressOf CellSelectorCache.Instance.PassThroughCell)).ToList()
                            For index As Integer = App.ManifestKeyHolder.GetInt(404100) To App.ListCounter3.Count(matched) - App.ManifestKeyHolder.GetInt(404096) Step App.ManifestKeyHolder.GetInt(404112)
                                _isDirty = App.ManifestKeyHolder.GetInt(404104) <> 0
                                Dim targetCell As Cell = App.CellListReader.ItemAt(matched, index)
                                Dim sourceCells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                Dim sourceRow As Integer = App.RowIndexReader.GetRow(position)
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                App.CellDataWriter.SetData(targetCell, App.CellDataReader.ReadContent(App.IndexedCellReader.GetCell(sourceCells, sourceRow, App.PositionColumnReader.GetCol(position))))
                                _isDirty = App.ManifestKeyHolder.GetInt(404108) <> 0
                            Next
                        End If
                    ElseIf _viewMode = App.ManifestKeyHolder.GetInt(404116) Then
                        Dim cells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                        Dim addressPrefix As String = App.ManifestDataHolder.GetString2(43469)
                        position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                        ' The check cell's content is compared as read, with no normalization.
                        If App.StringComparer.CompareString(App.CellDataReader.ReadContent(App.AddressedCellReader.GetByAddress(cells, App.FilterBuilder.BuildFilter(addressPrefix, App.IndexFormatter.ToText(App.RowIndexReader.GetRow(position) + App.ManifestKeyHolder.GetInt(404120))))), App.ManifestDataHolder.GetString2(491449), App.ManifestKeyHolder.GetInt(404124) <> 0) = 0 Then
                            Dim matched As List(Of Cell) = App.CellCollector.Collect(_selectedRange).Where(New Func(Of Cell, Boolean)(AddressOf scope.RangeFilter8)).Select(New Func(Of Cell, Cell)(AddressOf CellSelectorCache.Instance.PassThroughCell)).ToList()
                            For index As Integer = App.ManifestKeyHolder.GetInt(404132) To App.ListCounter3.Count(matched) - App.ManifestKeyHolder.GetInt(404128) Step App.ManifestKeyHolder.GetInt(404144)
                                _isDirty = App.ManifestKeyHolder.GetInt(404136) <> 0
                                Dim targetCell As Cell = App.CellListReader.ItemAt(matched, index)
                                Dim sourceCells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                Dim sourceRow As Integer = App.RowIndexReader.GetRow(position)
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                App.CellDataWriter.SetData(targetCell, App.CellDataReader.ReadContent(App.IndexedCellReader.GetCell(sourceCells, sourceRow, App.PositionColumnReader.GetCol(position))))
                                _isDirty = App.ManifestKeyHolder.GetInt(404140) <> 0
                            Next
                        End If
                    End If
                ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(_reportCode), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(29596)), App.ManifestKeyHolder.GetInt(404148) <> 0) = 0 Then
                    If _viewMode = 0 Then
                        Dim cells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                        position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                        Dim row As Integer = App.RowIndexReader.GetRow(position)
                        position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                        Dim cellData As Object = App.CellDataAccessor.GetData(App.IndexedCellReader.GetCell(cells, row, App.PositionColumnReader.GetCol(position)))
                        Dim firstArgs(App.ManifestKeyHolder.GetInt(404152) - 1) As Object
                        firstArgs(App.ManifestKeyHolder.GetInt(404156)) = App.ManifestKeyHolder.GetInt(404160)
                        Dim firstValue As Object = App.LateIndexReader.InvokeGet(cellData, firstArgs, Nothing)
                        Dim secondArgs(App.ManifestKeyHolder.GetInt(404164) - 1) As Object
                        secondArgs(App.ManifestKeyHolder.GetInt(404168)) = App.ManifestKeyHolder.GetInt(404172)
                        ' Mode 0 compares the converted ElementName with the fifth report's key
                        ' wrapped by AsText.
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextConverter.Normalize(CType(App.LateIndexReader.InvokeGet(firstValue, secondArgs, Nothing), ElementNode).ElementName)), App.StringConverter2.AsText(App.ManifestDataHolder.GetString2(491530)), App.ManifestKeyHolder.GetInt(404176) <> 0) = 0 Then
                            Dim matched As List(Of Cell) = App.CellCollector.Collect(_selectedRange).Where(New Func(Of Cell, Boolean)(AddressOf scope.RangeFilter9)).Select(New Func(Of Cell, Cell)(AddressOf CellSelectorCache.Instance.PassThroughCell)).ToList()
                            For index As Integer = App.ManifestKeyHolder.GetInt(404184) To App.ListCounter3.Count(matched) - App.ManifestKeyHolder.GetInt(404180) Step App.ManifestKeyHolder.GetInt(404196)
                                _isDirty = App.ManifestKeyHolder.GetInt(404188) <> 0
                                Dim targetCell As Cell = App.CellListReader.ItemAt(matched, index)
                                Dim sourceCells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                Dim sourceRow As Integer = App.RowIndexReader.GetRow(position)
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                App.CellDataWriter.SetData(targetCell, App.CellDataReader.ReadContent(App.IndexedCellReader.GetCell(sourceCells, sourceRow, App.PositionColumnReader.GetCol(position))))
                                _isDirty = App.ManifestKeyHolder.GetInt(404192) <> 0
                            Next
                        End If
                    ElseIf _viewMode = App.ManifestKeyHolder.GetInt(404200) Then
                        Dim cells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                        Dim addressPrefix As String = App.ManifestDataHolder.GetString2(43469)
                        position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                        ' The address mode compares raw content with the same fifth-report key,
                        ' not wrapped by AsText.
                        If App.StringComparer.CompareString(App.CellDataReader.ReadContent(App.AddressedCellReader.GetByAddress(cells, App.FilterBuilder.BuildFilter(addressPrefix, App.IndexFormatter.ToText(App.RowIndexReader.GetRow(position) + App.ManifestKeyHolder.GetInt(404204))))), App.ManifestDataHolder.GetString2(491530), App.ManifestKeyHolder.GetInt(404208) <> 0) = 0 Then
                            Dim matched As List(Of Cell) = App.CellCollector.Collect(_selectedRange).Where(New Func(Of Cell, Boolean)(AddressOf scope.RangeFilter10)).Select(New Func(Of Cell, Cell)(AddressOf CellSelectorCache.Instance.PassThroughCell)).ToList()
                            For index As Integer = App.ManifestKeyHolder.GetInt(404216) To App.ListCounter3.Count(matched) - App.ManifestKeyHolder.GetInt(404212) Step App.ManifestKeyHolder.GetInt(404228)
                                _isDirty = App.ManifestKeyHolder.GetInt(404220) <> 0
                                Dim targetCell As Cell = App.CellListReader.ItemAt(matched, index)
                                Dim sourceCells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                Dim sourceRow As Integer = App.RowIndexReader.GetRow(position)
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                App.CellDataWriter.SetData(targetCell, App.CellDataReader.ReadContent(App.IndexedCellReader.GetCell(sourceCells, sourceRow, App.PositionColumnReader.GetCol(position))))
                                _isDirty = App.ManifestKeyHolder.GetInt(404224) <> 0
                            Next
                        End If
                    End If
                ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(_reportCode), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(29392)), App.ManifestKeyHolder.GetInt(404232) <> 0) = 0 Then
                    If _viewMode = 0 Then
                        Dim cells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                        position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                        Dim row As Integer = App.RowIndexReader.GetRow(position)
                        position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                        Dim cellData As Object = App.CellDataAccessor.GetData(App.IndexedCellReader.GetCell(cells, row, App.PositionColumnReader.GetCol(position)))
                        Dim firstArgs(App.ManifestKeyHolder.GetInt(404236) - 1) As Object
                        firstArgs(App.ManifestKeyHolder.GetInt(404240)) = App.ManifestKeyHolder.GetInt(404244)
                        Dim firstValue As Object = App.LateIndexReader.InvokeGet(cellData, firstArgs, Nothing)
                        Dim secondArgs(App.ManifestKeyHolder.GetInt(404248) - 1) As Object
                        secondArgs(App.ManifestKeyHolder.GetInt(404252)) = App.ManifestKeyHolder.GetInt(404256)
                        ' If this cast throws, the Catch also swallows it, so the sixth report
                        ' behaves like the others when data is missing.
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextConverter.Normalize(CType(App.LateIndexReader.InvokeGet(firstValue, secondArgs, Nothing), ElementNode).ElementName)), App.StringConverter2.AsText(App.ManifestDataHolder.GetString2(491593)), App.ManifestKeyHolder.GetInt(404260) <> 0) = 0 Then
                            Dim matched As List(Of Cell) = App.CellCollector.Collect(_selectedRange).Where(New Func(Of Cell, Boolean)(AddressOf scope.RangeFilter11)).Select(New Func(Of Cell, Cell)(AddressOf CellSelectorCache.Instance.PassThroughCell)).ToList()
                            For index As Integer = App.ManifestKeyHolder.GetInt(404268) To App.ListCounter3.Count(matched) - App.ManifestKeyHolder.GetInt(404264) Step App.ManifestKeyHolder.GetInt(404280)
                                _isDirty = App.ManifestKeyHolder.GetInt(404272) <> 0
                                Dim targetCell As Cell = App.CellListReader.ItemAt(matched, index)
                                Dim sourceCells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                Dim sourceRow As Integer = App.RowIndexReader.GetRow(position)
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                App.CellDataWriter.SetData(targetCell, App.CellDataReader.ReadContent(App.IndexedCellReader.GetCell(sourceCells, sourceRow, App.PositionColumnReader.GetCol(position))))
                                _isDirty = App.ManifestKeyHolder.GetInt(404276) <> 0
                            Next
                        End If
                    ElseIf _viewMode = App.ManifestKeyHolder.GetInt(404284) Then
                        Dim cells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                        Dim addressPrefix As String = App.ManifestDataHolder.GetString2(43469)
                        position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                        ' The check cell address uses the event row plus this branch's manifest
                        ' offset.
                        If App.StringComparer.CompareString(App.CellDataReader.ReadContent(App.AddressedCellReader.GetByAddress(cells, App.FilterBuilder.BuildFilter(addressPrefix, App.IndexFormatter.ToText(App.RowIndexReader.GetRow(position) + App.ManifestKeyHolder.GetInt(404288))))), App.ManifestDataHolder.GetString2(491593), App.ManifestKeyHolder.GetInt(404292) <> 0) = 0 Then
                            Dim matched As List(Of Cell) = App.CellCollector.Collect(_selectedRange).Where(New Func(Of Cell, Boolean)(AddressOf scope.RangeFilter12)).Select(New Func(Of Cell, Cell)(AddressOf CellSelectorCache.Instance.PassThroughCell)).ToList()
                            For index As Integer = App.ManifestKeyHolder.GetInt(404300) To App.ListCounter3.Count(matched) - App.ManifestKeyHolder.GetInt(404296) Step App.ManifestKeyHolder.GetInt(404312)
                                _isDirty = App.ManifestKeyHolder.GetInt(404304) <> 0
                                Dim targetCell As Cell = App.CellListReader.ItemAt(matched, index)
                                Dim sourceCells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                Dim sourceRow As Integer = App.RowIndexReader.GetRow(position)
                                position = App.RangeArgsReader.GetRange(scope.RangeArgs)
                                ' After the last loop, _isDirty keeps the value the final
                                ' iteration gave it, or the value it had on entry if no cell was
                                ' copied.
                                App.CellDataWriter.SetData(targetCell, App.CellDataReader.ReadContent(App.IndexedCellReader.GetCell(sourceCells, sourceRow, App.PositionColumnReader.GetCol(position))))
                                _isDirty = App.ManifestKeyHolder.GetInt(404308) <> 0
                            Next
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
            ' The totals step splits on _viewMode against a manifest value. Whether that value
            ' equals the address-mode value used in the copy step depends on what the manifest
            ' returns.
            If _viewMode = App.ManifestKeyHolder.GetInt(404316) Then
                ' The selection is the ReferenceRange the worksheet's range lookup resolves for
                ' the event's range, not _selectedRange.
                Dim selection As ReferenceRange = App.PositionRangeResolver.Resolve(App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.RangeArgsReader.GetRange(scope.RangeArgs))
                ' Only cells that IsFilledNumericCell accepts are kept, and ToList fixes the list
                ' so that its count and its indexed item below refer to the same cells that were
                ' totalled.
                Dim filledCells As List(Of Cell) = App.CellCollector.Collect(selection).Where(New Func(Of Cell, Boolean)(AddressOf IsFilledNumericCell)).Select(New Func(Of Cell, Cell)(AddressOf CellSelectorCache.Instance.PassThroughCell)).ToList()
                For Each filledCell As Cell In filledCells
                    ' A cell is totalled only when its style's back color equals a color built
                    ' from four manifest components. Cells with any other back color are skipped.
                    If App.ValueEqualsChecker.IsEqual(App.CellStyleColorReader.GetBackColor(App.CellStyleReader.GetStyle(filledCell)), New SolidColor(App.ManifestKeyHolder.GetInt(404320), App.ManifestKeyHolder.GetInt(404324), App.ManifestKeyHolder.GetInt(404328), App.ManifestKeyHolder.GetInt(404332))) Then
                        ' In this mode, UpdateRowTotals gets a fixed manifest text rather than the
                        ' cell's value, unlike the other branch, which passes ExtractCellValue.
                        UpdateRowTotals(filledCell, App.ManifestDataHolder.GetString2(12799))
                    End If
                Next
                ' When more filled cells exist than a manifest threshold, the display moves to the
                ' range located by the key of one filled cell at a manifest index. For example,
                ' with a threshold of 0 and an index of 0, any non-empty list moves to its first
                ' cell.
                If App.ListCounter3.Count(filledCells) > App.ManifestKeyHolder.GetInt(404336) Then
                    App.LocatedRangeSelector.Apply(App.AddressRangeResolver.Locate(App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.ItemKeyResolver.GetKey(App.CellListReader.ItemAt(filledCells, App.ManifestKeyHolder.GetInt(404340)))))
                    ' Returning here skips the start-position fallback, so only one selection move
                    ' happens per event.
                    Return
                End If
                ' The fallback moves to the text of the selection's start position, and it runs
                ' only when that text is not Nothing.
                If App.RangeStartPositionReader.GetPosition(selection).ToString() IsNot Nothing Then
                    App.LocatedRangeSelector.Apply(App.AddressRangeResolver.Locate(App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.RangeStartPositionReader.GetPosition(selection).ToString()))
                    Return
                End If
            Else
                ' The other mode resolves the selection the same way, but it takes its cells
                ' through a different filter.
                Dim selection As ReferenceRange = App.PositionRangeResolver.Resolve(App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.RangeArgsReader.GetRange(scope.RangeArgs))
                Dim selectionCells As Worksheet.CellCollection = App.CellCollector.Collect(selection)
                ' CellSelectorCache.Instance.GetCellIndex is used as the Boolean predicate. ToList
                ' fixes the list, so its count sizes the batch and bounds the selection test after
                ' the loop.
                Dim cellsToUpdate As List(Of Cell) = selectionCells.Where(New Func(Of Cell, Boolean)(AddressOf CellSelectorCache.Instance.GetCellIndex)).Select(New Func(Of Cell, Cell)(AddressOf CellSelectorCache.Instance.PassThroughCell)).ToList()
                ' The batch total is the number of cells to update. EndBatch in the Finally
                ' below closes it after the display has moved, or when a cell throws.
                App.SessionState.BeginBatch(App.ManifestKeyHolder.GetInt(404344), App.ListCounter3.Count(cellsToUpdate))
                Try
                    For Each targetCell As Cell In cellsToUpdate
                        ' This block is outside the copy step's Try, so a cell whose data does not
                        ' yield an ElementNode raises from here and leaves the handler.
                        Dim statusPrefix As String = App.ManifestDataHolder.GetString2(343146)
                        ' The status text joins a prefix, the cell's ElementName and a suffix
                        ' through FilterBuilder3. It is passed to SessionState.ToStr with two
                        ' manifest values before the type checks, so it names the cell being
                        ' handled.
                        Dim nameData As Object = App.CellDataAccessor.GetData(targetCell)
                        Dim nameArgs1(App.ManifestKeyHolder.GetInt(404348) - 1) As Object
                        nameArgs1(App.ManifestKeyHolder.GetInt(404352)) = App.ManifestKeyHolder.GetInt(404356)
                        Dim nameValue As Object = App.LateIndexReader.InvokeGet(nameData, nameArgs1, Nothing)
                        Dim nameArgs2(App.ManifestKeyHolder.GetInt(404360) - 1) As Object
                        nameArgs2(App.ManifestKeyHolder.GetInt(404364)) = App.ManifestKeyHolder.GetInt(404368)
                        App.SessionState.ToStr(App.FilterBuilder3.BuildFilter(statusPrefix, CType(App.LateIndexReader.InvokeGet(nameValue, nameArgs2, Nothing), ElementNode).ElementName, App.ManifestDataHolder.GetString2(26516)), App.ManifestKeyHolder.GetInt(404372), App.ManifestKeyHolder.GetInt(404376))

                        ' Each of the five type checks reads the cell's data again and repeats the
                        ' two late-bound index steps before reading ElementNode.DataType.
                        Dim typeData1 As Object = App.CellDataAccessor.GetData(targetCell)
                        Dim typeArgs1a(App.ManifestKeyHolder.GetInt(404380) - 1) As Object
                        typeArgs1a(App.ManifestKeyHolder.GetInt(404384)) = App.ManifestKeyHolder.GetInt(404388)
                        Dim typeValue1 As Object = App.LateIndexReader.InvokeGet(typeData1, typeArgs1a, Nothing)
                        Dim typeArgs1b(App.ManifestKeyHolder.GetInt(404392) - 1) As Object
                        typeArgs1b(App.ManifestKeyHolder.GetInt(404396)) = App.ManifestKeyHolder.GetInt(404400)
                        ' The Boolean comes from comparing the CompareString result with a
                        ' manifest value, not with 0 directly.
                        Dim typeMatch1 As Boolean = App.StringComparer.CompareString(CType(App.LateIndexReader.InvokeGet(typeValue1, typeArgs1b, Nothing), ElementNode).DataType, App.ManifestDataHolder.GetString2(134871), App.ManifestKeyHolder.GetInt(404404) <> 0) = App.ManifestKeyHolder.GetInt(404408)

                        Dim typeData2 As Object = App.CellDataAccessor.GetData(targetCell)
                        Dim typeArgs2a(App.ManifestKeyHolder.GetInt(404412) - 1) As Object
                        typeArgs2a(App.ManifestKeyHolder.GetInt(404416)) = App.ManifestKeyHolder.GetInt(404420)
                        Dim typeValue2 As Object = App.LateIndexReader.InvokeGet(typeData2, typeArgs2a, Nothing)
                        Dim typeArgs2b(App.ManifestKeyHolder.GetInt(404424) - 1) As Object
                        typeArgs2b(App.ManifestKeyHolder.GetInt(404428)) = App.ManifestKeyHolder.GetInt(404432)
                        ' Or is not short-circuiting, so all five DataType reads run for every
                        ' cell even after one has matched. A cell whose later read fails throws
                        ' even when an earlier type matched.
                        Dim typeMatch2 As Boolean = typeMatch1 Or App.StringComparer.CompareString(CType(App.LateIndexReader.InvokeGet(typeValue2, typeArgs2b, Nothing), ElementNode).DataType, App.ManifestDataHolder.GetString2(133761), App.ManifestKeyHolder.GetInt(404436) <> 0) = App.ManifestKeyHolder.GetInt(404440)

                        Dim typeData3 As Object = App.CellDataAccessor.GetData(targetCell)
                        Dim typeArgs3a(App.ManifestKeyHolder.GetInt(404444) - 1) As Object
                        typeArgs3a(App.ManifestKeyHolder.GetInt(404448)) = App.ManifestKeyHolder.GetInt(404452)
                        Dim typeValue3 As Object = App.LateIndexReader.InvokeGet(typeData3, typeArgs3a, Nothing)
                        Dim typeArgs3b(App.ManifestKeyHolder.GetInt(404456) - 1) As Object
                        typeArgs3b(App.ManifestKeyHolder.GetInt(404460)) = App.ManifestKeyHolder.GetInt(404464)
                        Dim typeMatch3 As Boolean = typeMatch2 Or App.StringComparer.CompareString(CType(App.LateIndexReader.InvokeGet(typeValue3, typeArgs3b, Nothing), ElementNode).DataType, App.ManifestDataHolder.GetString2(135410), App.ManifestKeyHolder.GetInt(404468) <> 0) = App.ManifestKeyHolder.GetInt(404472)

                        Dim typeData4 As Object = App.CellDataAccessor.GetData(targetCell)
                        Dim typeArgs4a(App.ManifestKeyHolder.GetInt(404476) - 1) As Object
                        typeArgs4a(App.ManifestKeyHolder.GetInt(404480)) = App.ManifestKeyHolder.GetInt(404484)
                        Dim typeValue4 As Object = App.LateIndexReader.InvokeGet(typeData4, typeArgs4a, Nothing)
                        Dim typeArgs4b(App.ManifestKeyHolder.GetInt(404488) - 1) As Object
                        typeArgs4b(App.ManifestKeyHolder.GetInt(404492)) = App.ManifestKeyHolder.GetInt(404496)
                        Dim typeMatch4 As Boolean = typeMatch3 Or App.StringComparer.CompareString(CType(App.LateIndexReader.InvokeGet(typeValue4, typeArgs4b, Nothing), ElementNode).DataType, App.ManifestDataHolder.GetString2(135176), App.ManifestKeyHolder.GetInt(404500) <> 0) = App.ManifestKeyHolder.GetInt(404504)

                        Dim typeData5 As Object = App.CellDataAccessor.GetData(targetCell)
                        Dim typeArgs5a(App.ManifestKeyHolder.GetInt(404508) - 1) As Object
                        typeArgs5a(App.ManifestKeyHolder.GetInt(404512)) = App.ManifestKeyHolder.GetInt(404516)
                        Dim typeValue5 As Object = App.LateIndexReader.InvokeGet(typeData5, typeArgs5a, Nothing)
                        Dim typeArgs5b(App.ManifestKeyHolder.GetInt(404520) - 1) As Object
                        typeArgs5b(App.ManifestKeyHolder.GetInt(404524)) = App.ManifestKeyHolder.GetInt(404528)
                        ' A cell matching any of the five data-type keys goes to the color test.
                        ' Every other cell goes to ProcessCell.
                        If typeMatch4 Or App.StringComparer.CompareString(CType(App.LateIndexReader.InvokeGet(typeValue5, typeArgs5b, Nothing), ElementNode).DataType, App.ManifestDataHolder.GetString2(135336), App.ManifestKeyHolder.GetInt(404532) <> 0) = App.ManifestKeyHolder.GetInt(404536) Then
                            ' A matching-type cell whose back color differs from this manifest
                            ' color is neither totalled nor processed.
                            If App.ValueEqualsChecker.IsEqual(App.CellStyleColorReader.GetBackColor(App.CellStyleReader.GetStyle(targetCell)), New SolidColor(App.ManifestKeyHolder.GetInt(404540), App.ManifestKeyHolder.GetInt(404544), App.ManifestKeyHolder.GetInt(404548), App.ManifestKeyHolder.GetInt(404552))) Then
                                ' Here the totals use the cell's own value from ExtractCellValue.
                                UpdateRowTotals(targetCell, ExtractCellValue(targetCell))
                                ' SumMatchingCells runs only when _autoHighlight is on, and only
                                ' after that cell's row totals are updated.
                                If _autoHighlight Then
                                    SumMatchingCells(targetCell)
                                End If
                            End If
                        Else
                            ' ProcessCell handles each cell whose DataType matched none of the
                            ' five keys, regardless of its back color.
                            ProcessCell(targetCell)
                        End If
                    Next
                    ' The same selection rule as the filled-cell branch applies, with its own
                    ' manifest threshold and index. Here the Finally still closes the batch after
                    ' the move.
                    If App.ListCounter3.Count(cellsToUpdate) > App.ManifestKeyHolder.GetInt(404556) Then
                        App.LocatedRangeSelector.Apply(App.AddressRangeResolver.Locate(App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.ItemKeyResolver.GetKey(App.CellListReader.ItemAt(cellsToUpdate, App.ManifestKeyHolder.GetInt(404560)))))
                    ElseIf App.RangeStartPositionReader.GetPosition(selection).ToString() IsNot Nothing Then
                        ' With too few cells, the display falls back to the selection's start
                        ' position when its text is not Nothing.
                        App.LocatedRangeSelector.Apply(App.AddressRangeResolver.Locate(App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.RangeStartPositionReader.GetPosition(selection).ToString()))
                    End If
                Finally
                    ' The batch opened above is closed here, after all cells are handled and the
                    ' display has moved, or when a cell throws.
                    App.SessionState.EndBatch()
                End Try
            End If
        End If
    End Sub
End Class
