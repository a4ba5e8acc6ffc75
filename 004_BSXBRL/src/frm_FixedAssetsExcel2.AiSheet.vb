' Keeps two spreadsheet controls in step: the main sheet ExcelObj and the side sheet Excel_AI,
' whose group box is shown or hidden through AiCheckBox. ComputeAdjustedValue turns a numeric
' string into a Double by one of two rules chosen by AppSettings.DefaultDateFormat and ExportMode.
' Load and reload run the same order of steps: FillMainSheet, WriteHeaders, UpdateLabelTexts,
' ShadeCells, then CopyAiSheetData if the checkbox is checked, so the copied cells are written
' over a freshly filled main sheet. The handlers share the fields ExportMode, _fileName,
' _isLoaded, _activeDataSet and _sourceDataSet with the rest of the partial class, and the sheet
' flag is cleared before any cell write.
Imports System.Reflection
Imports App

Partial Public Class frm_FixedAssetsExcel2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns a Double parsed from strvalues. The date-format test picks one of two sets of
    ''' ManifestKeyHolder keys, and ExportMode picks the rule. Both halves have the same shape but
    ''' read separate keys, so their constants can differ. Every path assigns the function name, so
    ''' a value is always returned. A string that NumberConverter cannot parse fails in whatever way
    ''' NumberConverter fails, and nothing here catches that.
    ''' </summary>
    Private Function ComputeAdjustedValue(ByVal strvalues As String) As Double
        If App.StringComparer.CompareString(AppSettings.DefaultDateFormat, ManifestDataHolder.GetString2(42025), ManifestKeyHolder.GetInt(303516) <> 0) = 0 Then
            ' When ExportMode matches either of the two keys, the string is split as it stands and
            ' nothing is scaled or divided.
            If ExportMode = ManifestKeyHolder.GetInt(303520) Or ExportMode = ManifestKeyHolder.GetInt(303524) Then
                ' The split point is the first place the marker string GetString2(3022) occurs.
                ' The text before it is the whole part, and the text from the marker on is
                ' compared against a threshold.
                If StringMatcher.Contains(strvalues, ManifestDataHolder.GetString2(3022)) Then
                    ' The whole value is compared against a threshold. At or above it, a constant
                    ' is added to the leading part when the trailing part is large enough. Below
                    ' it, a constant is subtracted instead, so the adjustment runs away from the
                    ' threshold on either side.
                    If NumberConverter.Format(strvalues) >= ManifestKeyHolder.GetConstant(303528) Then
                        If NumberConverter.Format(StringSlicer.Substring(strvalues, CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(303536) Then
                            ' The leading part is Slice from a fixed start up to the marker index,
                            ' parsed again, plus a constant. This applies only when the trailing
                            ' part reached its threshold.
                            ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strvalues, ManifestKeyHolder.GetInt(303544), CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022)))) + ManifestKeyHolder.GetConstant(303548)
                        Else
                            ' The trailing part is below its threshold, so the leading part is
                            ' used unchanged.
                            ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strvalues, ManifestKeyHolder.GetInt(303556), CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022))))
                        End If

                    Else
                        If NumberConverter.Format(StringSlicer.Substring(strvalues, CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(303560) Then
                            ' This is the below-threshold case: the leading part minus a constant.
                            ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strvalues, ManifestKeyHolder.GetInt(303568), CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022)))) - ManifestKeyHolder.GetConstant(303572)
                        Else
                            ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strvalues, ManifestKeyHolder.GetInt(303580), CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022))))
                        End If

                    End If

                Else
                    ' Without the marker there is no part to split off, and the whole string is
                    ' parsed as is.
                    ComputeAdjustedValue = NumberConverter.Format(strvalues)
                End If
            Else
                ' In the other export modes the value is first multiplied by a constant and turned
                ' back into text. The marker test then runs on the scaled text. strvalues is
                ' passed ByVal, so this reassignment does not reach the caller.
                strvalues = DoubleFormatter.FormatValue(NumberConverter.Format(strvalues) * ManifestKeyHolder.GetConstant(303584))

                If StringMatcher.Contains(strvalues, ManifestDataHolder.GetString2(3022)) Then
                    If NumberConverter.Format(strvalues) >= ManifestKeyHolder.GetConstant(303592) Then
                        If NumberConverter.Format(StringSlicer.Substring(strvalues, CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(303600) Then
                            ' The same leading-part adjustment as the unscaled path, after which
                            ' the result is divided by a constant, undoing the earlier
                            ' multiplication in scale.
                            ComputeAdjustedValue = (NumberConverter.Format(SubstringExtractor.Slice(strvalues, ManifestKeyHolder.GetInt(303608), CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022)))) + ManifestKeyHolder.GetConstant(303612)) / ManifestKeyHolder.GetConstant(303620)
                        Else
                            ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strvalues, ManifestKeyHolder.GetInt(303628), CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022)))) / ManifestKeyHolder.GetConstant(303632)
                        End If

                    Else
                        If NumberConverter.Format(StringSlicer.Substring(strvalues, CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(303640) Then
                            ComputeAdjustedValue = (NumberConverter.Format(SubstringExtractor.Slice(strvalues, ManifestKeyHolder.GetInt(303648), CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022)))) - ManifestKeyHolder.GetConstant(303652)) / ManifestKeyHolder.GetConstant(303660)
                        Else
                            ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strvalues, ManifestKeyHolder.GetInt(303668), CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022)))) / ManifestKeyHolder.GetConstant(303672)
                        End If

                    End If

                Else
                    ' Without the marker, the scaled value is only divided back.
                    ComputeAdjustedValue = NumberConverter.Format(strvalues) / ManifestKeyHolder.GetConstant(303680)

                End If
            End If
        Else
            ' This branch is used when the date format does not match. Its logic is the same as
            ' the branch above, with its own keys.
            If ExportMode = ManifestKeyHolder.GetInt(303688) Or ExportMode = ManifestKeyHolder.GetInt(303692) Then
                If StringMatcher.Contains(strvalues, ManifestDataHolder.GetString2(3022)) Then
                    If NumberConverter.Format(strvalues) >= ManifestKeyHolder.GetConstant(303696) Then
                        If NumberConverter.Format(StringSlicer.Substring(strvalues, CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(303704) Then
                            ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strvalues, ManifestKeyHolder.GetInt(303712), CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022)))) + ManifestKeyHolder.GetConstant(303716)
                        Else
                            ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strvalues, ManifestKeyHolder.GetInt(303724), CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022))))
                        End If

                    Else
                        If NumberConverter.Format(StringSlicer.Substring(strvalues, CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(303728) Then
                            ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strvalues, ManifestKeyHolder.GetInt(303736), CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022)))) - ManifestKeyHolder.GetConstant(303740)
                        Else
                            ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strvalues, ManifestKeyHolder.GetInt(303748), CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022))))
                        End If

                    End If

                Else
                    ComputeAdjustedValue = NumberConverter.Format(strvalues)
                End If
            Else
                ' Scales before splitting, as in the matching-format branch.
                strvalues = DoubleFormatter.FormatValue(NumberConverter.Format(strvalues) * ManifestKeyHolder.GetConstant(303752))

                If StringMatcher.Contains(strvalues, ManifestDataHolder.GetString2(3022)) Then
                    If NumberConverter.Format(strvalues) >= ManifestKeyHolder.GetConstant(303760) Then
                        If NumberConverter.Format(StringSlicer.Substring(strvalues, CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(303768) Then
                            ComputeAdjustedValue = (NumberConverter.Format(SubstringExtractor.Slice(strvalues, ManifestKeyHolder.GetInt(303776), CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022)))) + ManifestKeyHolder.GetConstant(303780)) / ManifestKeyHolder.GetConstant(303788)
                        Else
                            ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strvalues, ManifestKeyHolder.GetInt(303796), CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022)))) / ManifestKeyHolder.GetConstant(303800)
                        End If

                    Else
                        If NumberConverter.Format(StringSlicer.Substring(strvalues, CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(303808) Then
                            ComputeAdjustedValue = (NumberConverter.Format(SubstringExtractor.Slice(strvalues, ManifestKeyHolder.GetInt(303816), CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022)))) - ManifestKeyHolder.GetConstant(303820)) / ManifestKeyHolder.GetConstant(303828)
                        Else
                            ComputeAdjustedValue = NumberConverter.Format(SubstringExtractor.Slice(strvalues, ManifestKeyHolder.GetInt(303836), CharIndexFinder.IndexOf(strvalues, ManifestDataHolder.GetString2(3022)))) / ManifestKeyHolder.GetConstant(303840)
                        End If

                    End If

                Else
                    ' Without the marker the scaled value is simply divided back, as at the
                    ' matching-format path.
                    ComputeAdjustedValue = NumberConverter.Format(strvalues) / ManifestKeyHolder.GetConstant(303848)

                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Reformats the workbook before rewriting the headers, so the headers land on the reset
    ''' layout.
    ''' </summary>
    Private Sub HandleResetClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Reset.Click
        FormatWorkbook()
        WriteHeaders(ManifestKeyHolder.GetInt(303856))
    End Sub

    Private Sub UpdateSheetVisibility(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxSpreadsheet1.SelectionChange
        ' Looks up the active range's column on AxSpreadsheet1 once per comparison. Or evaluates
        ' all four lookups on every selection change. Those four columns get one flag value and
        ' every other column gets the other.
        If RangeColumnInfoReader.Resolve(ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) = ManifestKeyHolder.GetInt(303860) Or RangeColumnInfoReader.Resolve(ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) = ManifestKeyHolder.GetInt(303864) Or RangeColumnInfoReader.Resolve(ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) = ManifestKeyHolder.GetInt(303868) Or RangeColumnInfoReader.Resolve(ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) = ManifestKeyHolder.GetInt(303872) Then
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.Unwrap(SheetAccessor.GetWorksheet(AxSpreadsheet1)), ManifestKeyHolder.GetInt(303876) <> 0)
        Else
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.Unwrap(SheetAccessor.GetWorksheet(AxSpreadsheet1)), ManifestKeyHolder.GetInt(303880) <> 0)
        End If

    End Sub

    ''' <summary>
    ''' Opens frm_PendingIssues for the current _fileName and shows it through DialogRunner. The
    ''' form is given the file name before it is shown.
    ''' </summary>
    Private Sub ShowPendingIssues(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim MFA As New frm_PendingIssues

        MFA.SendOption(_fileName)
        Dim isopen As DialogResult = DialogRunner.Run(MFA)
    End Sub

    ''' <summary>
    ''' Copies the filled rows of Excel_AI into ExcelObj. It also runs directly from HandleReload
    ''' and OnFormLoad2 when the checkbox is checked.
    ''' </summary>
    Private Sub CopyAiSheetData(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Try
            ' The main sheet's flag is cleared before writing, since the cell writes below target
            ' that sheet.
            If EnabledFlagReader.GetFlag(ComObjectAccess.Unwrap(SheetAccessor.GetWorksheet(ExcelObj))) Then
                SheetProtectionToggler.SetSheetFlag(ComObjectAccess.Unwrap(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(303884) <> 0)
            End If
            ' Bounds and step both come from ManifestKeyHolder keys, so the rows scanned are fixed
            ' by those values.
            For rows As Integer = ManifestKeyHolder.GetInt(303888) To ManifestKeyHolder.GetInt(303900) Step ManifestKeyHolder.GetInt(303896)
                ' CompareString against "" returns nonzero only for a non-empty cleaned value.
                ' Rows whose key column in Excel_AI is blank are skipped, and they leave the main
                ' sheet's cells as they were.
                If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(rows)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), "", ManifestKeyHolder.GetInt(303892) <> 0) <> 0 Then
                    ' The key column of Excel_AI goes to one main-sheet column and the
                    ' GetString2(43513) column goes to another, on the same row number.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(rows)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(rows)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44542), IndexFormatter.ToText(rows)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(rows)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))
                End If
            Next
            ' Labels are refreshed only after every copied row is written. An exception skips this
            ' step.
            UpdateLabelTexts(ManifestKeyHolder.GetInt(303904))
        Catch exp As Exception
            ' An error shows its message, and the group box is still hidden and the sheet
            ' refreshed afterwards.
            MessageBox.Show(exp.Message)
        End Try
        VisibilitySetter.SetVisible(AiGroupBox, ManifestKeyHolder.GetInt(303908) <> 0)
        ControlRepaintHelper.Apply(AiGroupBox)
        ControlRefresher2.Refresh(ExcelObj)
    End Sub

    ''' <summary>
    ''' Checking the box shows the group box at a fixed point. Unchecking offers to clear the side
    ''' sheet's data.
    ''' </summary>
    Private Sub HandleAiCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AiCheckBox.CheckedChanged
        Try
            If CheckBoxStateReader.GetChecked(AiCheckBox) Then
                VisibilitySetter.SetVisible(AiGroupBox, ManifestKeyHolder.GetInt(303912) <> 0)
                LocationSetter.SetLocation(AiGroupBox, New Point(ManifestKeyHolder.GetInt(303916), ManifestKeyHolder.GetInt(303920)))
                ControlRepaintHelper.Apply(ExcelObj)
                ControlRefresher2.Refresh(AiGroupBox)
            ElseIf Not CheckBoxStateReader.GetChecked(AiCheckBox) Then
                ' Scans rows of Excel_AI until a row has any text in one of three columns.
                For rows As Integer = ManifestKeyHolder.GetInt(303924) To ManifestKeyHolder.GetInt(304004) Step ManifestKeyHolder.GetInt(304000)
                    ' Reads the displayed text rather than the stored value. Each comparison is
                    ' against a ManifestKeyHolder key, not a literal 0. A row counts if any one of
                    ' the three columns matches.
                    If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(rows)), ValueUnwrapper.GetObject(Missing.Value)))))), "", ManifestKeyHolder.GetInt(303928) <> 0) <> ManifestKeyHolder.GetInt(303932) Or App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3179), IndexFormatter.ToText(rows)), ValueUnwrapper.GetObject(Missing.Value)))))), "", ManifestKeyHolder.GetInt(303936) <> 0) <> ManifestKeyHolder.GetInt(303940) Or App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(rows)), ValueUnwrapper.GetObject(Missing.Value)))))), "", ManifestKeyHolder.GetInt(303944) <> 0) <> ManifestKeyHolder.GetInt(303948) Then
                        ' Asks for confirmation once. Only the answer equal to the stored key
                        ' clears anything.
                        If MessageBoxPresenter.Show(ManifestDataHolder.GetString2(58885), ManifestDataHolder.GetString2(58988), CType(ManifestKeyHolder.GetInt(303952), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(303956), MessageBoxIcon)) = ManifestKeyHolder.GetInt(303960) Then
                            ' Both sheets' flags are cleared before clearing, because cells on
                            ' both sheets are written below.
                            If EnabledFlagReader.GetFlag(ComObjectAccess.Unwrap(SheetAccessor.GetWorksheet(Excel_AI))) Then SheetProtectionToggler.SetSheetFlag(ComObjectAccess.Unwrap(SheetAccessor.GetWorksheet(Excel_AI)), ManifestKeyHolder.GetInt(303964) <> 0)
                            If EnabledFlagReader.GetFlag(ComObjectAccess.Unwrap(SheetAccessor.GetWorksheet(ExcelObj))) Then SheetProtectionToggler.SetSheetFlag(ComObjectAccess.Unwrap(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(303968) <> 0)
                            ' Blanks four columns of Excel_AI across the key-defined row range,
                            ' not just the rows that had data.
                            For rows1 As Integer = ManifestKeyHolder.GetInt(303972) To ManifestKeyHolder.GetInt(303980) Step ManifestKeyHolder.GetInt(303976)
                                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(rows1)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), "")
                                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3179), IndexFormatter.ToText(rows1)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), "")
                                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(rows1)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), "")
                                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(rows1)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), "")
                            Next
                            ' Blanks the two main-sheet columns that CopyAiSheetData fills, so no
                            ' copied values remain after the side data is gone.
                            For rows2 As Integer = ManifestKeyHolder.GetInt(303984) To ManifestKeyHolder.GetInt(303992) Step ManifestKeyHolder.GetInt(303988)
                                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(rows2)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), "")
                                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44542), IndexFormatter.ToText(rows2)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), "")
                            Next
                        End If
                        ' The checkbox is set whatever the answer was. Exit For then stops the
                        ' scan, so the prompt appears at most once per change.
                        CheckBoxStateSetter.SetChecked(AiCheckBox, ManifestKeyHolder.GetInt(303996) <> 0)
                        Exit For
                    End If
                Next

            End If
        Catch exp As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Hides the group box and refreshes the main sheet.
    ''' </summary>
    Private Sub ApplyAiGroupState(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_HideGrp.Click
        VisibilitySetter.SetVisible(AiGroupBox, ManifestKeyHolder.GetInt(304008) <> 0)
        ControlRepaintHelper.Apply(AiGroupBox)
        ControlRefresher2.Refresh(ExcelObj)
        ' If the fixed cell GetString2(59013) on Excel_AI is empty, the checkbox is set to a
        ' stored CheckState, so leaving an empty side sheet changes the checkbox.
        If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), ManifestDataHolder.GetString2(59013), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), "", ManifestKeyHolder.GetInt(304012) <> 0) = 0 Then
            CheckStateSetter.SetCheckState(AiCheckBox, CType(ManifestKeyHolder.GetInt(304016), CheckState))
        End If
    End Sub

    ''' <summary>
    ''' Reformats the data rows on request, as the CommandExecute handler below does.
    ''' </summary>
    Private Sub OnRefreshRequested(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FormatDataRows()
    End Sub

    ''' <summary>
    ''' Every command run inside Excel_AI triggers FormatDataRows, so the row formatting is
    ''' reapplied after edits made through spreadsheet commands.
    ''' </summary>
    Private Sub OnSpreadsheetCommandExecute(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_CommandExecuteEvent) Handles Excel_AI.CommandExecute
        FormatDataRows()
    End Sub

    Private Sub OnAiKeyDown(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_KeyDownEvent) Handles Excel_AI.KeyDown
        ' Acts only for one key code and only when the active column is one of three. Because of
        ' And/Or, all lookups are evaluated even when the key does not match.
        If e.keyCode = ManifestKeyHolder.GetInt(304020) And (RangeColumnInfoReader.Resolve(ActiveRangeGetter.GetActiveRange(Excel_AI)) = ManifestKeyHolder.GetInt(304024) Or RangeColumnInfoReader.Resolve(ActiveRangeGetter.GetActiveRange(Excel_AI)) = ManifestKeyHolder.GetInt(304028) Or RangeColumnInfoReader.Resolve(ActiveRangeGetter.GetActiveRange(Excel_AI)) = ManifestKeyHolder.GetInt(304032)) Then
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.Unwrap(SheetAccessor.GetWorksheet(Excel_AI)), ManifestKeyHolder.GetInt(304036) <> 0)
        End If
    End Sub

    ''' <summary>
    ''' Works only while the group box is visible. It then copies two columns of the main sheet into
    ''' the same columns and rows of Excel_AI.
    ''' </summary>
    Private Sub CopyRowFormats(ByVal sender As Object, ByVal e As System.EventArgs)

        If ControlStateChecker.IsVisible(AiGroupBox) Then
            For I As Integer = ManifestKeyHolder.GetInt(304040) To ManifestKeyHolder.GetInt(304052) Step ManifestKeyHolder.GetInt(304048)
                ' The first row whose GetString2(43469) column is empty ends the copy. Rows after
                ' a gap are never reached even if they hold data.
                If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(I)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), "", ManifestKeyHolder.GetInt(304044) <> 0) = 0 Then
                    Exit For
                End If
                ' Writes values, not formats, for the two columns, each on the same row number in
                ' both sheets.
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(I)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(I)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(I)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(I)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))
            Next
        End If

    End Sub

    ''' <summary>
    ''' Reloads the asset data. When _isLoaded is set, it clears both sheets and rebuilds them in
    ''' the same order as the form load.
    ''' </summary>
    Private Sub HandleReload(ByVal sender As Object, ByVal e As System.EventArgs)
        LoadAssetData()
        ' When the flag is not set, nothing is cleared or rebuilt, and only the flag is changed.
        If _isLoaded Then
            Try
                ' Clears a block of the main sheet given by two address strings, then the whole
                ' used range of Excel_AI. Clearing comes first so that no stale rows survive the
                ' refill.
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(422256)), ValueUnwrapper.GetObject(Missing.Value), "")
                RangeWriter.SetCellValue(UsedRangeProvider.GetUsedRange(SheetAccessor.GetWorksheet(Excel_AI)), ValueUnwrapper.GetObject(Missing.Value), "")
                ' The checkbox state is set before the test below reads it back, so that test sees
                ' this stored value.
                CheckBoxStateSetter.SetChecked(AiCheckBox, ManifestKeyHolder.GetInt(304056) <> 0)
                ' Sheet formats are applied before FillMainSheet writes data, and headers and
                ' labels follow the data.
                FormatExcelSheets()
                FillMainSheet()
                WriteHeaders(ManifestKeyHolder.GetInt(304060))
                UpdateLabelTexts(ManifestKeyHolder.GetInt(304064))
                ShadeCells()
                If CheckBoxStateReader.GetChecked(AiCheckBox) Then
                    ' The side sheet's rows are copied last, over the refilled main sheet, reusing
                    ' the OK button's handler.
                    CopyAiSheetData(ValueUnwrapper.GetObject(sender), e)
                End If
            Catch ex As Exception
            End Try
        Else
            _isLoaded = ManifestKeyHolder.GetInt(304068) <> 0
        End If
    End Sub

    ''' <summary>
    ''' Writes the selected cmb_type item as text into one column of each main-sheet row.
    ''' </summary>
    Private Sub ApplyCategoryToRows(ByVal sender As Object, ByVal e As System.EventArgs)
        For rows As Integer = ManifestKeyHolder.GetInt(304072) To ManifestKeyHolder.GetInt(304084) Step ManifestKeyHolder.GetInt(304080)
            ' The first row whose GetString2(43469) column is empty ends the loop, so only the
            ' rows above the first blank get the value.
            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(rows)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), "", ManifestKeyHolder.GetInt(304076) <> 0) = 0 Then
                Exit For
            End If
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44548), IndexFormatter.ToText(rows)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), StringConverter2.AsString(ComboSelection.GetSelected(cmb_type)))
        Next
    End Sub

    ''' <summary>
    ''' Sets the working data set from the source data set, then builds the main sheet in the same
    ''' order as HandleReload, without clearing first.
    ''' </summary>
    Private Sub OnFormLoad2(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' FillMainSheet and the later steps work from _activeDataSet, so this assignment has
            ' to run before them.
            _activeDataSet = _sourceDataSet

            FillMainSheet()
            WriteHeaders(ManifestKeyHolder.GetInt(304088))
            UpdateLabelTexts(ManifestKeyHolder.GetInt(304092))
            ShadeCells()
            ' The copy from Excel_AI runs after ShadeCells, so the copied cells sit on the already
            ' shaded sheet.
            If CheckBoxStateReader.GetChecked(AiCheckBox) Then
                CopyAiSheetData(ValueUnwrapper.GetObject(sender), e)
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
