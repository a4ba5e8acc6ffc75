' Runs when the save button is clicked. It first commits any open cell edit and reloads tables,
' then runs a chain of report-specific checks; any of them can show a message and leave early. If
' every check passes, _viewMode picks one of two branches: one turns flagged cells of
' _selectedRange into SourceTable and DetailTable rows, the other into ResultTable rows.
' SaveCellValues, SaveRecords, RefreshTable, LoadReferenceData, RefreshView and
' CollectMismatchedCells then run in that order, and the cells listed in _collectedItems are
' selected and coloured. An exit through Exit Sub sets the button state itself, while GoTo
' EnableSave jumps past the HasChanges assignment to the final button-state line.
Imports App
Imports unvell.ReoGrid

Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Exit Sub skips the closing SetEnabled at the EnableSave label, so each early exit below
    ''' calls EnabledStateSetter.SetEnabled on btn_Save first. Any new early exit has to do the
    ''' same, or use GoTo EnableSave, or the button keeps the state set on entry.
    ''' </summary>
    Public Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        Try
            ' The state set here holds for the whole run of checks and saves. It is replaced on
            ' each way out: before each Exit Sub, at EnableSave, and after the outer Catch.
            EnabledStateSetter.SetEnabled(btn_Save, ManifestKeyHolder.GetInt(411312) <> 0)
            ' An open editor has not yet written its value into the cell, so the edit is ended
            ' first and the checks and saves below read the edited value.
            If GridValidator.IsEditing(GridAccessor.GetCurrentWorksheet(ReoGridControl1)) Then
                Try
                    ' Any exception from ending the edit is swallowed, so a failed EndEdit does
                    ' not stop the save. The Boolean it returns is not checked.
                    Dim editEnded As Boolean = CellEditor.EndEdit(GridAccessor.GetCurrentWorksheet(ReoGridControl1),
                                                              CType(ManifestKeyHolder.GetInt(411316), EndEditReason))
                Catch ex As Exception
                End Try
            End If
            ' ShowHeaders is assigned before LoadTables, and both run before any check or save
            ' step below.
            AppSettings.ShowHeaders = ManifestKeyHolder.GetInt(411320) <> 0
            LoadTables()

            ' This applies only to the report code read from ManifestDataHolder. If HasBlankCells
            ' returns False, a message is shown and the save stops without offering a choice.
            If App.StringComparer.CompareString(_reportCode, ManifestDataHolder.GetString2(127754), ManifestKeyHolder.GetInt(411324) <> 0) = 0 Then
                If Not HasBlankCells() Then
                    Dim answer As DialogResult = MessageService.ShowMessage(ManifestDataHolder.GetString2(497531),
                                                                   ManifestDataHolder.GetString2(39993))
                    EnabledStateSetter.SetEnabled(btn_Save, ManifestKeyHolder.GetInt(411328) <> 0)
                    Exit Sub
                End If
            End If

            ' Errors raised inside this Try are shown along with the report code, but they do not
            ' stop the save. Execution then continues with the CompanyColumns check.
            Try
                ' The check runs only when AppSettings.HelpText compares equal to the empty
                ' string. The same gate guards the ratio, detail, ApplyCellValues, range-row and
                ' summary steps further down.
                If App.StringComparer.CompareString(AppSettings.HelpText, "", ManifestKeyHolder.GetInt(411332) <> 0) = 0 Then
                    ' A non-Nothing lookup in ValidationColumns for _reportCode is what turns this
                    ' check on. Reports with no entry skip it.
                    If HashLookup.GetValue(ValidationColumns, _reportCode) IsNot Nothing Then
                        If Not ValidateInput() Then
                            ' Failed checks that use MessageBoxPresenter all work the same way. If
                            ' the answer differs from the value from ManifestKeyHolder, the grid
                            ' is refreshed and the save stops. If it matches, the save carries on
                            ' past the failed check.
                            If MessageBoxPresenter.ShowMessage(ManifestDataHolder.GetString2(497602),
                                                        ManifestDataHolder.GetString2(39993), CType(ManifestKeyHolder.GetInt(411336), MessageBoxButtons),
                                                        CType(ManifestKeyHolder.GetInt(411340), MessageBoxIcon)) <> ManifestKeyHolder.GetInt(411344) Then

                                GridRefresher.Refresh(ReoGridControl1)
                                EnabledStateSetter.SetEnabled(btn_Save, ManifestKeyHolder.GetInt(411348) <> 0)
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' The error text is built from the normalized report code, a fixed text, and the
                ' formatted exception message.
                SessionState.ShowError(FilterBuilder3.BuildFilter(TextNormalizer.Normalize(_reportCode),
                                       ManifestDataHolder.GetString2(497760),
                                       ExceptionFormatter.FormatMessage(ex)))
            End Try
            ' This block needs a CompanyColumns entry for _reportCode, and it is skipped for the
            ' one report code compared against here.
            If HashLookup.GetValue(CompanyColumns, _reportCode) IsNot Nothing Then
                If App.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode),
                                                    TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(29899)), ManifestKeyHolder.GetInt(411352) <> 0) <> 0 Then
                    ' A failed duplicate-row check always stops the save, because MessageService
                    ' only informs the user and gives no choice. ValidateAndFillColumns runs only
                    ' after this check passes.
                    If Not CheckDuplicateRows() Then
                        Dim answer As DialogResult = MessageService.ShowMessage(ManifestDataHolder.GetString2(497765),
                                                                       ManifestDataHolder.GetString2(39993))
                        GridRefresher.Refresh(ReoGridControl1)
                        EnabledStateSetter.SetEnabled(btn_Save, ManifestKeyHolder.GetInt(411356) <> 0)
                        Exit Sub
                    Else
                        ' This failure can be overridden by the user's answer, unlike the
                        ' duplicate-row failure above.
                        If Not ValidateAndFillColumns() Then
                            If MessageBoxPresenter.ShowMessage(ManifestDataHolder.GetString2(497814),
                                                        ManifestDataHolder.GetString2(39993), CType(ManifestKeyHolder.GetInt(411360), MessageBoxButtons),
                                                        CType(ManifestKeyHolder.GetInt(411364), MessageBoxIcon)) <> ManifestKeyHolder.GetInt(411368) Then
                                GridRefresher.Refresh(ReoGridControl1)
                                EnabledStateSetter.SetEnabled(btn_Save, ManifestKeyHolder.GetInt(411372) <> 0)
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If

            ' This check runs only for reports that have a SignatoryColumns entry. A failed
            ' ValidateAndFillRows uses the same answer rule as the other MessageBoxPresenter
            ' prompts.
            If HashLookup.GetValue(SignatoryColumns, _reportCode) IsNot Nothing Then
                If Not ValidateAndFillRows() Then
                    If MessageBoxPresenter.ShowMessage(ManifestDataHolder.GetString2(497976),
                                                ManifestDataHolder.GetString2(39993), CType(ManifestKeyHolder.GetInt(411376), MessageBoxButtons),
                                                CType(ManifestKeyHolder.GetInt(411380), MessageBoxIcon)) <> ManifestKeyHolder.GetInt(411384) Then

                        GridRefresher.Refresh(ReoGridControl1)
                        EnabledStateSetter.SetEnabled(btn_Save, ManifestKeyHolder.GetInt(411388) <> 0)
                        Exit Sub
                    End If
                End If
            End If

            ' ValidateColumns runs for every report code and is not gated by HelpText. When it
            ' fails, the save always stops.
            If Not ValidateColumns() Then
                Dim answer As DialogResult = MessageService.ShowMessage(ManifestDataHolder.GetString2(442953),
                                                               ManifestDataHolder.GetString2(498110))
                GridRefresher.Refresh(ReoGridControl1)
                EnabledStateSetter.SetEnabled(btn_Save, ManifestKeyHolder.GetInt(411392) <> 0)
                Exit Sub
            End If

            ' ValidateRowPairs runs only for this one report code, and a failure always stops the
            ' save.
            If App.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(445205)), ManifestKeyHolder.GetInt(411396) <> 0) = 0 Then

                If Not ValidateRowPairs() Then
                    Dim answer As DialogResult = MessageService.ShowMessage(ManifestDataHolder.GetString2(498131),
                                                                   ManifestDataHolder.GetString2(39993))
                    GridRefresher.Refresh(ReoGridControl1)
                    EnabledStateSetter.SetEnabled(btn_Save, ManifestKeyHolder.GetInt(411400) <> 0)
                    Exit Sub
                End If
            End If
            ' Errors in the ratio and detail checks are reported the same way as in the first
            ' guarded block, and the save then continues.
            Try
                If App.StringComparer.CompareString(AppSettings.HelpText, "", ManifestKeyHolder.GetInt(411404) <> 0) = 0 Then
                    ' Reports with an _ratioTable entry have LoadReportData run as a check.
                    If HashLookup.GetValue(_ratioTable, _reportCode) IsNot Nothing Then
                        If Not LoadReportData() Then
                            If MessageBoxPresenter.ShowMessage(ManifestDataHolder.GetString2(498176),
                                                        ManifestDataHolder.GetString2(39993), CType(ManifestKeyHolder.GetInt(411408), MessageBoxButtons),
                                                        CType(ManifestKeyHolder.GetInt(411412), MessageBoxIcon)) <> ManifestKeyHolder.GetInt(411416) Then

                                ' This path stops the save only when _collectedItems holds more
                                ' items than the threshold. Otherwise, after a declined prompt,
                                ' the save continues with the next check.
                                If ListCounter.GetCount(_collectedItems) > ManifestKeyHolder.GetInt(411420) Then
                                    Dim lastIndex As Integer = ListCounter.GetCount(_collectedItems) - ManifestKeyHolder.GetInt(411424)

                                    ' Because of the Exit For, only the item at the starting index
                                    ' is selected and styled; later items are never visited.
                                    For itemIndex As Integer = ManifestKeyHolder.GetInt(411428) To lastIndex

                                        ' The address is the item's text, a fixed separator, and
                                        ' the same text again. That string is passed to
                                        ' RangePosition.
                                        Dim address As String = StringConverter.ToText(StringJoiner2.Join(
                                            StringJoiner2.Join(
                                                IndexedItemReader.GetItem(_collectedItems, itemIndex), ManifestDataHolder.GetString2(80676)), IndexedItemReader.GetItem(_collectedItems, itemIndex)))
                                        SheetSelectionRangeReader.GetSelection(GridAccessor.GetCurrentWorksheet(ReoGridControl1))
                                        RangeSelector.SelectRange(GridAccessor.GetCurrentWorksheet(ReoGridControl1), New RangePosition(address))
                                        SelectionStyler.SetSelectionStyle(GridAccessor.GetCurrentWorksheet(ReoGridControl1), CType(ManifestKeyHolder.GetInt(411432), WorksheetSelectionStyle))
                                        GridRefresher.Refresh(ReoGridControl1)
                                        Exit For
                                    Next
                                    EnabledStateSetter.SetEnabled(btn_Save, ManifestKeyHolder.GetInt(411436) <> 0)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                End If
                ' Reports with a _detailTable3 entry are checked with CheckDuplicateColumns. This
                ' sits inside the same Try, so an error here is reported and the save continues.
                If App.StringComparer.CompareString(AppSettings.HelpText, "", ManifestKeyHolder.GetInt(411440) <> 0) = 0 Then
                    If HashLookup.GetValue(_detailTable3, _reportCode) IsNot Nothing Then
                        If Not CheckDuplicateColumns() Then
                            If MessageBoxPresenter.ShowMessage(ManifestDataHolder.GetString2(498299),
                                                        ManifestDataHolder.GetString2(39993), CType(ManifestKeyHolder.GetInt(411444), MessageBoxButtons),
                                                        CType(ManifestKeyHolder.GetInt(411448), MessageBoxIcon)) <> ManifestKeyHolder.GetInt(411452) Then
                                GridRefresher.Refresh(ReoGridControl1)
                                EnabledStateSetter.SetEnabled(btn_Save, ManifestKeyHolder.GetInt(411456) <> 0)
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                SessionState.ShowError(FilterBuilder3.BuildFilter(TextNormalizer.Normalize(_reportCode),
                                       ManifestDataHolder.GetString2(497760),
                                       ExceptionFormatter.FormatMessage(ex)))
            End Try

            ' ApplyCellValues runs only under the HelpText gate, and it is not wrapped in its own
            ' Try.
            If App.StringComparer.CompareString(AppSettings.HelpText, "", ManifestKeyHolder.GetInt(411460) <> 0) = 0 Then
                If Not ApplyCellValues() Then
                    If MessageBoxPresenter.ShowMessage(ManifestDataHolder.GetString2(498398),
                                                ManifestDataHolder.GetString2(39993), CType(ManifestKeyHolder.GetInt(411464), MessageBoxButtons),
                                                CType(ManifestKeyHolder.GetInt(411468), MessageBoxIcon)) <> ManifestKeyHolder.GetInt(411472) Then

                        GridRefresher.Refresh(ReoGridControl1)
                        EnabledStateSetter.SetEnabled(btn_Save, ManifestKeyHolder.GetInt(411476) <> 0)
                        Exit Sub
                    End If
                End If
            End If

            ' _viewMode chooses the branch. A match fills SourceTable and DetailTable, and any
            ' other value fills ResultTable. Both branches then fall through to the shared save
            ' steps.
            If _viewMode = ManifestKeyHolder.GetInt(411480) Then
                ' FillGridCells runs before ValidateRangeRows, so the validation sees the filled
                ' cells.
                FillGridCells()
                If Not ValidateRangeRows() Then
                    ' In this branch the prompt sits inside the HelpText gate, so a failed
                    ' ValidateRangeRows is ignored when HelpText is not empty. Here a matching
                    ' answer abandons the save, the opposite sense of the earlier prompts.
                    If App.StringComparer.CompareString(AppSettings.HelpText, "", ManifestKeyHolder.GetInt(411484) <> 0) = 0 Then

                        If MessageBoxPresenter.ShowMessage(ManifestDataHolder.GetString2(498528),
                                                    ManifestDataHolder.GetString2(5520), CType(ManifestKeyHolder.GetInt(411488), MessageBoxButtons),
                                                    CType(ManifestKeyHolder.GetInt(411492), MessageBoxIcon)) = ManifestKeyHolder.GetInt(411496) Then

                            GoTo EnableSave
                        End If
                    End If
                End If
                ' Renumbering starts at nextNumber and advances by a fixed step. Rows whose cell
                ' holds the skip constant keep their value and use no number. Example: rows 3 to 6
                ' with values x, skip, y, z get nextNumber, nothing, nextNumber+step,
                ' nextNumber+2*step.
                Dim nextNumber As Integer = ManifestKeyHolder.GetInt(411500)
                Dim position As CellPosition = RangeStartPositionReader.GetStartPosition(_selectedRange)
                ' The start and end rows of _selectedRange are shifted by offsets from
                ' ManifestKeyHolder. These offsets decide which row numbers go into the cell
                ' addresses built below.
                Dim firstRow = PositionRowReader.GetRow(position) + ManifestKeyHolder.GetInt(411504)
                position = RangeCornerReader.GetEndPosition(_selectedRange)
                Dim lastRow = PositionRowReader.GetRow(position) + ManifestKeyHolder.GetInt(411508)
                For rowIndex As Integer = firstRow To lastRow
                    ' The cell is addressed by a fixed column text joined with the row number. Its
                    ' data is unwrapped and compared as a Double.
                    If DoubleConverter.ToDouble(ValueUnwrapper.GetObject(
                                    GridCellDataReader.GetData(
                                        AddressedCellReader.GetCellByAddress(
                                            SheetAccessor2.GetCells(
                                              GridAccessor.GetCurrentWorksheet(ReoGridControl1)),
                                            FilterBuilder.BuildFilter(
                                                ManifestDataHolder.GetString2(43469),
                                                IndexBoxer.ToText(
                                                    rowIndex)))))) <> ManifestKeyHolder.GetConstant(411512) Then
                        CellDataWriter.SetData(
                            AddressedCellReader.GetCellByAddress(
                                SheetAccessor2.GetCells(
                                  GridAccessor.GetCurrentWorksheet(ReoGridControl1)),
                                FilterBuilder.BuildFilter(
                                    ManifestDataHolder.GetString2(43469),
                                    IndexBoxer.ToText(rowIndex))), IndexBoxer.ToText(
                                        nextNumber))
                        nextNumber += ManifestKeyHolder.GetInt(411520)
                    End If
                Next
                ' For this report code, each row is checked for a value in one column with the
                ' paired column empty after trimming. Only the first such row prompts. One answer
                ' leaves the loop and keeps saving, and the other stops the save.
                If App.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode),
                          TextNormalizer.NormalizeKey(
                              ManifestDataHolder.GetString2(498653)), ManifestKeyHolder.GetInt(411528) <> 0) = 0 Then
                    position = RangeStartPositionReader.GetStartPosition(_selectedRange)
                    Dim firstDataRow = PositionRowReader.GetRow(position) + ManifestKeyHolder.GetInt(411532)
                    position = RangeCornerReader.GetEndPosition(_selectedRange)
                    Dim lastDataRow = PositionRowReader.GetRow(position) + ManifestKeyHolder.GetInt(411536)
                    ' The row range is recomputed from _selectedRange, with its own offsets,
                    ' separately from the renumbering loop.
                    For dataRowIndex As Integer = firstDataRow To lastDataRow
                        If App.StringComparer.CompareString(
                            TextTrimmer.Trim(
                                StringConverter.ToText(
                                    GridCellDataReader.GetData(
                                        AddressedCellReader.GetCellByAddress(
                                          SheetAccessor2.GetCells(
                                            GridAccessor.GetCurrentWorksheet(ReoGridControl1)),
                                          FilterBuilder.BuildFilter(
                                              ManifestDataHolder.GetString2(43489),
                                              IndexBoxer.ToText(dataRowIndex)))))), "",
                                ManifestKeyHolder.GetInt(411540) <> 0) <> 0 Then
                            If App.StringComparer.CompareString(
                                TextTrimmer.Trim(
                                  StringConverter.ToText(
                                    GridCellDataReader.GetData(
                                        AddressedCellReader.GetCellByAddress(
                                          SheetAccessor2.GetCells(
                                            GridAccessor.GetCurrentWorksheet(ReoGridControl1)),
                                          FilterBuilder.BuildFilter(
                                              ManifestDataHolder.GetString2(43634),
                                              IndexBoxer.ToText(dataRowIndex)))))), "",
                                ManifestKeyHolder.GetInt(411544) <> 0) = 0 Then
                                If MessageBoxPresenter.ShowMessage(
                                    ManifestDataHolder.GetString2(498770),
                                    ManifestDataHolder.GetString2(5520), CType(ManifestKeyHolder.GetInt(411548), MessageBoxButtons),
                                    CType(ManifestKeyHolder.GetInt(411552), MessageBoxIcon)) <> ManifestKeyHolder.GetInt(411556) Then

                                    ' Leaving the loop here skips the checks on any later rows,
                                    ' and the save goes on.
                                    Exit For
                                Else
                                    GridRefresher.Refresh(ReoGridControl1)
                                    EnabledStateSetter.SetEnabled(btn_Save, ManifestKeyHolder.GetInt(411560) <> 0)
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next
                End If
                ' Any exception while collecting source and detail rows is reported here, and
                ' the save is abandoned through EnableSave.
                Try
                    ' Cells are ordered by column, so SourceTable rows are added column by column.
                    ' Within a column they keep the order that CellCollector.Collect gives.
                    Dim orderedCells As List(Of Cell) = (From d In CellCollector.Collect(_selectedRange)
                                                         Where d.SetMisc = ManifestKeyHolder.GetInt(411564) <> 0
                                                         Order By d.Column
                                                         Select d).ToList()

                    For Each sourceCell As Cell In orderedCells
                        ' The target cell is in the same row as the source cell, at a fixed column
                        ' index from ManifestKeyHolder.
                        Dim targetCell As Cell = IndexedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), RowIndexer2.GetRow(sourceCell), ManifestKeyHolder.GetInt(411568))
                        ' An empty target gets the source row number written into it before its
                        ' SourceTable row is built. That row's content field is read after the
                        ' write.
                        If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(targetCell))), "", ManifestKeyHolder.GetInt(411572) <> 0) = 0 Then
                            CellDataWriter.SetData(targetCell, RowIndexer2.GetRow(sourceCell))
                            Dim sourceRow As DataRow = DataRowFactory.NewRow(SourceTable)
                            ' The element name comes from ResolveElementNode of the target cell,
                            ' not the source cell.
                            RowValueWriter.SetRowValue(sourceRow,
                            ManifestDataHolder.GetString2(362122), ResolveElementNode(targetCell).ElementName)
                            ' The key field is the GetRow value for the source cell, a fixed
                            ' separator, then the element name. The same layout is used at
                            ' each key write below and for DetailTable, so all of them must
                            ' change together.
                            RowValueWriter.SetRowValue(sourceRow,
                            ManifestDataHolder.GetString2(135666), FilterBuilder3.BuildFilter(IndexBoxer.ToText(RowIndexer2.GetRow(sourceCell)), ManifestDataHolder.GetString2(126228), ResolveElementNode(targetCell).ElementName))
                            ' For rows built from a single cell, the field named by 219197 is left
                            ' empty. Only rows built from detail entries put a CellRef there.
                            RowValueWriter.SetRowValue(sourceRow,
                            ManifestDataHolder.GetString2(219197), "")
                            RowValueWriter.SetRowValue(sourceRow,
                            ManifestDataHolder.GetString2(28060), _reportCode)
                            RowValueWriter.SetRowValue(sourceRow,
                            ManifestDataHolder.GetString2(45848), IndexBoxer.ToText(CurrentRound))
                            RowValueWriter.SetRowValue(sourceRow,
                            ManifestDataHolder.GetString2(21383), SessionState.Clean(CellDataReader.ReadContent(targetCell)))
                            DataRowAdder.AddRow(RowCollectionProvider.GetRows(SourceTable), sourceRow)
                        End If
                        ' When IsDuplicateCell is False, one SourceTable row is built from the
                        ' cell's own content. When it is True, one row is built for each tag entry
                        ' that contains the marker text.
                        If Not IsDuplicateCell(sourceCell, ManifestKeyHolder.GetInt(411576)) Then
                            Dim sourceRow2 As DataRow = DataRowFactory.NewRow(SourceTable)
                            RowValueWriter.SetRowValue(sourceRow2,
                            ManifestDataHolder.GetString2(362122), ResolveElementNode(sourceCell).ElementName)
                            RowValueWriter.SetRowValue(sourceRow2,
                            ManifestDataHolder.GetString2(135666), FilterBuilder3.BuildFilter(IndexBoxer.ToText(RowIndexer2.GetRow(sourceCell)), ManifestDataHolder.GetString2(126228), ResolveElementNode(sourceCell).ElementName))
                            RowValueWriter.SetRowValue(sourceRow2,
                            ManifestDataHolder.GetString2(219197), "")
                            RowValueWriter.SetRowValue(sourceRow2,
                            ManifestDataHolder.GetString2(28060), _reportCode)
                            RowValueWriter.SetRowValue(sourceRow2,
                            ManifestDataHolder.GetString2(45848), IndexBoxer.ToText(CurrentRound))
                            RowValueWriter.SetRowValue(sourceRow2,
                            ManifestDataHolder.GetString2(21383), SessionState.Clean(CellDataReader.ReadContent(sourceCell)))
                            DataRowAdder.AddRow(RowCollectionProvider.GetRows(SourceTable), sourceRow2)
                        Else
                            ' The tag is indexed late-bound and converted to a key for the marker
                            ' test. Only entries that pass the test are cast to CellDetails, so
                            ' entries without the marker are never cast in this loop.
                            For detailIndex As Integer = ManifestKeyHolder.GetInt(411584) To ListCounter.GetCount(
                                CellDataAccessor.GetTag(sourceCell)) - ManifestKeyHolder.GetInt(411580)
                                If StringMatcher.Contains(KeyConverter.ToKey(App.LateIndexReader.InvokeGet(CellDataAccessor.GetTag(sourceCell), New Object() {detailIndex}, Nothing)), ManifestDataHolder.GetString2(498974)) Then
                                    Dim sourceRow3 As DataRow = DataRowFactory.NewRow(SourceTable)
                                    RowValueWriter.SetRowValue(sourceRow3,
                                    ManifestDataHolder.GetString2(362122), ResolveElementNode(sourceCell).ElementName)
                                    RowValueWriter.SetRowValue(sourceRow3,
                                    ManifestDataHolder.GetString2(135666), FilterBuilder3.BuildFilter(IndexBoxer.ToText(RowIndexer2.GetRow(sourceCell)), ManifestDataHolder.GetString2(126228), ResolveElementNode(sourceCell).ElementName))
                                    ' AccountName, CellRef and CellData are all read from the same
                                    ' CellDetails entry, so each detail row carries the values of
                                    ' one entry.
                                    RowValueWriter.SetRowValue(sourceRow3,
                                    ManifestDataHolder.GetString2(218258), SessionState.Clean(
                                        DirectCast(IndexedItemReader.GetItem(CellDataAccessor.GetTag(sourceCell), detailIndex), CellDetails).AccountName))
                                    RowValueWriter.SetRowValue(sourceRow3,
                                    ManifestDataHolder.GetString2(219197), SessionState.Clean(
                                        DirectCast(IndexedItemReader.GetItem(CellDataAccessor.GetTag(sourceCell), detailIndex), CellDetails).CellRef))
                                    RowValueWriter.SetRowValue(sourceRow3,
                                    ManifestDataHolder.GetString2(28060), _reportCode)
                                    RowValueWriter.SetRowValue(sourceRow3,
                                    ManifestDataHolder.GetString2(45848), IndexBoxer.ToText(CurrentRound))
                                    RowValueWriter.SetRowValue(sourceRow3,
                                    ManifestDataHolder.GetString2(21383), SessionState.Clean(
                                        DirectCast(IndexedItemReader.GetItem(CellDataAccessor.GetTag(sourceCell), detailIndex), CellDetails).CellData))
                                    DataRowAdder.AddRow(RowCollectionProvider.GetRows(SourceTable), sourceRow3)
                                End If
                            Next
                        End If
                        ' Only the first detail entry without the marker, and whose split
                        ' gives more than the threshold number of parts, produces a
                        ' DetailTable row. The Exit For ignores later entries. An entry whose
                        ' inner split is shorter than expected throws, and the catch then
                        ' reports it and abandons the save.
                        For partIndex As Integer = ManifestKeyHolder.GetInt(411604) To ListCounter.GetCount(
                            CellDataAccessor.GetTag(sourceCell)) - ManifestKeyHolder.GetInt(411600)
                            If Not StringMatcher.Contains(KeyConverter.ToKey(App.LateIndexReader.InvokeGet(CellDataAccessor.GetTag(sourceCell), New Object() {partIndex}, Nothing)), ManifestDataHolder.GetString2(498974)) Then
                                ' The split is a late-bound call on the tag entry, with one
                                ' separator from ManifestDataHolder and options from
                                ' ManifestKeyHolder.
                                Dim parts() As String = MemberInvoker2.InvokeSheetMember(
                                                            App.LateIndexReader.InvokeGet(CellDataAccessor.GetTag(sourceCell), New Object() {partIndex}, Nothing), Nothing,
                                                            ManifestDataHolder.GetString2(59201), New Object() {
                                                                           New String() {
                                                                               ManifestDataHolder.GetString2(495188)},
                                                                           CType(ManifestKeyHolder.GetInt(411644), StringSplitOptions)
                                                                       }, Nothing, Nothing,
                                    Nothing)

                                ' Entries with too few parts are skipped and the loop moves on, so
                                ' the parts indexed below exist on this path.
                                If parts.Count() > ManifestKeyHolder.GetInt(411648) Then
                                    ' Each DetailTable row also appends one part to SelectedKeys.
                                    ' The index that ListIndexer.Add returns is not used further
                                    ' here.
                                    Dim keyIndex As Integer = ListIndexer.Add(SelectedKeys, parts(ManifestKeyHolder.GetInt(411652)))
                                    Dim detailRow As DataRow = DataRowFactory.NewRow(DetailTable)
                                    ' The element-name piece of this key is a further split of one
                                    ' part, at a fixed piece index. It is not taken from
                                    ' ResolveElementNode.
                                    RowValueWriter.SetRowValue(detailRow,
                                    ManifestDataHolder.GetString2(135666), FilterBuilder3.BuildFilter(IndexBoxer.ToText(RowIndexer2.GetRow(sourceCell)), ManifestDataHolder.GetString2(126228), StringSplitter.Split(parts(ManifestKeyHolder.GetInt(411656)), New String() {ManifestDataHolder.GetString2(12799)}, CType(ManifestKeyHolder.GetInt(411668), StringSplitOptions))(ManifestKeyHolder.GetInt(411672))))
                                    RowValueWriter.SetRowValue(detailRow,
                                    ManifestDataHolder.GetString2(42269), TextConverter.Normalize(parts(ManifestKeyHolder.GetInt(411676))))
                                    RowValueWriter.SetRowValue(detailRow,
                                    ManifestDataHolder.GetString2(45848), IndexBoxer.ToText(CurrentRound))
                                    ' The integer field value, the date format and the number
                                    ' format are fixed values, the same on every DetailTable row,
                                    ' taken from ManifestKeyHolder and AppSettings.
                                    RowValueWriter.SetRowValue(detailRow,
                                    ManifestDataHolder.GetString2(498997), ManifestKeyHolder.GetInt(411680))
                                    RowValueWriter.SetRowValue(detailRow,
                                    ManifestDataHolder.GetString2(140600), AppSettings.DefaultDateFormat)
                                    RowValueWriter.SetRowValue(detailRow,
                                    ManifestDataHolder.GetString2(140650), AppSettings.DefaultNumberFormat)
                                    RowValueWriter.SetRowValue(detailRow,
                                    ManifestDataHolder.GetString2(42294), TextConverter.Normalize(parts(ManifestKeyHolder.GetInt(411684))))
                                    DataRowAdder.AddRow(RowCollectionProvider.GetRows(DetailTable), detailRow)
                                    Exit For
                                End If
                            End If
                        Next
                    Next
                Catch ex As Exception
                    ' Jumping to EnableSave skips SaveCellValues and every later save step, and it
                    ' skips the HasChanges assignment. This method does not remove rows already
                    ' added to SourceTable or DetailTable before the error.
                    SessionState.ShowError(FilterBuilder.BuildFilter(
                            ManifestDataHolder.GetString2(499161),
                            ExceptionFormatter.FormatMessage(ex)))
                    GoTo EnableSave
                End Try
            Else

                ' When GroupBox1 is visible, ComboBox2 must have a selected index at or above the
                ' threshold. Otherwise the user is told, focus moves to the combo box, and the
                ' save is abandoned through EnableSave.
                If App.StringComparer.CompareString(AppSettings.HelpText, "", ManifestKeyHolder.GetInt(411692) <> 0) = 0 Then
                    If ControlStateChecker.IsVisible(GroupBox1) Then
                        If ComboSelectedIndexReader.GetSelectedIndex(ComboBox2) < ManifestKeyHolder.GetInt(411696) Then
                            Dim answer As DialogResult = MessageService.ShowMessage(ManifestDataHolder.GetString2(499012),
                                                                           ManifestDataHolder.GetString2(99458))

                            Dim comboFocused As Boolean = ControlFocuser.Focus(ComboBox2)
                            GoTo EnableSave
                        End If
                    End If
                End If
                ' FillGridCells again runs before ValidateRangeRows. In this branch the prompt has
                ' its own caption, and a matching answer abandons the save.
                FillGridCells()
                If App.StringComparer.CompareString(AppSettings.HelpText, "", ManifestKeyHolder.GetInt(411700) <> 0) = 0 Then
                    If Not ValidateRangeRows() Then
                        If MessageBoxPresenter.ShowMessage(ManifestDataHolder.GetString2(498528),
                                                    ManifestDataHolder.GetString2(499049), CType(ManifestKeyHolder.GetInt(411704), MessageBoxButtons),
                                                    CType(ManifestKeyHolder.GetInt(411708), MessageBoxIcon)) = ManifestKeyHolder.GetInt(411712) Then

                            GoTo EnableSave
                        End If
                    End If
                End If
                If App.StringComparer.CompareString(AppSettings.HelpText, "", ManifestKeyHolder.GetInt(411716) <> 0) = 0 Then
                    ' For either of the two report codes, a flagged cell whose data equals the
                    ' fixed text stops the save. The loop exits at the first such cell.
                    If App.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode),
                          TextNormalizer.NormalizeKey(
                              ManifestDataHolder.GetString2(
                                  29792)), ManifestKeyHolder.GetInt(411720) <> 0) = 0 OrElse
                                App.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode),
                          TextNormalizer.NormalizeKey(
                              ManifestDataHolder.GetString2(
                                  30039)), ManifestKeyHolder.GetInt(411724) <> 0) = 0 Then

                        Dim flaggedCells As List(Of Cell) = (From d As Cell
                                                             In CellCollector.Collect(_selectedRange)
                                                             Where d.SetMisc = ManifestKeyHolder.GetInt(411736) <> 0
                                                             Select d
                                                             ).ToList()
                        For Each flaggedCell As Cell In flaggedCells
                            If ConditionalEqualityChecker.IsEqual(GridCellDataReader.GetData(flaggedCell), ManifestDataHolder.GetString2(45514),
                                               ManifestKeyHolder.GetInt(411728) <> 0) Then
                                Dim answer As DialogResult = MessageService.ShowMessage(ManifestDataHolder.GetString2(499070),
                                                                               ManifestDataHolder.GetString2(39993))

                                GridRefresher.Refresh(ReoGridControl1)
                                EnabledStateSetter.SetEnabled(btn_Save, ManifestKeyHolder.GetInt(411732) <> 0)
                                Exit Sub

                            End If
                        Next
                    End If
                End If

                ' Unlike the source branch, these cells are not ordered, so ResultTable rows
                ' follow the order that CellCollector.Collect gives.
                Dim resultCells As List(Of Cell) = (From d As Cell In CellCollector.Collect(_selectedRange)
                                                    Where d.SetMisc = ManifestKeyHolder.GetInt(411740) <> 0
                                                    Select d
                                                    ).ToList()
                For Each resultCell As Cell In resultCells
                    If Not IsDuplicateCell(resultCell, ManifestKeyHolder.GetInt(411736)) Then
                        Dim resultRow As DataRow = DataRowFactory.NewRow(ResultTable)
                        ' The tag holds mixed entries. One index holds a List(Of ElementNode),
                        ' whose node at a fixed index gives the element name. Another index holds
                        ' the key value, and a range of entries holds CellDetails.
                        RowValueWriter.SetRowValue(resultRow, ManifestDataHolder.GetString2(362122), NodeItemReader.GetItem(
                            DirectCast(
                                  IndexedItemReader.GetItem(CellDataAccessor.GetTag(resultCell), ManifestKeyHolder.GetInt(411740)),
                                      List(Of ElementNode)), ManifestKeyHolder.GetInt(411744)).ElementName)
                        RowValueWriter.SetRowValue(resultRow, ManifestDataHolder.GetString2(135666), ValueUnwrapper.GetObject(
                            IndexedItemReader.GetItem(CellDataAccessor.GetTag(resultCell), ManifestKeyHolder.GetInt(411748))))
                        RowValueWriter.SetRowValue(resultRow, ManifestDataHolder.GetString2(351251), _reportCode)
                        RowValueWriter.SetRowValue(resultRow, ManifestDataHolder.GetString2(45848), IndexBoxer.ToText(CurrentRound))
                        RowValueWriter.SetRowValue(resultRow, ManifestDataHolder.GetString2(21383), SessionState.Clean(CellDataReader.ReadContent(resultCell)))
                        ' A nested late-bound index reads one ElementNode from the tag. Whether
                        ' its ParentNode is Nothing decides which of two values from
                        ' ManifestKeyHolder goes into the field named by 362086.
                        If DirectCast(App.LateIndexReader.InvokeGet(App.LateIndexReader.InvokeGet(CellDataAccessor.GetTag(resultCell), New Object() {ManifestKeyHolder.GetInt(411760)}, Nothing),
                                                                  New Object() {ManifestKeyHolder.GetInt(411772)}, Nothing), ElementNode).ParentNode Is Nothing Then
                            RowValueWriter.SetRowValue(resultRow, ManifestDataHolder.GetString2(362086), ManifestKeyHolder.GetInt(411776))
                        Else
                            RowValueWriter.SetRowValue(resultRow, ManifestDataHolder.GetString2(362086), ManifestKeyHolder.GetInt(411780))
                        End If

                        DataRowAdder.AddRow(RowCollectionProvider.GetRows(ResultTable), resultRow)
                    Else
                        ' Every entry in this range is cast to CellDetails. The start index must
                        ' therefore lie past the entries used as the node list and key, or
                        ' DirectCast throws and the outer Catch reports it.
                        For detailIndex As Integer = ManifestKeyHolder.GetInt(411788) To ListCounter.GetCount(CellDataAccessor.GetTag(resultCell)) - ManifestKeyHolder.GetInt(411784)
                            Dim resultRow2 As DataRow = DataRowFactory.NewRow(ResultTable)

                            ' Each detail row repeats the element name and key of the cell, and
                            ' only the CellDetails values change from row to row.
                            RowValueWriter.SetRowValue(resultRow2, ManifestDataHolder.GetString2(362122),
                                NodeItemReader.GetItem(
                                    DirectCast(
                                      IndexedItemReader.GetItem(
                                        CellDataAccessor.GetTag(resultCell), ManifestKeyHolder.GetInt(411792)),
                                      List(Of ElementNode)), ManifestKeyHolder.GetInt(411796)).ElementName)
                            RowValueWriter.SetRowValue(resultRow2, ManifestDataHolder.GetString2(135666),
                                ValueUnwrapper.GetObject(
                                    IndexedItemReader.GetItem(
                                        CellDataAccessor.GetTag(resultCell), ManifestKeyHolder.GetInt(411800))))
                            RowValueWriter.SetRowValue(resultRow2,
                            ManifestDataHolder.GetString2(351251), _reportCode)
                            RowValueWriter.SetRowValue(resultRow2,
                            ManifestDataHolder.GetString2(45848), IndexBoxer.ToText(CurrentRound))
                            RowValueWriter.SetRowValue(resultRow2,
                            ManifestDataHolder.GetString2(21383), SessionState.Clean(DirectCast(
                                  IndexedItemReader.GetItem(
                                    CellDataAccessor.GetTag(resultCell), detailIndex), CellDetails).CellData))
                            RowValueWriter.SetRowValue(resultRow2,
                            ManifestDataHolder.GetString2(218258), SessionState.Clean(DirectCast(
                                  IndexedItemReader.GetItem(
                                    CellDataAccessor.GetTag(resultCell), detailIndex), CellDetails).AccountName))
                            RowValueWriter.SetRowValue(resultRow2,
                            ManifestDataHolder.GetString2(219197), SessionState.Clean(DirectCast(
                                  IndexedItemReader.GetItem(
                                    CellDataAccessor.GetTag(resultCell), detailIndex), CellDetails).CellRef))
                            If DirectCast(App.LateIndexReader.InvokeGet(App.LateIndexReader.InvokeGet(CellDataAccessor.GetTag(resultCell), New Object() {ManifestKeyHolder.GetInt(411812)}, Nothing),
                                                                      New Object() {ManifestKeyHolder.GetInt(411824)}, Nothing), ElementNode).ParentNode Is Nothing Then
                                RowValueWriter.SetRowValue(resultRow2, ManifestDataHolder.GetString2(362086), ManifestKeyHolder.GetInt(411828))
                            Else
                                RowValueWriter.SetRowValue(resultRow2, ManifestDataHolder.GetString2(362086), ManifestKeyHolder.GetInt(411832))
                            End If

                            DataRowAdder.AddRow(RowCollectionProvider.GetRows(ResultTable), resultRow2)
                        Next
                    End If
                Next
            End If

            ' These steps run in a fixed order, after both branches have added their rows. Any
            ' exception from them goes to the outer Catch, and HasChanges is still assigned
            ' afterwards.
            SaveCellValues()

            SaveRecords()

            RefreshTable()

            LoadReferenceData()
            RefreshView()
            ' The highlighting below reads _collectedItems after CollectMismatchedCells has run.
            CollectMismatchedCells()
            If ListCounter.GetCount(_collectedItems) > ManifestKeyHolder.GetInt(411840) Then
                Dim firstPending As Integer = ManifestKeyHolder.GetInt(411844)
                For itemIndex As Integer = ManifestKeyHolder.GetInt(411852) To ListCounter.GetCount(_collectedItems) - ManifestKeyHolder.GetInt(411848)
                    ' firstPending works as a flag. The selection block runs only while it is zero
                    ' and gives it a new value on entry, which limits how often the worksheet
                    ' selection moves. Colouring still runs for every item.
                    If firstPending = 0 Then

                        firstPending = ManifestKeyHolder.GetInt(411856)
                        ' The range address is built the same way as in the ratio check: the item
                        ' text, a fixed separator, and the item text again.
                        Dim address As String = StringConverter.ToText(StringJoiner2.Join(
                                                StringJoiner2.Join(
                                              IndexedItemReader.GetItem(_collectedItems, itemIndex), ManifestDataHolder.GetString2(80676)), IndexedItemReader.GetItem(_collectedItems, itemIndex)))
                        SheetSelectionRangeReader.GetSelection(GridAccessor.GetCurrentWorksheet(ReoGridControl1))

                        RangeSelector.SelectRange(GridAccessor.GetCurrentWorksheet(ReoGridControl1), New RangePosition(address))
                        SelectionStyler.SetSelectionStyle(GridAccessor.GetCurrentWorksheet(ReoGridControl1), CType(ManifestKeyHolder.GetInt(411860), WorksheetSelectionStyle))
                    End If

                    Dim rangeArgs As Object() = New Object() {IndexedItemReader.GetItem(_collectedItems, itemIndex)}
                    ' copyBack marks the argument as one the late-bound call may change. When the
                    ' call reports a change, the new value replaces the item in _collectedItems at
                    ' the same index.
                    Dim copyBack As Boolean() = New Boolean() {ManifestKeyHolder.GetInt(411880) <> 0}
                    ' The Cells collection of the current worksheet is queried late-bound by
                    ' member name with the item as argument, and it returns the range object that
                    ' gets styled.
                    Dim rangeObject As Object = MemberInvoker2.InvokeSheetMember(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), Nothing,
                                                                                 ManifestDataHolder.GetString2(334167),
                                                                                 rangeArgs, Nothing, Nothing, copyBack)
                    If copyBack(ManifestKeyHolder.GetInt(411884)) Then
                        IndexedItemWriter.SetItem(_collectedItems, itemIndex, ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(rangeArgs(ManifestKeyHolder.GetInt(411888)))))
                    End If

                    ' A member of the range object is fetched with no arguments. The colour from
                    ' AlertStyle.GetColor is then assigned to a member of that result through a
                    ' late-bound set.
                    Dim styleTarget As Object = MemberInvoker2.InvokeSheetMember(rangeObject, Nothing,
                                                                                 ManifestDataHolder.GetString2(377285),
                                                                                 New Object() {}, Nothing, Nothing,
                                                                                 Nothing)
                    LateComplexSetter.InvokeSet(styleTarget, Nothing,
                                         ManifestDataHolder.GetString2(497473),
                                         New Object() {
                                             AlertStyle.GetColor()
                                         }, Nothing, Nothing, ManifestKeyHolder.GetInt(411904) <> 0,
                                         ManifestKeyHolder.GetInt(411908) <> 0)
                Next
            End If


            GridRefresher.Refresh(ReoGridControl1)
            ' RefreshSummary runs only under the HelpText gate, after the grid has been refreshed.
            If App.StringComparer.CompareString(AppSettings.HelpText, "", ManifestKeyHolder.GetInt(411916) <> 0) = 0 Then
                RefreshSummary()
            End If

        Catch ex As Exception
            ' Unexpected errors anywhere in the save are shown with a fixed prefix. Control then
            ' falls through, so HasChanges is still assigned and the button state is still set.
            SessionState.ShowError(FilterBuilder.BuildFilter(
                    ManifestDataHolder.GetString2(499161),
                    ExceptionFormatter.FormatMessage(ex)))
        End Try
        ' HasChanges is assigned only on a normal finish or after the outer Catch. GoTo EnableSave
        ' jumps past this line.
        HasChanges = ManifestKeyHolder.GetInt(411920) <> 0
EnableSave:
        ' Every path that does not leave by Exit Sub ends here, so this line sets the final state
        ' of btn_Save.
        EnabledStateSetter.SetEnabled(btn_Save, ManifestKeyHolder.GetInt(411924) <> 0)
    End Sub

End Class
