' Reacts to events from the ExcelObj spreadsheet control for the fixed-asset grid: selection
' changes, executed commands, finished cell edits and key presses. Every handler reads the active
' cell's row and column through RangeColumnInfoReader.GetRow and RangeRowInfoReader.GetColumn,
' then compares them with ManifestKeyHolder.GetInt values to choose a branch. State is shared
' through the ExcelObj worksheet, whose sheet flag is switched by SheetProtectionToggler, and
' through the ExportMode and ReportType fields, which choose the number format and which edits are
' blanked. HandleCommandExecute runs the batch path: an optional clearing pass, then
' ProcessAssetRows, WriteHeaders and FormatWorkbook in that order. The edit and key handlers pass
' single cell values through ComputeAdjustedValue.
Imports App

Partial Public Class frm_FixedAssetsExcel2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every selection change. Labels are refreshed first, then up to four row tests run in
    ''' sequence. One positions the group box, one sets the sheet flag, one writes headers and
    ''' returns, and one imports rows. A match in the header test at 24 returns early, so the import
    ''' test at 28 never runs for those rows. No exception handler is set up here, so a failure in
    ''' any helper escapes to the control's event dispatch.
    ''' </summary>
    Private Sub HandleSelectionChanged(sender As System.Object, e As System.EventArgs) Handles ExcelObj.SelectionChange
        UpdateLabelTexts(ManifestKeyHolder.GetInt(302240))
        ' VB's And does not short-circuit, so the active-row lookup and the AiCheckBox read both
        ' run even when the row does not match. The group box is changed only when both hold.
        If RangeColumnInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(302244) And CheckBoxStateReader.IsChecked(AiCheckBox) Then
            ' Visibility is derived from a ManifestKeyHolder value compared with zero, and the
            ' position comes from two more values. Selecting the same row again reapplies the same
            ' state.
            VisibilitySetter.SetVisible(AiGroupBox, ManifestKeyHolder.GetInt(302248) <> 0)
            LocationSetter.SetLocation(AiGroupBox, New Point(ManifestKeyHolder.GetInt(302252), ManifestKeyHolder.GetInt(302256)))
            ' Repaints the spreadsheet first and then AiGroupBox, once the box's visibility and
            ' location have been set.
            ControlRepaintHelper.Refresh(ExcelObj)
            ControlRefresher2.Refresh(AiGroupBox)
        End If
        ' Matches when the active row equals any of four values or the active column equals a
        ' fifth. Or does not short-circuit, so all five reads of the active cell happen on every
        ' selection.
        If RangeColumnInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(302260) Or RangeColumnInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(302264) Or RangeColumnInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(302268) Or RangeColumnInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(302272) Or RangeRowInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(302276) Then
            ' The flag is written here only while EnabledFlagReader reports the sheet as not
            ' enabled. The Else branch at 22 writes its own value unconditionally whenever the
            ' position does not match.
            If Not EnabledFlagReader.IsEnabled(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj))) Then
                SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(302280) <> 0)
            End If
            ' Pauses for a ManifestKeyHolder interval inside the event handler, before an entry is
            ' written to App.EventLog.
            ThreadSleepHelper.Sleep(ManifestKeyHolder.GetInt(302284))
            App.EventLog.Write(ManifestDataHolder.GetString2(58770))
        Else
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(302288) <> 0)
        End If
        ' Each of these five rows rewrites the headers and leaves the handler at once. As a
        ' result, the import check below is reached only for rows outside this set.
        If RangeColumnInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(302292) Or RangeColumnInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(302296) Or RangeColumnInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(302300) Or RangeColumnInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(302304) Or RangeColumnInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(302308) Then
            WriteHeaders(ManifestKeyHolder.GetInt(302312))
            Return
        End If
        ' The column match is turned into 1 or 0 and compared with a third value. Depending on
        ' that value, the import requires the column either to match or to differ, but always on
        ' the given row.
        If RangeColumnInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(302316) And If(RangeRowInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(302320), 1, 0) = ManifestKeyHolder.GetInt(302324) Then
            ImportAssetRows()
        End If
    End Sub

    ''' <summary>
    ''' Walks a rectangular block of the worksheet, one row at a time and one column within each
    ''' row. Each non-empty cell is either cleared, when its text equals a marker string, or
    ''' reformatted and overwritten with ComputeAdjustedValue of its own current text. ExportMode
    ''' chooses which of two format strings is used for both the format property and the written
    ''' number. Cells are reached in two late-bound steps: Cells.Item with the row, then member
    ''' 49567 with the column as its only argument.
    ''' </summary>
    Private Sub ProcessAssetRows()
        Try
            ' This is the opposite guard to the selection handler: the flag is written only while
            ' the sheet reports enabled.
            If EnabledFlagReader.IsEnabled(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj))) Then
                SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(302328) <> 0)
            End If
            ' Do ... Loop While tests its bound after the body, so the starting row is processed
            ' even if it already exceeds the upper bound. The inner column loop behaves the same
            ' way.
            Dim row As Integer = ManifestKeyHolder.GetInt(302332)
            Do
                ' One row value is skipped entirely, and no cell in it is read or written.
                If row <> ManifestKeyHolder.GetInt(302336) Then
                    Dim column As Integer = ManifestKeyHolder.GetInt(302340)
                    Do
                        ' Fetches the header cell, which sits on a fixed row from
                        ' ManifestKeyHolder and in the current column. Its value is only compared
                        ' with Nothing at 53.
                        Dim headerItem As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(302344), ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                        Dim headerMember As String = ManifestDataHolder.GetString2(49567)
                        Dim args As Object() = New Object(ManifestKeyHolder.GetInt(302348) - 1) {}
                        args(ManifestKeyHolder.GetInt(302352)) = column
                        Dim copyBack As Boolean() = New Boolean(ManifestKeyHolder.GetInt(302356) - 1) {}
                        copyBack(ManifestKeyHolder.GetInt(302360)) = ManifestKeyHolder.GetInt(302364) <> 0
                        Dim headerCell As Object = MemberInvoker2.InvokeSheetMember(headerItem, Nothing, headerMember, args, Nothing, Nothing, copyBack)
                        ' The late-bound call may write a changed argument back into args. When
                        ' its copyBack slot is set, column is reloaded from args and converted to
                        ' Integer, so the loop counter follows whatever the call returned. The
                        ' same reload follows every cell lookup below.
                        If copyBack(ManifestKeyHolder.GetInt(302368)) Then
                            column = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(ManifestKeyHolder.GetInt(302372))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)), Integer)
                        End If
                        Dim headerEmpty As Boolean = ConditionalEqualityChecker.AreEqual(MemberInvoker2.InvokeSheetMember(headerCell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(302376) - 1) {}, Nothing, Nothing, Nothing), Nothing, ManifestKeyHolder.GetInt(302380) <> 0)
                        Dim rowItem As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), row, ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                        Dim rowMember As String = ManifestDataHolder.GetString2(49567)
                        args = New Object(ManifestKeyHolder.GetInt(302384) - 1) {}
                        args(ManifestKeyHolder.GetInt(302388)) = column
                        copyBack = New Boolean(ManifestKeyHolder.GetInt(302392) - 1) {}
                        copyBack(ManifestKeyHolder.GetInt(302396)) = ManifestKeyHolder.GetInt(302400) <> 0
                        Dim rowCell As Object = MemberInvoker2.InvokeSheetMember(rowItem, Nothing, rowMember, args, Nothing, Nothing, copyBack)
                        If copyBack(ManifestKeyHolder.GetInt(302404)) Then
                            column = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(ManifestKeyHolder.GetInt(302408))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)), Integer)
                        End If
                        ' A CompareString result other than zero means the cell text is not empty.
                        ' Empty cells are left untouched by both the clearing branch and the
                        ' rewrite branch.
                        If App.StringComparer.CompareString(StringConverter2.AsString(KeyConverter.ToKey(MemberInvoker2.InvokeSheetMember(rowCell, Nothing, ManifestDataHolder.GetString2(58785), New Object(ManifestKeyHolder.GetInt(302412) - 1) {}, Nothing, Nothing, Nothing))), "", ManifestKeyHolder.GetInt(302416) <> 0) <> 0 Then
                            Dim checkItem As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), row, ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                            Dim checkMember As String = ManifestDataHolder.GetString2(49567)
                            args = New Object(ManifestKeyHolder.GetInt(302420) - 1) {}
                            args(ManifestKeyHolder.GetInt(302424)) = column
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(302428) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(302432)) = ManifestKeyHolder.GetInt(302436) <> 0
                            Dim checkCell As Object = MemberInvoker2.InvokeSheetMember(checkItem, Nothing, checkMember, args, Nothing, Nothing, copyBack)
                            If copyBack(ManifestKeyHolder.GetInt(302440)) Then
                                column = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(ManifestKeyHolder.GetInt(302444))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)), Integer)
                            End If
                            ' A cell whose text equals the marker string is cleared instead of
                            ' being recomputed.
                            If App.StringComparer.CompareString(StringConverter2.AsString(KeyConverter.ToKey(MemberInvoker2.InvokeSheetMember(checkCell, Nothing, ManifestDataHolder.GetString2(58785), New Object(ManifestKeyHolder.GetInt(302448) - 1) {}, Nothing, Nothing, Nothing))), ManifestDataHolder.GetString2(6934), ManifestKeyHolder.GetInt(302452) <> 0) = 0 Then
                                Dim clearItem As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), row, ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                                Dim clearMember As String = ManifestDataHolder.GetString2(49567)
                                args = New Object(ManifestKeyHolder.GetInt(302456) - 1) {}
                                args(ManifestKeyHolder.GetInt(302460)) = column
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(302464) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(302468)) = ManifestKeyHolder.GetInt(302472) <> 0
                                Dim clearCell As Object = MemberInvoker2.InvokeSheetMember(clearItem, Nothing, clearMember, args, Nothing, Nothing, copyBack)
                                If copyBack(ManifestKeyHolder.GetInt(302476)) Then
                                    column = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(ManifestKeyHolder.GetInt(302480))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)), Integer)
                                End If
                                Dim clearProperty As String = ManifestDataHolder.GetString2(33016)
                                Dim clearArgs As Object() = New Object(ManifestKeyHolder.GetInt(302484) - 1) {}
                                clearArgs(ManifestKeyHolder.GetInt(302488)) = ""
                                ' Writes an empty string into the value property (member 33016) of
                                ' the same row and column.
                                LateComplexSetter.SetMember(clearCell, Nothing, clearProperty, clearArgs, Nothing, Nothing, ManifestKeyHolder.GetInt(302492) <> 0, ManifestKeyHolder.GetInt(302496) <> 0)
                            Else
                                Dim amount As Double
                                ' ExportMode equal to either of two values selects format string
                                ' 58269. Any other mode selects 58274. The two branches differ
                                ' only in that string.
                                If ExportMode = ManifestKeyHolder.GetInt(302500) Or ExportMode = ManifestKeyHolder.GetInt(302504) Then
                                    Dim formatItem As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), row, ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                                    Dim formatMember As String = ManifestDataHolder.GetString2(49567)
                                    args = New Object(ManifestKeyHolder.GetInt(302508) - 1) {}
                                    args(ManifestKeyHolder.GetInt(302512)) = column
                                    copyBack = New Boolean(ManifestKeyHolder.GetInt(302516) - 1) {}
                                    copyBack(ManifestKeyHolder.GetInt(302520)) = ManifestKeyHolder.GetInt(302524) <> 0
                                    Dim formatCell As Object = MemberInvoker2.InvokeSheetMember(formatItem, Nothing, formatMember, args, Nothing, Nothing, copyBack)
                                    If copyBack(ManifestKeyHolder.GetInt(302528)) Then
                                        column = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(ManifestKeyHolder.GetInt(302532))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)), Integer)
                                    End If
                                    Dim formatProperty As String = ManifestDataHolder.GetString2(58794)
                                    Dim formatArgs As Object() = New Object(ManifestKeyHolder.GetInt(302536) - 1) {}
                                    formatArgs(ManifestKeyHolder.GetInt(302540)) = ManifestDataHolder.GetString2(58269)
                                    ' Sets the cell's format property to the chosen pattern before
                                    ' the value is written. The same pattern formats the number at
                                    ' 131.
                                    LateComplexSetter.SetMember(formatCell, Nothing, formatProperty, formatArgs, Nothing, Nothing, ManifestKeyHolder.GetInt(302544) <> 0, ManifestKeyHolder.GetInt(302548) <> 0)
                                    Dim valueItem As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), row, ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                                    Dim valueMember As String = ManifestDataHolder.GetString2(49567)
                                    args = New Object(ManifestKeyHolder.GetInt(302552) - 1) {}
                                    args(ManifestKeyHolder.GetInt(302556)) = column
                                    copyBack = New Boolean(ManifestKeyHolder.GetInt(302560) - 1) {}
                                    copyBack(ManifestKeyHolder.GetInt(302564)) = ManifestKeyHolder.GetInt(302568) <> 0
                                    Dim valueCell As Object = MemberInvoker2.InvokeSheetMember(valueItem, Nothing, valueMember, args, Nothing, Nothing, copyBack)
                                    If copyBack(ManifestKeyHolder.GetInt(302572)) Then
                                        column = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(ManifestKeyHolder.GetInt(302576))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)), Integer)
                                    End If
                                    Dim valueProperty As String = ManifestDataHolder.GetString2(33016)
                                    Dim valueArgs As Object() = New Object(ManifestKeyHolder.GetInt(302580) - 1) {}
                                    ' The slot that receives the formatted amount is chosen by a
                                    ' ManifestKeyHolder index and filled only after the source
                                    ' value has been read.
                                    Dim valueIndex As Integer = ManifestKeyHolder.GetInt(302584)
                                    Dim sourceItem As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), row, ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                                    Dim sourceMember As String = ManifestDataHolder.GetString2(49567)
                                    args = New Object(ManifestKeyHolder.GetInt(302588) - 1) {}
                                    args(ManifestKeyHolder.GetInt(302592)) = column
                                    copyBack = New Boolean(ManifestKeyHolder.GetInt(302596) - 1) {}
                                    copyBack(ManifestKeyHolder.GetInt(302600)) = ManifestKeyHolder.GetInt(302604) <> 0
                                    Dim sourceCell As Object = MemberInvoker2.InvokeSheetMember(sourceItem, Nothing, sourceMember, args, Nothing, Nothing, copyBack)
                                    If copyBack(ManifestKeyHolder.GetInt(302608)) Then
                                        column = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(ManifestKeyHolder.GetInt(302612))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)), Integer)
                                    End If
                                    ' The source cell is the same row and column as the target, so
                                    ' the cell's current value is read as text, adjusted, and
                                    ' written back over itself. Processing the block twice
                                    ' therefore applies ComputeAdjustedValue twice.
                                    amount = ComputeAdjustedValue(StringConverter.ToText(MemberInvoker2.InvokeSheetMember(sourceCell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(302616) - 1) {}, Nothing, Nothing, Nothing)))
                                    valueArgs(valueIndex) = NumberFormatter.Format(amount, ManifestDataHolder.GetString2(58269))
                                    ' Writes the formatted text, not the Double itself, into the
                                    ' value property.
                                    LateComplexSetter.SetMember(valueCell, Nothing, valueProperty, valueArgs, Nothing, Nothing, ManifestKeyHolder.GetInt(302620) <> 0, ManifestKeyHolder.GetInt(302624) <> 0)
                                Else
                                    Dim formatItem As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), row, ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                                    Dim formatMember As String = ManifestDataHolder.GetString2(49567)
                                    args = New Object(ManifestKeyHolder.GetInt(302628) - 1) {}
                                    args(ManifestKeyHolder.GetInt(302632)) = column
                                    copyBack = New Boolean(ManifestKeyHolder.GetInt(302636) - 1) {}
                                    copyBack(ManifestKeyHolder.GetInt(302640)) = ManifestKeyHolder.GetInt(302644) <> 0
                                    Dim formatCell As Object = MemberInvoker2.InvokeSheetMember(formatItem, Nothing, formatMember, args, Nothing, Nothing, copyBack)
                                    If copyBack(ManifestKeyHolder.GetInt(302648)) Then
                                        column = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(ManifestKeyHolder.GetInt(302652))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)), Integer)
                                    End If
                                    Dim formatProperty As String = ManifestDataHolder.GetString2(58794)
                                    Dim formatArgs As Object() = New Object(ManifestKeyHolder.GetInt(302656) - 1) {}
                                    formatArgs(ManifestKeyHolder.GetInt(302660)) = ManifestDataHolder.GetString2(58274)
                                    LateComplexSetter.SetMember(formatCell, Nothing, formatProperty, formatArgs, Nothing, Nothing, ManifestKeyHolder.GetInt(302664) <> 0, ManifestKeyHolder.GetInt(302668) <> 0)
                                    Dim valueItem As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), row, ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                                    Dim valueMember As String = ManifestDataHolder.GetString2(49567)
                                    args = New Object(ManifestKeyHolder.GetInt(302672) - 1) {}
                                    args(ManifestKeyHolder.GetInt(302676)) = column
                                    copyBack = New Boolean(ManifestKeyHolder.GetInt(302680) - 1) {}
                                    copyBack(ManifestKeyHolder.GetInt(302684)) = ManifestKeyHolder.GetInt(302688) <> 0
                                    Dim valueCell As Object = MemberInvoker2.InvokeSheetMember(valueItem, Nothing, valueMember, args, Nothing, Nothing, copyBack)
                                    If copyBack(ManifestKeyHolder.GetInt(302692)) Then
                                        column = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(ManifestKeyHolder.GetInt(302696))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)), Integer)
                                    End If
                                    Dim valueProperty As String = ManifestDataHolder.GetString2(33016)
                                    Dim valueArgs As Object() = New Object(ManifestKeyHolder.GetInt(302700) - 1) {}
                                    Dim valueIndex As Integer = ManifestKeyHolder.GetInt(302704)
                                    Dim sourceItem As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), row, ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                                    Dim sourceMember As String = ManifestDataHolder.GetString2(49567)
                                    args = New Object(ManifestKeyHolder.GetInt(302708) - 1) {}
                                    args(ManifestKeyHolder.GetInt(302712)) = column
                                    copyBack = New Boolean(ManifestKeyHolder.GetInt(302716) - 1) {}
                                    copyBack(ManifestKeyHolder.GetInt(302720)) = ManifestKeyHolder.GetInt(302724) <> 0
                                    Dim sourceCell As Object = MemberInvoker2.InvokeSheetMember(sourceItem, Nothing, sourceMember, args, Nothing, Nothing, copyBack)
                                    If copyBack(ManifestKeyHolder.GetInt(302728)) Then
                                        column = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(ManifestKeyHolder.GetInt(302732))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)), Integer)
                                    End If
                                    amount = ComputeAdjustedValue(StringConverter.ToText(MemberInvoker2.InvokeSheetMember(sourceCell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(302736) - 1) {}, Nothing, Nothing, Nothing)))
                                    ' Mirrors 131 with the alternative format string, so the
                                    ' written text matches the format property set at 147.
                                    valueArgs(valueIndex) = NumberFormatter.Format(amount, ManifestDataHolder.GetString2(58274))
                                    LateComplexSetter.SetMember(valueCell, Nothing, valueProperty, valueArgs, Nothing, Nothing, ManifestKeyHolder.GetInt(302740) <> 0, ManifestKeyHolder.GetInt(302744) <> 0)
                                End If
                            End If
                        End If
                        ' Advances the column by a ManifestKeyHolder step. If the copy-back at any
                        ' lookup changed column, the step is applied to that changed value.
                        column += ManifestKeyHolder.GetInt(302748)
                    Loop While column <= ManifestKeyHolder.GetInt(302752)
                End If
                row += ManifestKeyHolder.GetInt(302756)
            Loop While row <= ManifestKeyHolder.GetInt(302760)
        Catch ex As Exception
            ' Any exception ends the remaining rows and columns at once. Cells already rewritten
            ' or cleared stay changed, and the failure is logged and passed to
            ' ErrorHandler.Recover rather than thrown to the caller.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Acts only for one command value. Because ProcessAssetRows catches its own exceptions, a
    ''' failure inside it still lets WriteHeaders and FormatWorkbook run afterwards.
    ''' </summary>
    Private Sub HandleCommandExecute(sender As System.Object, e As AxOWC11.ISpreadsheetEventSink_CommandExecuteEvent) Handles ExcelObj.CommandExecute
        If ConditionalEqualityChecker.AreEqual(e.command, ManifestKeyHolder.GetInt(302764), ManifestKeyHolder.GetInt(302768) <> 0) Then
            ' The clearing pass runs only when AiCheckBox is unchecked. With the box checked, rows
            ' are processed with their existing contents.
            If Not CheckBoxStateReader.IsChecked(AiCheckBox) Then
                Dim index As Integer = ManifestKeyHolder.GetInt(302772)
                Do
                    ' The check range is built from prefix 43469 plus the index, and its value is
                    ' cleaned and normalized before comparison. The loop stops at the first index
                    ' whose check cell is empty, so that index and every later one are not
                    ' cleared, even below the upper bound.
                    If App.StringComparer.CompareString(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(index)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))), "", ManifestKeyHolder.GetInt(302776) <> 0) = 0 Then
                        Exit Do
                    End If
                    ' Clears the cell addressed by the other prefix (44536) at the same index,
                    ' writing an empty string as its value.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(index)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value), "")
                    index += ManifestKeyHolder.GetInt(302780)
                Loop While index <= ManifestKeyHolder.GetInt(302784)
            End If
            ' Order matters: rows are rewritten first, headers are then rewritten over them, and
            ' formatting is applied last.
            ProcessAssetRows()
            WriteHeaders(ManifestKeyHolder.GetInt(302788))
            FormatWorkbook()
        End If
    End Sub

    Private Sub OnSheetChanged(sender As System.Object, e As System.EventArgs)
        ' Forwards the unwrapped sender to UpdateToolbarState with no second argument.
        UpdateToolbarState(ValueUnwrapper.GetObject(sender), Nothing)
    End Sub

    ''' <summary>
    ''' Replaces an edited value before it is committed, by writing into e.finalValue, which is
    ''' passed by reference from the control. Edits on rows strictly between two bounds are adjusted
    ''' numerically. On one row and column condition, the edit is blanked unless the row's lookup
    ''' cell holds an allowed key for the current ReportType.
    ''' </summary>
    Private Sub OnCellEndEdit(sender As System.Object, e As AxOWC11.ISpreadsheetEventSink_EndEditEvent) Handles ExcelObj.EndEdit
        Try
            ' Both bounds are exclusive. And does not short-circuit, so the active cell is read
            ' twice.
            If RangeColumnInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) > ManifestKeyHolder.GetInt(302792) And RangeColumnInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) < ManifestKeyHolder.GetInt(302796) Then
                Dim adjusted As Double
                ' Either ExportMode branch reads the pending edit through EditValueCopier, passes
                ' its text to ComputeAdjustedValue, and stores the boxed Double back into the same
                ' ByRef. The committed value is therefore the adjusted number, not what was typed.
                If ExportMode = ManifestKeyHolder.GetInt(302800) Or ExportMode = ManifestKeyHolder.GetInt(302804) Then
                    Dim finalValue As OWC11.[ByRef] = e.finalValue
                    adjusted = ComputeAdjustedValue(StringConverter.ToText(EditValueCopier.GetValue(e.finalValue)))
                    ByRefSetter.SetValue(finalValue, DoubleBoxer.Box(adjusted))
                Else
                    Dim finalValue As OWC11.[ByRef] = e.finalValue
                    adjusted = ComputeAdjustedValue(StringConverter.ToText(EditValueCopier.GetValue(e.finalValue)))
                    ByRefSetter.SetValue(finalValue, DoubleBoxer.Box(adjusted))
                End If
                ' Refreshes the spreadsheet and labels only after the adjusted value has been
                ' stored, and only inside the row range.
                SpreadsheetRefresher.Update(ExcelObj)
                UpdateLabelTexts(ManifestKeyHolder.GetInt(302808))
            End If
            ' Uses the same 1-or-0 column comparison as the import test in HandleSelectionChanged,
            ' on its own row and column values.
            If RangeColumnInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(302812) And If(RangeRowInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(302816), 1, 0) = ManifestKeyHolder.GetInt(302820) Then
                Dim activeCell As OWC11.Range = ActiveRangeGetter.GetActiveCell(ExcelObj)
                Dim rowNumber As Integer
                Dim missing1 As Object = ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
                Dim missing2 As Object = ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
                Dim referenceStyle As Integer = ManifestKeyHolder.GetInt(302824)
                Dim missing3 As Object = ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
                Dim missing4 As Object = ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
                Dim address As String = RangeAddressReader.GetAddress(activeCell, missing1, missing2, CType(referenceStyle, OWC11.XlReferenceStyle), missing3, missing4)
                Dim currentCell As OWC11.Range = ActiveRangeGetter.GetActiveCell(ExcelObj)
                missing4 = ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
                missing3 = ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
                Dim currentStyle As Integer = ManifestKeyHolder.GetInt(302828)
                missing2 = ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
                missing1 = ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
                ' Takes the active cell's address in a ManifestKeyHolder reference style and drops
                ' the characters before a fixed offset.
                Dim cellAddress As String = StringSlicer.Substring(RangeAddressReader.GetAddress(currentCell, missing4, missing3, CType(currentStyle, OWC11.XlReferenceStyle), missing2, missing1), ManifestKeyHolder.GetInt(302832))
                ' The row number is parsed from the text that begins a fixed offset past the first
                ' occurrence of marker 58819 in the trimmed address. It then picks the row of the
                ' lookup cell read below.
                rowNumber = CodeConverter.ToInt(StringSlicer.Substring(cellAddress, CharIndexFinder.IndexOf(cellAddress, ManifestDataHolder.GetString2(58819)) + ManifestKeyHolder.GetInt(302836)))
                ' Only two ReportType keys are handled. For any other report type, the edit passes
                ' through unchanged.
                If App.StringComparer.CompareString(TextNormalizer.Normalize(ReportType), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(13338)), ManifestKeyHolder.GetInt(302840) <> 0) = 0 Then
                    ' Reads the lookup cell (prefix 43469 on the same row) three times and
                    ' compares each normalized read with a different key. The edit is blanked when
                    ' none of the comparisons yields the result held in ManifestKeyHolder.
                    If Not (App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexBoxer.Box(rowNumber)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(62287)), ManifestKeyHolder.GetInt(302844) <> 0) = ManifestKeyHolder.GetInt(302848) Or App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexBoxer.Box(rowNumber)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(62378)), ManifestKeyHolder.GetInt(302852) <> 0) = ManifestKeyHolder.GetInt(302856) Or App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexBoxer.Box(rowNumber)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(62449)), ManifestKeyHolder.GetInt(302860) <> 0) = ManifestKeyHolder.GetInt(302864)) Then
                        ByRefSetter.SetValue(e.finalValue, "")
                    End If
                ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(ReportType), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(13402)), ManifestKeyHolder.GetInt(302868) <> 0) = 0 Then
                    ' The second report type allows two keys instead of three. Otherwise the rule
                    ' is the same: if the lookup cell matches neither key, the final value becomes
                    ' an empty string.
                    If Not (App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexBoxer.Box(rowNumber)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(44563)), ManifestKeyHolder.GetInt(302872) <> 0) = ManifestKeyHolder.GetInt(302876) Or App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexBoxer.Box(rowNumber)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(44668)), ManifestKeyHolder.GetInt(302880) <> 0) = ManifestKeyHolder.GetInt(302884)) Then
                        ByRefSetter.SetValue(e.finalValue, "")
                    End If
                End If
            End If
        Catch ex As Exception
            ' A failure while parsing the address or reading the lookup cell is logged and
            ' recovered here. In that case e.finalValue keeps whatever had been stored before the
            ' failure.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub

    Private Sub OnSpreadsheetClicked(sender As System.Object, e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The whole handler is skipped for one key on one row. Every other key press runs inside the
    ''' exception handler.
    ''' </summary>
    Private Sub HandleKeyDown(sender As System.Object, e As AxOWC11.ISpreadsheetEventSink_KeyDownEvent) Handles ExcelObj.KeyDown
        If Not (RangeColumnInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(302888) And e.keyCode = ManifestKeyHolder.GetInt(302892)) Then
            Try
                ' Any of six key codes refreshes the labels and headers. The value rewrite below
                ' runs only when the active cell also passes its position and emptiness checks.
                If e.keyCode = ManifestKeyHolder.GetInt(302896) Or e.keyCode = ManifestKeyHolder.GetInt(302900) Or e.keyCode = ManifestKeyHolder.GetInt(302904) Or e.keyCode = ManifestKeyHolder.GetInt(302908) Or e.keyCode = ManifestKeyHolder.GetInt(302912) Or e.keyCode = ManifestKeyHolder.GetInt(302916) Then
                    UpdateLabelTexts(ManifestKeyHolder.GetInt(302920))
                    WriteHeaders(ManifestKeyHolder.GetInt(302924))
                    ' Requires the row to be strictly between two bounds, the column to be above a
                    ' third, and the cleaned cell text to give a CompareString result different
                    ' from a ManifestKeyHolder value. Without short-circuiting, every part is
                    ' evaluated, including a second read of the cell value.
                    If RangeColumnInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) > ManifestKeyHolder.GetInt(302928) And RangeColumnInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) < ManifestKeyHolder.GetInt(302932) And RangeRowInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) > ManifestKeyHolder.GetInt(302936) And App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeValueReader.GetValue(ActiveRangeGetter.GetActiveCell(ExcelObj), ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), "", ManifestKeyHolder.GetInt(302940) <> 0) <> ManifestKeyHolder.GetInt(302944) Then
                        ' Writes ComputeAdjustedValue of the cell's current value straight back as
                        ' a Double, without the format string that ProcessAssetRows applies.
                        RangeWriter.SetCellValue(ActiveRangeGetter.GetActiveCell(ExcelObj), ValueUnwrapper.GetObject(System.Reflection.Missing.Value), ComputeAdjustedValue(StringConverter.ToText(RangeValueReader.GetValue(ActiveRangeGetter.GetActiveCell(ExcelObj), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))
                    End If
                End If
                ' One key on either of two rows sets the sheet flag to a fixed ManifestKeyHolder
                ' value, independent of the rewrite above.
                If e.keyCode = ManifestKeyHolder.GetInt(302948) And (RangeColumnInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(302952) Or RangeColumnInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(302956)) Then
                    SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(302960) <> 0)
                End If
            Catch ex As Exception
                ' Exceptions from the label, header or cell writes are logged and recovered, so
                ' the key press is never rethrown into the control.
                ErrorLogger.LogException(ex)
                ErrorHandler.Recover()
            End Try
        End If
    End Sub
End Class
