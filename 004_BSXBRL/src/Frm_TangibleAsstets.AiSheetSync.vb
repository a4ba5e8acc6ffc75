' Keeps three spreadsheet controls on one form in step: the main sheet ExcelObj, the auxiliary
' sheet Excel_AI and AxSpreadsheet1. Selection and key handlers switch each sheet's flag through
' SheetProtectionToggler, depending on the active column or row. Other handlers copy rows between
' ExcelObj and Excel_AI, or blank both after a confirmation. Reloads run FillExcelSheet,
' FillReportHeaders, ResetStep and ApplyCellStyles in that order, then SyncAiSheetRows when
' AiCheckBox is checked; the combo handler, HandleRefresh, the worker-completion handler and the
' timer all follow this pattern. A Ctrl shortcut builds a footnote key from the active cell, opens
' a dialog, then underlines or clears the cell depending on whether FindRateValue finds a value
' afterwards.
Imports WebControl.WebCombo
Imports System.ComponentModel
Imports System.Reflection
Imports App

Partial Public Class Frm_TangibleAsstets
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' OnTimerTick moves this container's splitter to a position measured from the container's
    ''' current height.
    ''' </summary>
    Public WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer

    ''' <summary>
    ''' Parses strcntx as a number and adjusts it at a marker substring found with IndexOf. The part
    ''' up to the marker (head) and the part from the marker on (tail) are read separately. For
    ''' values at or above the first threshold, a tail at or above its own threshold adds a constant
    ''' to the head. Below the first threshold, a tail at or above its threshold subtracts a
    ''' constant instead. Otherwise the head is returned unchanged. Text without the marker is
    ''' converted whole.
    ''' </summary>
    Private Function ComputeAdjustedValue(ByVal strcntx As String) As Double

        ' Branches on the default date format first and _currentYear second. The ElseIf at the
        ' bottom checks two other year values without the format test, and every other case uses
        ' the scaled path.
        If AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(42025) Then

            ' For these two years the text keeps its own scale. Any other year falls to the Else
            ' below, which multiplies before looking for the marker.
            If _currentYear = ManifestKeyHolder.GetInt(46368) Or _currentYear = ManifestKeyHolder.GetInt(46372) Then

                ' Without the marker there is no head or tail to compare, so the whole string goes
                ' through NumberConverter.Format.
                If StringMatcher.Contains(strcntx, ManifestDataHolder.GetString2(3022)) Then

                    If NumberConverter.Format(strcntx) >= ManifestKeyHolder.GetConstant(46376) Then
                        ' Tail test: Substring from the marker's index reads the marker and
                        ' everything after it. Slice with the same index then yields the head that
                        ' the constant is added to.
                        If NumberConverter.Format(StringSlicer.Substring(strcntx, CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(46384) Then
                            ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strcntx, ManifestKeyHolder.GetInt(46392), CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022)))) + ManifestKeyHolder.GetConstant(46396)
                        Else
                            ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strcntx, ManifestKeyHolder.GetInt(46404), CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022))))
                        End If
                    ElseIf NumberConverter.Format(StringSlicer.Substring(strcntx, CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(46408) Then
                        ' Mirror of the branch above for values under the first threshold: here
                        ' the constant is subtracted from the head rather than added.
                        ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strcntx, ManifestKeyHolder.GetInt(46416), CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022)))) - ManifestKeyHolder.GetConstant(46420)
                    Else
                        ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strcntx, ManifestKeyHolder.GetInt(46428), CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022))))
                    End If
                Else
                    ComputeAdjustedValue = NumberConverter.Format(strcntx)
                End If

            Else
                ' strcntx is overwritten with the text of the scaled Double. The marker search and
                ' both slices below therefore run on CStr's rendering of that product, not on the
                ' caller's original text.
                strcntx = CStr(NumberConverter.Format(strcntx) * ManifestKeyHolder.GetConstant(46432))
                If StringMatcher.Contains(strcntx, ManifestDataHolder.GetString2(3022)) Then

                    If NumberConverter.Format(strcntx) >= ManifestKeyHolder.GetConstant(46440) Then
                        If NumberConverter.Format(StringSlicer.Substring(strcntx, CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(46448) Then
                            ' Same head-and-tail logic as the unscaled branch, except each result
                            ' is divided by a further constant after the head is adjusted.
                            ComputeAdjustedValue = (NumberConverter.Format(SubstringExtractor.Slice(strcntx, ManifestKeyHolder.GetInt(46456), CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022)))) + ManifestKeyHolder.GetConstant(46460)) / ManifestKeyHolder.GetConstant(46468)
                        Else
                            ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strcntx, ManifestKeyHolder.GetInt(46476), CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022)))) / ManifestKeyHolder.GetConstant(46480)
                        End If
                    ElseIf NumberConverter.Format(StringSlicer.Substring(strcntx, CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(46488) Then
                        ComputeAdjustedValue = (NumberConverter.Format(SubstringExtractor.Slice(strcntx, ManifestKeyHolder.GetInt(46496), CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022)))) - ManifestKeyHolder.GetConstant(46500)) / ManifestKeyHolder.GetConstant(46508)
                    Else
                        ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strcntx, ManifestKeyHolder.GetInt(46516), CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022)))) / ManifestKeyHolder.GetConstant(46520)
                    End If
                Else
                    ' No marker in the scaled text: the scaled number is divided straight away,
                    ' with no head adjustment.
                    ComputeAdjustedValue = NumberConverter.Format(strcntx) / ManifestKeyHolder.GetConstant(46528)
                End If
            End If

        ElseIf _currentYear = ManifestKeyHolder.GetInt(46536) Or _currentYear = ManifestKeyHolder.GetInt(46540) Then

            ' Same head-and-tail comparisons as the first year branch, with its own thresholds and
            ' constants, applied to the unscaled text.
            If StringMatcher.Contains(strcntx, ManifestDataHolder.GetString2(3022)) Then

                If NumberConverter.Format(strcntx) >= ManifestKeyHolder.GetConstant(46544) Then
                    If NumberConverter.Format(StringSlicer.Substring(strcntx, CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(46552) Then
                        ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strcntx, ManifestKeyHolder.GetInt(46560), CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022)))) + ManifestKeyHolder.GetConstant(46564)
                    Else
                        ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strcntx, ManifestKeyHolder.GetInt(46572), CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022))))
                    End If
                ElseIf NumberConverter.Format(StringSlicer.Substring(strcntx, CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(46576) Then
                    ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strcntx, ManifestKeyHolder.GetInt(46584), CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022)))) - ManifestKeyHolder.GetConstant(46588)
                Else
                    ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strcntx, ManifestKeyHolder.GetInt(46596), CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022))))
                End If
            Else
                ComputeAdjustedValue = NumberConverter.Format(strcntx)
            End If

        Else
            ' Fallback for all remaining format and year combinations: scale first, then apply the
            ' divided head-and-tail logic as in the first scaled branch.
            strcntx = CStr(NumberConverter.Format(strcntx) * ManifestKeyHolder.GetConstant(46600))
            If StringMatcher.Contains(strcntx, ManifestDataHolder.GetString2(3022)) Then

                If NumberConverter.Format(strcntx) >= ManifestKeyHolder.GetConstant(46608) Then
                    If NumberConverter.Format(StringSlicer.Substring(strcntx, CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(46616) Then
                        ComputeAdjustedValue = (NumberConverter.Format(SubstringExtractor.Slice(strcntx, ManifestKeyHolder.GetInt(46624), CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022)))) + ManifestKeyHolder.GetConstant(46628)) / ManifestKeyHolder.GetConstant(46636)
                    Else
                        ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strcntx, ManifestKeyHolder.GetInt(46644), CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022)))) / ManifestKeyHolder.GetConstant(46648)
                    End If
                ElseIf NumberConverter.Format(StringSlicer.Substring(strcntx, CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(46656) Then
                    ComputeAdjustedValue = (NumberConverter.Format(SubstringExtractor.Slice(strcntx, ManifestKeyHolder.GetInt(46664), CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022)))) - ManifestKeyHolder.GetConstant(46668)) / ManifestKeyHolder.GetConstant(46676)
                Else
                    ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strcntx, ManifestKeyHolder.GetInt(46684), CharIndexFinder.IndexOf(strcntx, ManifestDataHolder.GetString2(3022)))) / ManifestKeyHolder.GetConstant(46688)
                End If
            Else
                ComputeAdjustedValue = NumberConverter.Format(strcntx) / ManifestKeyHolder.GetConstant(46696)
            End If
        End If

    End Function

    ''' <summary>
    ''' Bound to btn_Reset: copies the workbook's used range back onto the form, then rebuilds the
    ''' report headers.
    ''' </summary>
    Private Sub HandleLoad(sender As Object, e As EventArgs) Handles btn_Reset.Click
        CopyUsedRangeFromWorkbook()
        FillReportHeaders(ManifestKeyHolder.GetInt(46704))
    End Sub

    ''' <summary>
    ''' Each selection change in AxSpreadsheet1 sets the sheet flag to one of two values. Which
    ''' value is chosen depends only on whether the active cell sits in one of four configured
    ''' columns; the active cell is fetched again for every comparison.
    ''' </summary>
    Private Sub ToggleSummaryProtection(sender As Object, e As EventArgs) Handles AxSpreadsheet1.SelectionChange
        If RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = ManifestKeyHolder.GetInt(46708) Or RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = ManifestKeyHolder.GetInt(46712) Or RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = ManifestKeyHolder.GetInt(46716) Or RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = ManifestKeyHolder.GetInt(46720) Then
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(AxSpreadsheet1)), ManifestKeyHolder.GetInt(46724) <> 0)
        Else
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(AxSpreadsheet1)), ManifestKeyHolder.GetInt(46728) <> 0)
        End If
    End Sub

    ''' <summary>
    ''' Opens the pending-issues dialog modally, handing it _optionText; the dialog result is stored
    ''' but not used.
    ''' </summary>
    Private Sub HandleOpenPendingIssues(sender As Object, e As EventArgs)
        Dim pendingForm As New frm_PendingIssues()
        pendingForm.SendOption(_optionText)
        Dim dialresult As DialogResult = DialogRunner.ShowDialog(pendingForm)
    End Sub

    ''' <summary>
    ''' Copies Excel_AI rows into ExcelObj for every row in the configured range whose first AI
    ''' column is non-empty. The first AI column goes to one ExcelObj column and the second AI
    ''' column to another. ResetStep then runs, and the AI group box is hidden. Besides btn_OK, the
    ''' reload paths call this whenever AiCheckBox is checked.
    ''' </summary>
    Private Sub SyncAiSheetRows(sender As Object, e As EventArgs) Handles btn_OK.Click
        Try
            ' The flag is changed only when it currently reads set, and the change is made before
            ' any cell is written.
            If EnabledFlagReader.GetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj))) Then
                SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(46732) <> 0)
            End If
            For row As Integer = ManifestKeyHolder.GetInt(46736) To ManifestKeyHolder.GetInt(46748) Step ManifestKeyHolder.GetInt(46744)
                ' Rows with an empty source cell after Clean are skipped, not treated as the end.
                ' Blank rows in the middle therefore don't stop later rows from being copied.
                If StringConverter2.AsString(SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(row)), Missing.Value), Missing.Value))) <> "" Then
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44551), IndexFormatter.ToText(row)), Missing.Value), Missing.Value, RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(row)), Missing.Value), Missing.Value))
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44554), IndexFormatter.ToText(row)), Missing.Value), Missing.Value, RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(row)), Missing.Value), Missing.Value))
                End If
            Next
            ' ResetStep runs only if the whole loop finished. An exception jumps to the Catch and
            ' skips it.
            ResetStep(ManifestKeyHolder.GetInt(46752))
        Catch ex As Exception
            ' Errors are shown to the user, and the lines after the Try still run. The group box
            ' is hidden and refreshed even when copying failed.
            Dim dr As DialogResult = MessageDisplayer.Show(ExceptionFormatter.FormatMessage(ex))
        End Try
        VisibilitySetter.SetVisible(AiGroupBox, ManifestKeyHolder.GetInt(46756) <> 0)
        ControlRepaintHelper.Run(AiGroupBox)
        ControlRefresher2.RefreshControl(ExcelObj)
    End Sub

    ''' <summary>
    ''' Checking AiCheckBox shows the AI group box at a fixed point. Unchecking looks for existing
    ''' AI content, and if any is found asks the user whether to wipe the AI columns and their
    ''' copies in ExcelObj.
    ''' </summary>
    Private Sub HandleAiToggle(sender As Object, e As EventArgs) Handles AiCheckBox.CheckedChanged
        Try
            If CheckBoxStateReader.GetChecked(AiCheckBox) Then

                VisibilitySetter.SetVisible(AiGroupBox, ManifestKeyHolder.GetInt(46760) <> 0)
                LocationSetter.SetLocation(AiGroupBox, New Point(ManifestKeyHolder.GetInt(46764), ManifestKeyHolder.GetInt(46768)))
                ControlRepaintHelper.Run(ExcelObj)
                ControlRefresher2.RefreshControl(AiGroupBox)

            ElseIf Not CheckBoxStateReader.GetChecked(AiCheckBox) Then

                ' Exit For stops the scan at the first row with text in any of the three AI
                ' columns. If no row has text, nothing is cleared and the box simply stays
                ' unchecked.
                For row As Integer = ManifestKeyHolder.GetInt(46772) To ManifestKeyHolder.GetInt(46852) Step ManifestKeyHolder.GetInt(46848)

                    If StringConverter2.AsString(SessionState.Clean(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(row)), Missing.Value)))) <> "" Or StringConverter2.AsString(SessionState.Clean(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3179), IndexFormatter.ToText(row)), Missing.Value)))) <> "" Or StringConverter2.AsString(SessionState.Clean(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(row)), Missing.Value)))) <> "" Then

                        ' The dialog result is compared with a configured integer. Only that
                        ' answer clears the data; any other answer leaves both sheets untouched.
                        If MessageBoxPresenter.Show(ManifestDataHolder.GetString2(58885), ManifestDataHolder.GetString2(58988), CType(ManifestKeyHolder.GetInt(46800), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(46804), MessageBoxIcon)) = ManifestKeyHolder.GetInt(46808) Then

                            ' Both sheets' flags are checked and changed only when currently set,
                            ' before any blanking, matching the order used in SyncAiSheetRows.
                            If EnabledFlagReader.GetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(Excel_AI))) Then
                                SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(Excel_AI)), ManifestKeyHolder.GetInt(46812) <> 0)
                            End If
                            If EnabledFlagReader.GetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj))) Then
                                SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(46816) <> 0)
                            End If

                            ' The clearing loops use their own bounds, not the scan loop's, so
                            ' rows before the first non-empty one are blanked too.
                            For i As Integer = ManifestKeyHolder.GetInt(46820) To ManifestKeyHolder.GetInt(46828) Step ManifestKeyHolder.GetInt(46824)
                                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(i)), Missing.Value), Missing.Value, "")
                                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3179), IndexFormatter.ToText(i)), Missing.Value), Missing.Value, "")
                                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(i)), Missing.Value), Missing.Value, "")
                                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(i)), Missing.Value), Missing.Value, "")
                            Next

                            ' Blanks the two ExcelObj columns that SyncAiSheetRows fills, so the
                            ' main sheet no longer holds copied AI values.
                            For i As Integer = ManifestKeyHolder.GetInt(46832) To ManifestKeyHolder.GetInt(46840) Step ManifestKeyHolder.GetInt(46836)
                                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44551), IndexFormatter.ToText(i)), Missing.Value), Missing.Value, "")
                                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44554), IndexFormatter.ToText(i)), Missing.Value), Missing.Value, "")
                            Next

                        End If

                        ' Runs whether or not the user confirmed. Because this handler is bound to
                        ' AiCheckBox.CheckedChanged, changing the box here can run the handler
                        ' again, and a checked state would show the group box.
                        CheckBoxStateSetter.SetChecked(AiCheckBox, ManifestKeyHolder.GetInt(46844) <> 0)
                        Exit For

                    End If
                Next
            End If
        Catch ex As Exception
            Dim dr As DialogResult = MessageDisplayer.Show(ExceptionFormatter.FormatMessage(ex))
        End Try

    End Sub

    ''' <summary>
    ''' Hides the AI group box. If one fixed Excel_AI cell is empty, it also sets AiCheckBox to a
    ''' configured CheckState, so an empty AI sheet doesn't leave the box reflecting stale content.
    ''' </summary>
    Private Sub ResetAiGroup(sender As Object, e As EventArgs) Handles btn_HideGrp.Click
        VisibilitySetter.SetVisible(AiGroupBox, ManifestKeyHolder.GetInt(46856) <> 0)
        ControlRepaintHelper.Run(AiGroupBox)
        ControlRefresher2.RefreshControl(ExcelObj)
        If StringConverter2.AsString(SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), ManifestDataHolder.GetString2(59013), Missing.Value), Missing.Value))) = "" Then
            CheckStateSetter.SetCheckState(AiCheckBox, CType(ManifestKeyHolder.GetInt(46864), CheckState))
        End If
    End Sub

    ''' <summary>
    ''' Both handlers only reapply row fonts, so any command executed in Excel_AI leaves fonts
    ''' consistent.
    ''' </summary>
    Private Sub HandleCommit(sender As Object, e As EventArgs)
        FormatRowFonts()
    End Sub

    Private Sub HandleCommandExecute(sender As Object, e As AxOWC11.ISpreadsheetEventSink_CommandExecuteEvent) Handles Excel_AI.CommandExecute
        FormatRowFonts()
    End Sub

    ''' <summary>
    ''' In Excel_AI, one configured key pressed while the active cell is in one of three columns
    ''' sets the sheet flag. Other keys and columns leave the flag alone.
    ''' </summary>
    Private Sub OnSheetKeyDown(sender As Object, e As AxOWC11.ISpreadsheetEventSink_KeyDownEvent) Handles Excel_AI.KeyDown
        If e.keyCode = ManifestKeyHolder.GetInt(46868) And (RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(Excel_AI)) = ManifestKeyHolder.GetInt(46872) Or RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(Excel_AI)) = ManifestKeyHolder.GetInt(46876) Or RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(Excel_AI)) = ManifestKeyHolder.GetInt(46880)) Then
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(Excel_AI)), ManifestKeyHolder.GetInt(46884) <> 0)
        End If
    End Sub

    ''' <summary>
    ''' Copies two columns from ExcelObj into the same columns of Excel_AI while the AI group box is
    ''' visible. The loop ends at the first row whose key column in ExcelObj is empty, so rows after
    ''' a gap are never copied.
    ''' </summary>
    Private Sub CopyGroupRows(sender As Object, e As EventArgs)
        If ControlStateChecker.GetVisible(AiGroupBox) Then
            For row As Integer = ManifestKeyHolder.GetInt(46888) To ManifestKeyHolder.GetInt(46900) Step ManifestKeyHolder.GetInt(46896)
                If StringConverter2.AsString(SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), Missing.Value), Missing.Value))) = "" Then
                    Exit For
                End If
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), Missing.Value), Missing.Value, RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), Missing.Value), Missing.Value))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(row)), Missing.Value), Missing.Value, RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(row)), Missing.Value), Missing.Value))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Bound to WebCombo1.SelectedIndexChanged. While _isLoaded is false, the event only sets that
    ''' flag; every later selection change reloads both sheets from scratch.
    ''' </summary>
    Private Sub OnSaveClick(sender As Object, e As EventArgs) Handles WebCombo1.SelectedIndexChanged
        If _isLoaded Then
            LoadInitialDataSet()
            Try
                ' Blanks a rectangular block of ExcelObj given by two corner addresses, then the
                ' whole used range of Excel_AI. This removes old AI data before AiCheckBox is set,
                ' so an unchecked-state scan in HandleAiToggle finds nothing to prompt about.
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(67110)), Missing.Value, "")
                RangeWriter.SetCellValue(UsedRangeProvider.GetUsedRange(SheetAccessor.GetWorksheet(Excel_AI)), Missing.Value, "")
                CheckBoxStateSetter.SetChecked(AiCheckBox, ManifestKeyHolder.GetInt(46904) <> 0)
                ApplyWorkbookFormatting()
                FillExcelSheet()
                FillReportHeaders(ManifestKeyHolder.GetInt(46908))
                ResetStep(ManifestKeyHolder.GetInt(46912))
                ApplyCellStyles()
                ' The AI rows are copied only after headers, step and styles are in place, the
                ' same order HandleRefresh and the worker-completion handler use.
                If CheckBoxStateReader.GetChecked(AiCheckBox) Then
                    SyncAiSheetRows(sender, e)
                End If
            Catch ex As Exception
                Dim dr As DialogResult = MessageDisplayer.Show(ExceptionFormatter.FormatMessage(ex))
            End Try
        Else
            _isLoaded = ManifestKeyHolder.GetInt(46916) <> 0
        End If
    End Sub

    ''' <summary>
    ''' Writes cmb_type's current text into one column of every ExcelObj row until the first row
    ''' whose key column is empty.
    ''' </summary>
    Private Sub ApplyTypeToRows(sender As Object, e As EventArgs)
        For k As Integer = ManifestKeyHolder.GetInt(46920) To ManifestKeyHolder.GetInt(46932) Step ManifestKeyHolder.GetInt(46928)
            If StringConverter2.AsString(SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(k)), Missing.Value), Missing.Value))) = "" Then
                Exit For
            End If
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44278), IndexFormatter.ToText(k)), Missing.Value), Missing.Value, StringConverter2.AsString(ComboSelection.GetText(cmb_type)))
        Next
    End Sub

    ''' <summary>
    ''' Two independent Try blocks. The first sets the sheet flags for whichever sheet reports
    ''' itself active, and its errors are silently dropped. The second handles the Ctrl footnote
    ''' shortcut. The early Exit Sub checks skip both blocks, shortcut included.
    ''' </summary>
    Private Sub HandleKeyDown(sender As Object, e As KeyEventArgs)
        Try
            If KeyCodeReader.GetKeyCode(e) = ManifestKeyHolder.GetInt(46936) Then
                Exit Sub
            End If

            ' A particular key in one particular ExcelObj column ends handling before any flag or
            ' shortcut logic runs.
            If RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(46940) And KeyCodeReader.GetKeyCode(e) = ManifestKeyHolder.GetInt(46944) Then
                Exit Sub
            End If

            ' For each active sheet, listed columns or rows get the flag set (only if it is not
            ' already set), then a pause and a log entry. Every other cell sets the flag to the
            ' second value. More than one of these blocks can run in a single key event.
            If ControlFocusChecker.IsActive(Excel_AI) Then
                If RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(Excel_AI)) = ManifestKeyHolder.GetInt(46948) Or RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(Excel_AI)) = ManifestKeyHolder.GetInt(46952) Or RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(Excel_AI)) = ManifestKeyHolder.GetInt(46956) Or RangeRowInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(Excel_AI)) = ManifestKeyHolder.GetInt(46960) Then
                    If Not EnabledFlagReader.GetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(Excel_AI))) Then
                        SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(Excel_AI)), ManifestKeyHolder.GetInt(46964) <> 0)
                    End If
                    ' The pause runs on the thread handling the key event, so the form waits for
                    ' it before logging.
                    ThreadSleepHelper.Sleep(ManifestKeyHolder.GetInt(46968))
                    App.EventLog.Write(ManifestDataHolder.GetString2(58770))
                Else
                    SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(Excel_AI)), ManifestKeyHolder.GetInt(46972) <> 0)
                End If
            End If

            If ControlFocusChecker.IsActive(ExcelObj) Then
                ' ExcelObj has a longer list than the other sheets: six columns plus two rows take
                ' the set-and-log path.
                If RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(46976) Or RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(46980) Or RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(46984) Or RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(46988) Or RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(46992) Or RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(46996) Or RangeRowInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(47000) Or RangeRowInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj)) = ManifestKeyHolder.GetInt(47004) Then
                    If Not EnabledFlagReader.GetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj))) Then
                        SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(47008) <> 0)
                    End If
                    ThreadSleepHelper.Sleep(ManifestKeyHolder.GetInt(47012))
                    App.EventLog.Write(ManifestDataHolder.GetString2(58770))
                Else
                    SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(47016) <> 0)
                End If
            End If

            If ControlFocusChecker.IsActive(AxSpreadsheet1) Then
                If RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = ManifestKeyHolder.GetInt(47020) Or RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = ManifestKeyHolder.GetInt(47024) Or RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = ManifestKeyHolder.GetInt(47028) Or RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = ManifestKeyHolder.GetInt(47032) Then
                    If Not EnabledFlagReader.GetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(AxSpreadsheet1))) Then
                        SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(AxSpreadsheet1)), ManifestKeyHolder.GetInt(47036) <> 0)
                    End If
                    ThreadSleepHelper.Sleep(ManifestKeyHolder.GetInt(47040))
                    App.EventLog.Write(ManifestDataHolder.GetString2(58770))
                Else
                    SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(AxSpreadsheet1)), ManifestKeyHolder.GetInt(47044) <> 0)
                End If
            End If
        Catch ex As Exception
        End Try

        Try
            ' Ctrl together with a configured key opens the footnote dialog for ExcelObj's active
            ' cell.
            If ControlKeyChecker.IsModifierDown(e) And KeyCodeReader.GetKeyCode(e) = ManifestKeyHolder.GetInt(47048) Then
                Try
                    Dim textsource As Integer = ManifestKeyHolder.GetInt(47052)

                    If ComboSelection.GetText(WebCombo1) = ManifestDataHolder.GetString2(25800) Then
                        textsource = CInt(NumberConverter.Format(AppSettings.DefaultDateFormat))
                    Else
                        textsource = CInt(NumberConverter.Format(AppSettings.DefaultNumberFormat))
                    End If

                    ' The new dialog is stored in FormRegistry before use, so other code reaching
                    ' FormRegistry.AddTrailFootNoteForm sees this instance while it is open.
                    FormRegistry.AddTrailFootNoteForm = New frm_AddTrailFootNote()

                    Dim docref As String = BuildFootNote(ActiveRangeGetter.GetActiveCell(ExcelObj), textsource)
                    ' The rate value found before the dialog opens is passed in, so the dialog
                    ' starts from the current state for this key.
                    Dim checkconname1 As String = FindRateValue(docref)

                    FormRegistry.AddTrailFootNoteForm.SendOption(docref, textsource, ManifestDataHolder.GetString2(13180), checkconname1, ManifestKeyHolder.GetInt(47060))
                    Dim dialresult As DialogResult = DialogRunner.ShowDialog(FormRegistry.AddTrailFootNoteForm)
                    ' The data table is reloaded before the second lookup, so edits made in the
                    ' dialog decide the underline. An empty result clears the underline and color;
                    ' any value applies them.
                    LoadDataTable()
                    checkconname1 = FindRateValue(docref)
                    If StringConverter2.AsString(checkconname1) = "" Then
                        ClearUnderline(ActiveRangeGetter.GetActiveCell(ExcelObj))
                    Else
                        ApplyUnderline(ActiveRangeGetter.GetActiveCell(ExcelObj))
                    End If

                Catch ex As Exception
                    Dim dr As DialogResult = MessageDisplayer.Show(ExceptionFormatter.FormatMessage(ex))
                End Try
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sets the cell's font underline to a configured style and its color to LinkColorProvider's
    ''' color. Any failure is ignored, so formatting problems can't interrupt the footnote shortcut.
    ''' </summary>
    Private Sub ApplyUnderline(ByVal cell As OWC11.Range)
        Try
            UnderlineSetter.SetUnderline(FontAccessor.GetFont(cell), CType(ManifestKeyHolder.GetInt(47068), OWC11.XlUnderlineStyle))
            Dim cellFont As OWC11.Font = FontAccessor.GetFont(cell)
            Dim fontColor As Object = LinkColorProvider.GetColor()
            FontApplier.SetColor(cellFont, fontColor)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Inverse of ApplyUnderline: applies another configured underline style and the
    ''' ForeColorProvider color. Failures are ignored here as well.
    ''' </summary>
    Private Sub ClearUnderline(ByVal cell As OWC11.Range)
        Try
            UnderlineSetter.SetUnderline(FontAccessor.GetFont(cell), CType(ManifestKeyHolder.GetInt(47072), OWC11.XlUnderlineStyle))
            Dim cellFont As OWC11.Font = FontAccessor.GetFont(cell)
            Dim fontColor As Object = ForeColorProvider.GetColor()
            FontApplier.SetColor(cellFont, fontColor)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds the footnote key from three things: the period label for the cell's column, split on
    ''' a separator, the textsource number, and ReadSplitValue of the row's key cell in ExcelObj.
    ''' The label parts and textsource are joined with fixed separators and a suffix is appended.
    ''' Any exception, such as the label having fewer parts than the indices used, yields "".
    ''' </summary>
    Private Function BuildFootNote(ByVal cell As OWC11.Range, ByVal textsource As Decimal) As String
        Try
            BuildFootNote = ""
            Dim row As Integer = RangeRowInfoReader.GetRow(cell)
            Dim column As Integer = RangeColumnInfoReader.GetColumn(cell)
            Dim label As String = GetPeriodLabel(column)
            Dim separators As String() = New String() {ManifestDataHolder.GetString2(12799)}
            Dim parts As String() = StringSplitter.Split(label, separators, CType(ManifestKeyHolder.GetInt(47084), StringSplitOptions))
            ' If the split options drop empty entries, an empty label from GetPeriodLabel gives
            ' zero parts and returns "" before any indexing.
            If parts.Length = 0 Then
                Return ""
            End If
            BuildFootNote = parts(ManifestKeyHolder.GetInt(47096)) & ManifestDataHolder.GetString2(12799) & textsource & ManifestDataHolder.GetString2(59025) & parts(ManifestKeyHolder.GetInt(47116)) & ManifestDataHolder.GetString2(59025) & ReadSplitValue(SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), Missing.Value), Missing.Value))) & ManifestDataHolder.GetString2(67117)
        Catch ex As Exception
            BuildFootNote = ""
        End Try
    End Function

    ''' <summary>
    ''' Turns a column into a label by its offset from a configured base column. Offsets 0 to 7 and
    ''' 9 to 13 have labels. Offset 8 and anything outside that range return "": for example, column
    ''' = base + 8 reaches Case Else, and BuildFootNote then has an empty label to split.
    ''' </summary>
    Private Function GetPeriodLabel(ByVal column As Integer) As String

        Select Case column - ManifestKeyHolder.GetInt(47132)

            Case 0
                Return ManifestDataHolder.GetString2(67194)
            Case 1
                Return ManifestDataHolder.GetString2(67277)
            Case 2
                Return ManifestDataHolder.GetString2(67451)
            Case 3
                Return ManifestDataHolder.GetString2(67564)
            Case 4
                Return ManifestDataHolder.GetString2(67726)
            Case 5
                Return ManifestDataHolder.GetString2(67860)
            Case 6
                Return ManifestDataHolder.GetString2(67998)
            Case 7
                Return ManifestDataHolder.GetString2(68172)
            Case 9
                Return ManifestDataHolder.GetString2(68299)
            Case 10
                Return ManifestDataHolder.GetString2(68416)
            Case 11
                Return ManifestDataHolder.GetString2(68558)
            Case 12
                Return ManifestDataHolder.GetString2(68720)
            Case 13
                Return ManifestDataHolder.GetString2(68868)
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Restores LookupData from _exportData, then runs the standard reload sequence. Any exception
    ''' is swallowed, so a failed refresh leaves the sheets partly filled without a message.
    ''' </summary>
    Private Sub HandleRefresh(sender As Object, e As EventArgs)
        Try
            LookupData = _exportData
            FillExcelSheet()
            FillReportHeaders(ManifestKeyHolder.GetInt(47136))
            ResetStep(ManifestKeyHolder.GetInt(47140))
            ApplyCellStyles()
            If CheckBoxStateReader.GetChecked(AiCheckBox) Then
                SyncAiSheetRows(sender, e)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker's thread. When the form needs invoking, RefreshAll is queued to the UI
    ''' thread and the IAsyncResult is never awaited, so DoWork can return before RefreshAll has
    ''' finished. Otherwise RefreshAll runs synchronously through SyncInvoker.
    ''' </summary>
    Private Sub HandleDoWork(sender As Object, e As DoWorkEventArgs) Handles bkw_FillData.DoWork
        If InvokeChecker.IsRequired(Me) Then
            Dim asyncResult As IAsyncResult = AsyncInvoker.Start(Me, New WorkerCallback(AddressOf RefreshAll))
            Exit Sub
        End If
        Dim result As Object = SyncInvoker.Run(Me, New WorkerCallback(AddressOf RefreshAll))
    End Sub

    ''' <summary>
    ''' After the worker finishes, styles are reapplied and, if AiCheckBox is checked, the AI rows
    ''' are copied again.
    ''' </summary>
    Private Sub HandleWorkCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bkw_FillData.RunWorkerCompleted
        ApplyCellStyles()
        If CheckBoxStateReader.GetChecked(AiCheckBox) Then
            SyncAiSheetRows(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Sets Timer1's Enabled state before doing anything else, then runs the full refresh, shows
    ''' ExcelObj, reapplies styles and syncs AI rows. The two SessionState.ToStr calls wrap
    ''' ApplyCellStyles with differing arguments.
    ''' </summary>
    Private Sub OnTimerTick(sender As Object, e As EventArgs) Handles Timer1.Tick
        TimerEnabler.SetEnabled(Timer1, ManifestKeyHolder.GetInt(47144) <> 0)
        RefreshAll()
        VisibilitySetter.SetVisible(ExcelObj, ManifestKeyHolder.GetInt(47148) <> 0)
        SessionState.ToStr(ManifestDataHolder.GetString2(43812), ManifestKeyHolder.GetInt(47152), ManifestKeyHolder.GetInt(47156))
        ApplyCellStyles()
        SessionState.ToStr(ManifestDataHolder.GetString2(43812), ManifestKeyHolder.GetInt(47160), ManifestKeyHolder.GetInt(47164))
        If CheckBoxStateReader.GetChecked(AiCheckBox) Then
            SyncAiSheetRows(Nothing, Nothing)
        End If
        Try
            ' If setting the splitter distance from the height minus a constant fails, the
            ' exception is ignored and the splitter stays where it was.
            SplitterDistanceSetter.SetDistance(SplitContainer1, ControlHeight.GetHeight(SplitContainer1) - ManifestKeyHolder.GetInt(47168))
        Catch ex As Exception
        End Try
        ' The sheet state is set and the session flushed only after all refresh work above has
        ' run.
        SheetProtectionSetter.SetState(ExcelObj, ManifestKeyHolder.GetInt(47172) <> 0)
        SessionState.Flush()
    End Sub

    ''' <summary>
    ''' Opens a connection on _remoteServer, then runs one command built from a template around
    ''' tangiblevalue. The integer result is kept in intres but not examined.
    ''' </summary>
    Private Sub SaveRecord(ByVal tangiblevalue As Integer)
        _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(AppSettings.ReportFileName, AppSettings.InputFile), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(47176))
        Dim intres As Integer
        intres = IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(61627), IndexBoxer.Box(tangiblevalue), ManifestDataHolder.GetString2(12688)), AppSettings.LastMessage, Nothing))
        ' A non-empty AppSettings.LastMessage after the command is shown to the user and the
        ' follow-up is skipped. Only an empty message stores the value in ErrorText and calls
        ' MainForm.ShowMenuFor2012.
        If StringConverter2.AsString(AppSettings.LastMessage) <> "" Then
            Dim dr As DialogResult = MessageDisplayer.Show(AppSettings.LastMessage)
        Else
            AppSettings.ErrorText = IndexBoxer.Box(tangiblevalue)
            FormRegistry.MainForm.ShowMenuFor2012(Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Saves only while _isDirty is true. The checked and unchecked states each map to a separate
    ''' configured value passed to SaveRecord.
    ''' </summary>
    Private Sub HandleCheckBoxChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If _isDirty Then
            If CheckBoxStateReader.GetChecked(CheckBox1) Then
                SaveRecord(ManifestKeyHolder.GetInt(47184))
            Else
                SaveRecord(ManifestKeyHolder.GetInt(47188))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Parameterless delegate used by HandleDoWork to marshal RefreshAll onto the form's thread.
    ''' </summary>
    Private Delegate Sub WorkerCallback()

End Class
