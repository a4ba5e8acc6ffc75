' Runs the worksheet behind frm_FillTouple. On load it pulls two data sets from the remote server
' and sets _errorCount from the second. It then writes the report rows and sets the caption, the
' lbl_Monetory text and the Btn_FillDir state. Sheet events keep the grid in line: SelectionChange
' and KeyDown set the sheet flag by the active cell's row, column and the mode flags; EndEdit
' formats and converts the committed value by its column's header text; and one keyed command runs
' ResetSheetValues over the whole grid. Changing cmb_year clears the sheets, recomputes
' _scaleFactor and AppSettings.ScrollOffsetY, then refreshes categories or fills cells.
' ParseTimeValue is the shared conversion, and its arithmetic depends on _errorCount, which
' OnFormLoad sets.
Imports System.Reflection
Imports AxOWC11
Imports OWC11
Imports App

Partial Public Class frm_FillTouple
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the form loads. Order matters: both data sets are fetched and _errorCount is set
    ''' before WriteReportRows and the header scan, because GetPeriodLabel reads _errorCount here
    ''' and ParseTimeValue reads it later. An exception stops setup at the failing step and is
    ''' logged and passed to ErrorHandler.Recover, so controls set after that step keep their
    ''' designer state.
    ''' </summary>
    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Applies a sheet range whose address joins a keyed text with the current
            ' AppSettings.ScrollOffsetY, so the range follows the scroll offset held at load time.
            ActiveSheetRangeSelector.Apply(ExcelObj, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(413417), IndexBoxer.ToText(AppSettings.ScrollOffsetY)))
            ' Window state and the label colour come from keyed integers; the colour is built from
            ' three keyed components in order.
            WindowStateSetter.SetWindowState(Me, CType(ManifestKeyHolder.GetInt(282656), FormWindowState))
            BackColorSetter.SetBackColor(Label2, ColorFactory.CreateColor(ManifestKeyHolder.GetInt(282660), ManifestKeyHolder.GetInt(282664), ManifestKeyHolder.GetInt(282668)))
            ' _resultDataSet is created empty and then filled in place by the remote call, which
            ' gets the report subtitle, the query text, the last message and a further keyed text.
            _resultDataSet = DataSetFactory.CreateDataSet()
            Dim query As String = ManifestDataHolder.GetString2(413436)
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(413436), AppSettings.LastMessage, _resultDataSet, ManifestDataHolder.GetString2(388350))
            query = ManifestDataHolder.GetString2(58140)
            ' A second data set is filled only so that one field of it can set _errorCount.
            Dim layerData As DataSet = DataSetFactory.CreateDataSet()
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, query, AppSettings.LastMessage, layerData, ManifestDataHolder.GetString2(58217))
            ' _errorCount is one keyed field of one keyed row in one keyed table of layerData. It
            ' is turned into a key, read as a number, rounded, and cast to Integer.
            _errorCount = CInt(IntegerConverter.RoundValue(NumberConverter.Format(KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(layerData), ManifestKeyHolder.GetInt(282672))), ManifestKeyHolder.GetInt(282676)), ManifestDataHolder.GetString2(58238))))))

            ' Report rows are written unless detail rows are present without summary rows. With
            ' _hasDetailRows False the first branch runs, with both flags True the second runs,
            ' and detail rows alone skip the write.
            If _hasDetailRows = False Then
                WriteReportRows()
            ElseIf _hasSummaryRows = True Then
                WriteReportRows()
            End If

            ' The caption is a keyed prefix joined with the text already in lbl_Name.
            FormTextSetter.SetText(Me, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(413485), LabelTextReader.GetText(lbl_Name)))

            ' The header scan runs only when _errorCount exceeds a keyed threshold; otherwise
            ' lbl_Monetory gets the keyed default text.
            If _errorCount > ManifestKeyHolder.GetInt(282680) Then
                ' X1 is the sheet column index being tested and moves by its own keyed step. The
                ' loop counter X never appears in the body and only bounds how many columns are
                ' tried, up to _columnCount.
                Dim X1 As Integer = ManifestKeyHolder.GetInt(282684)
                ' found starts from the low byte of a keyed integer read as a Boolean. A match
                ' sets it again, so the fallback text after the loop is skipped.
                Dim found As Boolean = (ManifestKeyHolder.GetInt(282688) And 255) <> 0
                For X As Integer = ManifestKeyHolder.GetInt(282692) To _columnCount Step ManifestKeyHolder.GetInt(282716)
                    ' A column matches when its cell in the keyed header row equals the keyed type
                    ' text and the test of X1 against a keyed bound gives the keyed value; both
                    ' parts must hold.
                    If BoolConverter2.ToBoolean(BoolPairOperator.AndValues(ValueEqualityChecker.AreEqual(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToChar(X1)), ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(129509), ManifestKeyHolder.GetInt(282696) <> 0), CObj(If(X1 > ManifestKeyHolder.GetInt(282700), 1, 0) = ManifestKeyHolder.GetInt(282704)))) Then
                        ' The label wraps the period name from GetPeriodLabel(_errorCount) between
                        ' two keyed texts. The first matching column ends the scan, so later
                        ' matches are never looked at.
                        LabelTextSetter.SetText(lbl_Monetory, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(413502), GetPeriodLabel(_errorCount), ManifestDataHolder.GetString2(413575)))
                        found = (ManifestKeyHolder.GetInt(282708) And 255) <> 0
                        Exit For
                    End If
                    ' X1 advances independently of X, so the columns tested depend on X1's keyed
                    ' start and step, not on the loop counter.
                    X1 = X1 + ManifestKeyHolder.GetInt(282712)
                Next
                ' If no column matched, the label falls back to the same default text used when
                ' the threshold is not passed.
                If found = False Then LabelTextSetter.SetText(lbl_Monetory, ManifestDataHolder.GetString2(413652))
            Else
                ' Below the threshold no column is read at all.
                LabelTextSetter.SetText(lbl_Monetory, ManifestDataHolder.GetString2(413652))
            End If
            ' Btn_FillDir gets one of two keyed enabled states, chosen by whether the content of a
            ' keyed range compares equal to Nothing.
            If ConditionalEqualityChecker.IsEqual(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(134363), ValueUnwrapper.GetObject(Missing.Value))), Nothing, ManifestKeyHolder.GetInt(282720) <> 0) Then
                EnabledStateSetter.SetEnabled(Btn_FillDir, ManifestKeyHolder.GetInt(282724) <> 0)
            Else
                EnabledStateSetter.SetEnabled(Btn_FillDir, ManifestKeyHolder.GetInt(282728) <> 0)
            End If
        Catch ex As Exception
            ' Load errors are logged and recovered without being rethrown.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Maps a unit index to a period name with five keyed comparisons tested in order; the first
    ''' match assigns its keyed text and leaves. When none matches, the result is never assigned, so
    ''' the function returns Nothing, the default for String.
    ''' </summary>
    Private Function GetPeriodLabel(unitIndex As Integer) As String

        If unitIndex = ManifestKeyHolder.GetInt(282732) Then GetPeriodLabel = ManifestDataHolder.GetString2(78528) : Exit Function
        If unitIndex = ManifestKeyHolder.GetInt(282736) Then GetPeriodLabel = ManifestDataHolder.GetString2(78547) : Exit Function
        If unitIndex = ManifestKeyHolder.GetInt(282740) Then GetPeriodLabel = ManifestDataHolder.GetString2(78558) : Exit Function
        If unitIndex = ManifestKeyHolder.GetInt(282744) Then GetPeriodLabel = ManifestDataHolder.GetString2(78575) : Exit Function
        If unitIndex = ManifestKeyHolder.GetInt(282748) Then GetPeriodLabel = ManifestDataHolder.GetString2(78588) : Exit Function

    End Function

    ''' <summary>
    ''' Reacts only to one keyed command id; every other command passes through without action. The
    ''' event's command and the keyed id are compared as objects in a keyed compare mode.
    ''' </summary>
    Private Sub OnSheetCommandExecute(sender As Object, e As ISpreadsheetEventSink_CommandExecuteEvent) Handles ExcelObj.CommandExecute
        Try
            If ConditionalEqualityChecker.IsEqual(CObj(e.command), CObj(ManifestKeyHolder.GetInt(282752)), ManifestKeyHolder.GetInt(282756) <> 0) Then
                ResetSheetValues()
            End If
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Reapplies number formats and converts values across the grid, from the first data row to
    ''' AppSettings.ScrollOffsetY and across columns up to _columnCount plus a keyed offset. Each
    ''' cell's handling is chosen by the type text in its column's header row. OnSheetEndEdit
    ''' applies the same rules to a single cell, so change both together.
    ''' </summary>
    Private Sub ResetSheetValues()
        Try
            ' The sheet flag is switched to a keyed state before any cell is written, but only
            ' when the flag currently reads as enabled.
            If EnabledFlagReader.IsEnabled(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj))) Then
                SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(282760) <> 0)
            End If
            ' coldid carries the column part of an address and is rebuilt for every Y before it is
            ' used.
            Dim Y, X As Integer
            Dim coldid As String = ""
            ' First pass: formats the cells of the first column row by row and stops at the first
            ' blank cell. Rows after a gap keep their old format even when they lie within
            ' ScrollOffsetY.
            For X = ManifestKeyHolder.GetInt(282764) To AppSettings.ScrollOffsetY Step ManifestKeyHolder.GetInt(282772)
                If App.StringComparer.CompareString(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(X)), ValueUnwrapper.GetObject(Missing.Value))))), "", ManifestKeyHolder.GetInt(282768) <> 0) = 0 Then
                    Exit For
                End If
                ' Every non-blank cell before the first gap gets the same keyed format.
                NumberFormatSetter.SetNumberFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(X)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(134368))
            Next

            ' Second pass: nested loops over rows X and columns Y; each cell in the area is
            ' visited once per reset.
            For X = ManifestKeyHolder.GetInt(282776) To AppSettings.ScrollOffsetY Step ManifestKeyHolder.GetInt(282864)

                For Y = ManifestKeyHolder.GetInt(282784) To _columnCount + ManifestKeyHolder.GetInt(282780) Step ManifestKeyHolder.GetInt(282860)

                    ' Columns past a keyed index get a two-part id: the prefix text used for the
                    ' first column, then the letter for Y less a keyed offset. Lower columns get a
                    ' single letter. OnFillButtonClick builds the same kind of id, but it switches
                    ' with >= and its own keyed bounds.
                    If Y > ManifestKeyHolder.GetInt(282788) Then
                        Dim GC As Integer = Y - ManifestKeyHolder.GetInt(282792)
                        coldid = FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToChar(GC + ManifestKeyHolder.GetInt(282796))))
                    Else
                        coldid = ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToChar(Y + ManifestKeyHolder.GetInt(282800)))
                    End If

                    ' The time-type branch needs both the header text to match and the active
                    ' cell's column to be above a keyed bound. When the bound fails, a time-type
                    ' column falls through to the later tests.
                    If BoolConverter2.ToBoolean(BoolPairOperator.AndValues(ValueEqualityChecker.AreEqual(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))), ManifestDataHolder.GetString2(129509), ManifestKeyHolder.GetInt(282804) <> 0), CObj(RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) > ManifestKeyHolder.GetInt(282808)))) Then

                        ' Blank cells are skipped; only cells with text are converted.
                        If App.StringComparer.CompareString(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, IndexFormatter.ToText(X)), ValueUnwrapper.GetObject(Missing.Value))))), "", ManifestKeyHolder.GetInt(282812) <> 0) <> 0 Then

                            ' A cell that holds a keyed marker text is cleared to an empty string
                            ' instead of being converted.
                            If App.StringComparer.CompareString(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, IndexFormatter.ToText(X)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(6934), ManifestKeyHolder.GetInt(282816) <> 0) = 0 Then
                                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, IndexFormatter.ToText(X)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), "")
                            ElseIf _errorCount = ManifestKeyHolder.GetInt(282820) Or _errorCount = ManifestKeyHolder.GetInt(282824) Then
                                NumberFormatSetter.SetNumberFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, IndexFormatter.ToText(X)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(45514))
                                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, IndexFormatter.ToText(X)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ParseTimeValue(StringConverter.ToText(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, IndexFormatter.ToText(X)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))))
                            Else
                                ' For any other _errorCount the cell gets another format, and the
                                ' ParseTimeValue result is passed through NumberFormatter with a
                                ' keyed pattern before it is written.
                                NumberFormatSetter.SetNumberFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, IndexFormatter.ToText(X)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(134339))
                                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, IndexFormatter.ToText(X)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), NumberFormatter.FormatValue(ParseTimeValue(StringConverter.ToText(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, IndexFormatter.ToText(X)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))), ManifestDataHolder.GetString2(58274)))
                            End If
                        End If

                    ElseIf ConditionalEqualityChecker.IsEqual(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))), ManifestDataHolder.GetString2(129925), ManifestKeyHolder.GetInt(282828) <> 0) Then
                        ' The remaining header types only change the number format; the cell value
                        ' is not rewritten.
                        NumberFormatSetter.SetNumberFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, IndexFormatter.ToText(X)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(134339))
                    ElseIf BoolConverter2.ToBoolean(BoolConverter.AndValues(BoolConverter.AndValues(ValueEqualityChecker.AreEqual(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))), ManifestDataHolder.GetString2(129776), ManifestKeyHolder.GetInt(282832) <> 0), ValueEqualityChecker.AreEqual(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))), ManifestDataHolder.GetString2(129925), ManifestKeyHolder.GetInt(282836) <> 0)), ValueEqualityChecker.AreEqual(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))), ManifestDataHolder.GetString2(129799), ManifestKeyHolder.GetInt(282840) <> 0))) Then
                        ' This header group shares one keyed format.
                        NumberFormatSetter.SetNumberFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, IndexFormatter.ToText(X)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(413737))
                    ElseIf ConditionalEqualityChecker.IsEqual(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))), ManifestDataHolder.GetString2(134400), ManifestKeyHolder.GetInt(282844) <> 0) Then
                        ' Another header text maps to its own keyed format.
                        NumberFormatSetter.SetNumberFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, IndexFormatter.ToText(X)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(6098))
                    ElseIf ConditionalEqualityChecker.IsEqual(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))), ManifestDataHolder.GetString2(134616), ManifestKeyHolder.GetInt(282848) <> 0) Then
                        NumberFormatSetter.SetNumberFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, IndexFormatter.ToText(X)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(134339))
                    ElseIf ConditionalEqualityChecker.IsEqual(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))), ManifestDataHolder.GetString2(129912), ManifestKeyHolder.GetInt(282852) <> 0) Then
                        ' For this header type the format is set on the active cell, not on the
                        ' cell at coldid and row X. The format depends on whether
                        ' AppSettings.WindowY equals a keyed value.
                        If AppSettings.WindowY = ManifestKeyHolder.GetInt(282856) Then
                            NumberFormatSetter.SetNumberFormat(ActiveRangeGetter.GetActiveCell(ExcelObj), ManifestDataHolder.GetString2(134339))
                        Else
                            NumberFormatSetter.SetNumberFormat(ActiveRangeGetter.GetActiveCell(ExcelObj), ManifestDataHolder.GetString2(45514))
                        End If
                    End If

                Next
            Next

        Catch ex As Exception
            ' A failure stops the reset at the current cell; cells already handled keep their new
            ' formats and values.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Turns typed text into a number by splitting it at a keyed separator text. For two keyed
    ''' _errorCount values the text is used as given. Otherwise it is first multiplied by a keyed
    ''' constant and turned back into text, and each result in that branch is divided by a keyed
    ''' constant. Text without the separator is parsed whole.
    ''' </summary>
    Private Function ParseTimeValue(value As String) As Double
        If _errorCount = ManifestKeyHolder.GetInt(282868) Or _errorCount = ManifestKeyHolder.GetInt(282872) Then
            ' In each branch the head is the slice from a keyed start whose length equals the
            ' separator's position. The tail, read from the separator onward with the separator
            ' included, decides whether a keyed constant adjusts the head.
            If StringMatcher.Contains(value, ManifestDataHolder.GetString2(3022)) Then
                ' Whole values at or above a keyed threshold add a constant when the tail reaches
                ' its bound.
                If NumberConverter.Format(value) >= ManifestKeyHolder.GetConstant(282876) Then
                    If NumberConverter.Format(StringSlicer.Substring(value, CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(282884) Then
                        ' Tail at or above its bound: the head plus a keyed constant; otherwise
                        ' the head alone.
                        ParseTimeValue = NumberConverter.Format(SubstringExtractor.Substring(value, ManifestKeyHolder.GetInt(282892), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) + ManifestKeyHolder.GetConstant(282896)
                    Else
                        ParseTimeValue = NumberConverter.Format(SubstringExtractor.Substring(value, ManifestKeyHolder.GetInt(282904), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022))))
                    End If
                Else
                    ' Below the first threshold the same tail test subtracts a constant instead of
                    ' adding one.
                    If NumberConverter.Format(StringSlicer.Substring(value, CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(282908) Then
                        ParseTimeValue = NumberConverter.Format(SubstringExtractor.Substring(value, ManifestKeyHolder.GetInt(282916), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) - ManifestKeyHolder.GetConstant(282920)
                    Else
                        ParseTimeValue = NumberConverter.Format(SubstringExtractor.Substring(value, ManifestKeyHolder.GetInt(282928), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022))))
                    End If

                End If

            Else
                ' No separator: the text is parsed as a number directly.
                ParseTimeValue = NumberConverter.Format(value)
            End If

        Else
            ' value is replaced by the scaled number rendered back as text, so the separator test
            ' below runs on the scaled text, not on the original input.
            value = DoubleFormatter.ToText(NumberConverter.Format(value) * ManifestKeyHolder.GetConstant(282932))
            If StringMatcher.Contains(value, ManifestDataHolder.GetString2(3022)) Then
                ' The same add-or-subtract split as above, applied to the scaled text.
                If NumberConverter.Format(value) >= ManifestKeyHolder.GetConstant(282940) Then

                    If NumberConverter.Format(StringSlicer.Substring(value, CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(282948) Then
                        ' In this branch every result, adjusted or not, is divided by a keyed
                        ' constant to undo the scaling.
                        ParseTimeValue = (NumberConverter.Format(SubstringExtractor.Substring(value, ManifestKeyHolder.GetInt(282956), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) + ManifestKeyHolder.GetConstant(282960)) / ManifestKeyHolder.GetConstant(282968)
                    Else
                        ParseTimeValue = NumberConverter.Format(SubstringExtractor.Substring(value, ManifestKeyHolder.GetInt(282976), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) / ManifestKeyHolder.GetConstant(282980)
                    End If

                Else
                    If NumberConverter.Format(StringSlicer.Substring(value, CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(282988) Then
                        ' Below the threshold the subtraction happens before the division, as in
                        ' the unscaled branch.
                        ParseTimeValue = (NumberConverter.Format(SubstringExtractor.Substring(value, ManifestKeyHolder.GetInt(282996), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) - ManifestKeyHolder.GetConstant(283000)) / ManifestKeyHolder.GetConstant(283008)
                    Else
                        ParseTimeValue = NumberConverter.Format(SubstringExtractor.Substring(value, ManifestKeyHolder.GetInt(283016), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) / ManifestKeyHolder.GetConstant(283020)
                    End If
                End If
            Else
                ' Scaled text without a separator is divided back by a keyed constant.
                ParseTimeValue = NumberConverter.Format(value) / ManifestKeyHolder.GetConstant(283028)
            End If
        End If
    End Function

    ''' <summary>
    ''' Runs on every selection change: sets the sheet flag for the new active cell, then rewrites
    ''' the report rows. The mode flags are tested in the order detail, summary, total, and only the
    ''' first True one applies. Landing on one of that mode's keyed columns or its keyed row sets
    ''' the flag, pauses for a keyed delay, logs a keyed message and returns before WriteReportRows.
    ''' </summary>
    Private Sub ApplyEditRules(sender As Object, e As EventArgs) Handles ExcelObj.SelectionChange
        Try

            If _hasDetailRows = True Then
                ' Detail mode holds back four keyed columns and one keyed row; summary and total
                ' modes each hold back one column and one row.
                If RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(283036) Or RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(283040) Or RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(283044) Or RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(283048) Or RangeRowInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(283052) Then
                    SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(283056) <> 0)
                    ThreadSleepHelper.Wait(ManifestKeyHolder.GetInt(283060))
                    App.EventLog.Write(ManifestDataHolder.GetString2(58770))
                    Exit Sub
                End If
                ' Any other cell in this mode gets the other keyed flag state before the row check
                ' below.
                SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(283064) <> 0)
            ElseIf _hasSummaryRows = True Then
                ' Reached only when _hasDetailRows is not True.
                If RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(283068) Or RangeRowInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(283072) Then
                    SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(283076) <> 0)
                    ThreadSleepHelper.Wait(ManifestKeyHolder.GetInt(283080))
                    App.EventLog.Write(ManifestDataHolder.GetString2(58770))
                    Exit Sub
                End If
                SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(283084) <> 0)
            ElseIf _hasTotalRows = True Then
                ' Reached only when neither of the earlier flags is True; with no flag set, only
                ' the row check below runs.
                If RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(283088) Or RangeRowInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(283092) Then
                    SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(283096) <> 0)
                    ThreadSleepHelper.Wait(ManifestKeyHolder.GetInt(283100))
                    App.EventLog.Write(ManifestDataHolder.GetString2(58770))
                    Exit Sub
                End If
                SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(283104) <> 0)
            End If

            ' A second check on a keyed row sets the flag again, overriding the state set by the
            ' mode branch. It returns early unless _isReady is True, which OnSheetKeyDown sets.
            If RangeRowInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(283108) Then
                SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(283112) <> 0)
                If _isReady = False Then
                    ThreadSleepHelper.Wait(ManifestKeyHolder.GetInt(283116))
                    App.EventLog.Write(ManifestDataHolder.GetString2(58770))
                    Exit Sub
                End If
            Else
                ' All other rows get a keyed flag state before the report rows are rewritten.
                SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(283120) <> 0)
            End If
            ' Reached only when no early return fired.
            WriteReportRows()
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Applies the header-driven format rules of ResetSheetValues to the single cell being
    ''' committed; for the time-type header it also replaces the committed value. Only cells past a
    ''' keyed column and a keyed row are handled.
    ''' </summary>
    Private Sub OnSheetEndEdit(sender As Object, e As ISpreadsheetEventSink_EndEditEvent) Handles ExcelObj.EndEdit
        Try
            If RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) > ManifestKeyHolder.GetInt(283124) And RangeRowInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) > ManifestKeyHolder.GetInt(283128) Then
                ' The address is read in a keyed reference style, then the column id is cut from
                ' it at a fixed offset and length.
                Dim cellAddress As String = RangeAddressReader.GetAddress(ActiveRangeGetter.GetActiveCell(ExcelObj), ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(Missing.Value), CType(ManifestKeyHolder.GetInt(283132), XlReferenceStyle), ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(Missing.Value))
                Dim coldid As String = SubstringExtractor.Substring(cellAddress, ManifestKeyHolder.GetInt(283136), ManifestKeyHolder.GetInt(283140))
                ' A column id of two letters runs past the fixed cut, so the letters that follow
                ' it are kept too.
                For Each ch As Char In cellAddress.Substring(ManifestKeyHolder.GetInt(283136) + ManifestKeyHolder.GetInt(283140))
                    If Not Char.IsLetter(ch) Then Exit For
                    coldid &= ch
                Next
                ' For the time-type header the number format follows the same _errorCount test
                ' that ParseTimeValue uses.
                If ConditionalEqualityChecker.IsEqual(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))), ManifestDataHolder.GetString2(129509), ManifestKeyHolder.GetInt(283144) <> 0) = True Then

                    If _errorCount = ManifestKeyHolder.GetInt(283148) Or _errorCount = ManifestKeyHolder.GetInt(283152) Then
                        NumberFormatSetter.SetNumberFormat(ActiveRangeGetter.GetActiveCell(ExcelObj), ManifestDataHolder.GetString2(45514))
                        ' The typed value is read from e.finalValue, converted by ParseTimeValue
                        ' and written back as a boxed Double, so the sheet stores the converted
                        ' number rather than the typed text.
                        ByRefSetter.Assign(e.finalValue, DoubleBoxer.Box(ParseTimeValue(StringConverter.ToText(EditValueCopier.GetValue(e.finalValue)))))
                    Else
                        NumberFormatSetter.SetNumberFormat(ActiveRangeGetter.GetActiveCell(ExcelObj), ManifestDataHolder.GetString2(134339))
                        ByRefSetter.Assign(e.finalValue, DoubleBoxer.Box(ParseTimeValue(StringConverter.ToText(EditValueCopier.GetValue(e.finalValue)))))
                    End If
                    ' The sheet is refreshed after the committed value is replaced.
                    SpreadsheetRefresher.Refresh(ExcelObj)

                ElseIf ConditionalEqualityChecker.IsEqual(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))), ManifestDataHolder.GetString2(129925), ManifestKeyHolder.GetInt(283156) <> 0) Then
                    ' The other header types only change the cell's number format, as in
                    ' ResetSheetValues.
                    NumberFormatSetter.SetNumberFormat(ActiveRangeGetter.GetActiveCell(ExcelObj), ManifestDataHolder.GetString2(134339))
                ElseIf BoolConverter2.ToBoolean(BoolConverter.AndValues(ValueEqualityChecker.AreEqual(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))), ManifestDataHolder.GetString2(129776), ManifestKeyHolder.GetInt(283160) <> 0), ValueEqualityChecker.AreEqual(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))), ManifestDataHolder.GetString2(129799), ManifestKeyHolder.GetInt(283164) <> 0))) Then
                    NumberFormatSetter.SetNumberFormat(ActiveRangeGetter.GetActiveCell(ExcelObj), ManifestDataHolder.GetString2(413737))
                ElseIf ConditionalEqualityChecker.IsEqual(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))), ManifestDataHolder.GetString2(134400), ManifestKeyHolder.GetInt(283168) <> 0) Then
                    NumberFormatSetter.SetNumberFormat(ActiveRangeGetter.GetActiveCell(ExcelObj), ManifestDataHolder.GetString2(6098))
                ElseIf ConditionalEqualityChecker.IsEqual(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))), ManifestDataHolder.GetString2(134616), ManifestKeyHolder.GetInt(283172) <> 0) Then
                    NumberFormatSetter.SetNumberFormat(ActiveRangeGetter.GetActiveCell(ExcelObj), ManifestDataHolder.GetString2(134339))
                ElseIf ConditionalEqualityChecker.IsEqual(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))), ManifestDataHolder.GetString2(129912), ManifestKeyHolder.GetInt(283176) <> 0) Then
                    ' As in ResetSheetValues, this header type's format depends on
                    ' AppSettings.WindowY.
                    If AppSettings.WindowY = ManifestKeyHolder.GetInt(283180) Then
                        NumberFormatSetter.SetNumberFormat(ActiveRangeGetter.GetActiveCell(ExcelObj), ManifestDataHolder.GetString2(134339))
                    Else
                        NumberFormatSetter.SetNumberFormat(ActiveRangeGetter.GetActiveCell(ExcelObj), ManifestDataHolder.GetString2(45514))
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are logged and recovered; this handler never cancels the edit.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Six keyed key codes set _isReady and show a tooltip for the active cell. Any other key only
    ''' updates the sheet flag according to the active row.
    ''' </summary>
    Private Sub OnSheetKeyDown(sender As Object, e As ISpreadsheetEventSink_KeyDownEvent) Handles ExcelObj.KeyDown
        Try

            If e.keyCode = ManifestKeyHolder.GetInt(283184) Or e.keyCode = ManifestKeyHolder.GetInt(283188) Or e.keyCode = ManifestKeyHolder.GetInt(283192) Or e.keyCode = ManifestKeyHolder.GetInt(283196) Or e.keyCode = ManifestKeyHolder.GetInt(283200) Or e.keyCode = ManifestKeyHolder.GetInt(283204) Then
                ' _isReady is read by ApplyEditRules to decide whether a selection on its keyed
                ' row returns early.
                _isReady = ManifestKeyHolder.GetInt(283208) <> 0
                Try
                    ' The column id comes from the address text: the part after a keyed start, cut
                    ' at the first occurrence of a keyed separator text.
                    Dim coldid As String = StringSlicer.Substring(RangeAddressReader.GetAddress(ActiveRangeGetter.GetActiveCell(ExcelObj), ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(Missing.Value), CType(ManifestKeyHolder.GetInt(283212), XlReferenceStyle), ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(Missing.Value)), ManifestKeyHolder.GetInt(283216))
                    coldid = SubstringExtractor.Substring(coldid, ManifestKeyHolder.GetInt(283220), IndexFinder.IndexOf(coldid, ManifestDataHolder.GetString2(58819)))
                    ' The cursor position is taken before ComputeTupleValue runs, so the tooltip
                    ' appears where the cursor was when the key was pressed.
                    Dim cursorPoint As Point = New Point(XCoordinateReader.GetX(PointFactory.GetCursorPosition()), YCoordinateReader.GetY(PointFactory.GetCursorPosition()))
                    Dim tipText As String = ComputeTupleValue()
                    ' Empty tooltip text goes to ProcessRangeAddress instead of showing a tooltip.
                    If App.StringComparer.CompareString(tipText, "", ManifestKeyHolder.GetInt(283224) <> 0) = 0 Then
                        ProcessRangeAddress()
                    Else
                        ' The tooltip gets keyed balloon, active and icon settings and the
                        ' column's header-row text as its title. It is bound to the sheet control
                        ' with the computed text and shown at the captured point.
                        ToolTipBalloonToggler.SetFlag(TT_Sheet, ManifestKeyHolder.GetInt(283228) <> 0)
                        ToolTipActiveSetter.SetActive(TT_Sheet, ManifestKeyHolder.GetInt(283232) <> 0)
                        ToolTipIconSetter.SetIcon(TT_Sheet, CType(ManifestKeyHolder.GetInt(283236), ToolTipIcon))
                        ToolTipTextSetter.SetTitle(TT_Sheet, StringConverter.ToText(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(coldid, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))
                        ToolTipSheetBinder.Bind(TT_Sheet, ExcelObj, tipText)
                        ToolTipShower.Show(TT_Sheet, "", Nothing, cursorPoint)
                    End If
                Catch ex As Exception
                    ' The inner catch keeps a tooltip failure from reaching the outer handler.
                    ErrorLogger.LogException(ex)
                    ErrorHandler.Recover()
                End Try
            Else
                ' On the keyed row the flag is set only when it does not read as enabled, followed
                ' by the pause and log message. On other rows a keyed state is set without any
                ' check.
                If RangeRowInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(283240) Then

                    If Not EnabledFlagReader.IsEnabled(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj))) Then
                        SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(283244) <> 0)
                        ThreadSleepHelper.Wait(ManifestKeyHolder.GetInt(283248))
                        App.EventLog.Write(ManifestDataHolder.GetString2(58770))
                    End If
                Else
                    SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(283252) <> 0)
                End If

            End If
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub


    ''' <summary>
    ''' Runs on cmb_year.SelectedIndexChanged. Indices at or below a keyed threshold only clear the
    ''' sheets. Otherwise it clears, picks _scaleFactor for two keyed indices, recomputes
    ''' AppSettings.ScrollOffsetY from the queried value, and then either refreshes categories or
    ''' fills cells from _cachedDataSet.
    ''' </summary>
    Private Sub OnFillButtonClick(sender As Object, e As EventArgs) Handles cmb_year.SelectedIndexChanged

        ' The wait form is stored in AppSettings.WaitForm so the early exit and the final close
        ' act on the same instance.
        AppSettings.WaitForm = New frm_wait

        TopMostSetter.SetTopMost(AppSettings.WaitForm, ManifestKeyHolder.GetInt(283256) <> 0)
        FormShower.ShowForm(AppSettings.WaitForm)

        ' DoEvents lets the wait form paint before the work below blocks the thread.
        PendingEventsProcessor.DoEvents()
        ' m is the running output row counter for the fill loop; it advances only when a match is
        ' written in the keyed key column.
        Dim m As Integer = ManifestKeyHolder.GetInt(283260)

        ' A selection at or below the threshold only clears the sheets; the wait form is
        ' closed before returning.
        If ComboSelectedIndexReader.GetSelectedIndex(cmb_year) <= ManifestKeyHolder.GetInt(283264) Then
            ClearWorksheets()
            FormCloser.CloseForm(AppSettings.WaitForm)
            Exit Sub
        End If

        ClearWorksheets()

        ' Only two keyed indices set _scaleFactor; any other index above the threshold keeps the
        ' previous value, which then filters the row selection below.
        If ComboSelectedIndexReader.GetSelectedIndex(cmb_year) = ManifestKeyHolder.GetInt(283268) Then
            _scaleFactor = TextNumberParser.ToNumber(AppSettings.DefaultDateFormat)
        ElseIf ComboSelectedIndexReader.GetSelectedIndex(cmb_year) = ManifestKeyHolder.GetInt(283272) Then
            _scaleFactor = TextNumberParser.ToNumber(AppSettings.DefaultNumberFormat)
        End If

        ' The queried value is kept in _adjustedValue. ScrollOffsetY is the last row that
        ' ResetSheetValues visits, so it must be set before that call.
        Dim resultValue As Double = QueryResultValue(NumberConverter.Format(LabelTextReader.GetText(IdLabel)))
        _adjustedValue = resultValue
        If resultValue > ManifestKeyHolder.GetConstant(283276) Then
            ' Above a keyed threshold, the value plus a keyed constant is rounded to become the
            ' new offset; otherwise a keyed default is used.
            AppSettings.ScrollOffsetY = CInt(IntegerConverter.RoundValue(resultValue + ManifestKeyHolder.GetConstant(283284)))
        Else
            AppSettings.ScrollOffsetY = ManifestKeyHolder.GetInt(283292)
        End If
        ' With GroupBox1 visible, no cells are filled here; the category path runs instead.
        If ControlStateChecker.IsVisible(GroupBox1) Then
            ' The selected category is stored in _currentValue only if it is non-empty after
            ' SessionState.Clean; an empty selection keeps the previous value.
            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(ComboSelectedValueReader.GetValue(CategoryCombo)))), "", ManifestKeyHolder.GetInt(283296) <> 0) <> 0 Then _currentValue = ValueUnwrapper.GetObject(ComboSelectedValueReader.GetValue(CategoryCombo))

            ClearWorksheets()
            ' RefreshCategories is given _pendingValue, not the value just stored.
            RefreshCategories(_pendingValue)
        Else

            Try

                ' The number in IdLabel is passed to LoadFilteredData before _cachedDataSet is
                ' read below.
                LoadFilteredData(TextNumberParser.ToNumber(LabelTextReader.GetText(IdLabel)))

                ' The fill runs only when the keyed table of _cachedDataSet has more rows than a
                ' keyed minimum.
                If RowCounter.GetCount(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_cachedDataSet), ManifestKeyHolder.GetInt(283300)))) > ManifestKeyHolder.GetInt(283304) Then
                    ClearWorksheets()
                    For Y As Integer = ManifestKeyHolder.GetInt(283308) To _fillIndex Step ManifestKeyHolder.GetInt(283376)
                        ' For each group Y up to _fillIndex, the rows whose keyed fields match Y
                        ' and the current _scaleFactor are selected.
                        Dim Rowse() As DataRow = RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(_cachedDataSet), ManifestKeyHolder.GetInt(283312)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(411406), IndexFormatter.ToText(Y), ManifestDataHolder.GetString2(410717), DoubleFormatter.ToText(_scaleFactor)))
                        For X As Integer = ManifestKeyHolder.GetInt(283316) To _columnCount Step ManifestKeyHolder.GetInt(283372)
                            Dim colid As String
                            ' Column ids use the same two-part scheme as ResetSheetValues, here
                            ' switching at X >= a keyed index.
                            If X >= ManifestKeyHolder.GetInt(283320) Then
                                Dim GC As Integer = X - ManifestKeyHolder.GetInt(283324)
                                colid = FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToChar(GC + ManifestKeyHolder.GetInt(283328))))
                            Else
                                colid = ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToChar(X + ManifestKeyHolder.GetInt(283332)))
                            End If

                            ' Searches the selected rows for the first whose keyed field equals
                            ' this column's cell in a keyed row. It stops at the first match, so a
                            ' later duplicate in Rowse is ignored.
                            For Z As Integer = ManifestKeyHolder.GetInt(283340) To Rowse.Length - ManifestKeyHolder.GetInt(283336) Step ManifestKeyHolder.GetInt(283368)
                                If ConditionalEqualityChecker.IsEqual(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colid, ManifestDataHolder.GetString2(77933)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)), RowFieldReader.GetColumnValue(Rowse(Z), ManifestDataHolder.GetString2(411423)), ManifestKeyHolder.GetInt(283344) <> 0) Then
                                    ' Only in the keyed key column, m is written into the first
                                    ' column at row m plus a keyed offset, and then m advances.
                                    ' Columns visited later in the same Y pass write to the row
                                    ' that m now names.
                                    If X = ManifestKeyHolder.GetInt(283348) Then
                                        RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(m + ManifestKeyHolder.GetInt(283352))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), m)
                                        m = m + ManifestKeyHolder.GetInt(283356)
                                    End If
                                    ' The matched row's keyed value field goes into this column at
                                    ' a row derived from m by two keyed offsets.
                                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colid, IndexFormatter.ToText(m + ManifestKeyHolder.GetInt(283360) - ManifestKeyHolder.GetInt(283364))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Rowse(Z), ManifestDataHolder.GetString2(19943))))
                                    Exit For
                                End If
                            Next
                        Next
                    Next
                End If

                ' Report rows are written first, then ResetSheetValues formats and converts the
                ' filled cells up to the ScrollOffsetY set above.
                WriteReportRows()
                ResetSheetValues()

            Catch ex As Exception
                ErrorLogger.LogException(ex)
                ErrorHandler.Recover()
            End Try

        End If

        ' Closing the wait form has its own Try, so a failure here is logged without touching the
        ' fill already done.
        Try

            FormCloser.CloseForm(AppSettings.WaitForm)
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try

    End Sub

    ''' <summary>
    ''' Forwards the click to OnKeyDownFill with the sender and Nothing in place of event args, so
    ''' OnKeyDownFill gets no event data on this path.
    ''' </summary>
    Private Sub OnFillMouseClick(sender As Object, e As MouseEventArgs)
        OnKeyDownFill(ValueUnwrapper.GetObject(sender), Nothing)
    End Sub

    ''' <summary>
    ''' Forwards exactly as OnFillMouseClick does; both routes end in the same OnKeyDownFill call.
    ''' </summary>
    Private Sub OnCellMouseClick(sender As Object, e As MouseEventArgs)
        OnKeyDownFill(ValueUnwrapper.GetObject(sender), Nothing)
    End Sub

End Class
