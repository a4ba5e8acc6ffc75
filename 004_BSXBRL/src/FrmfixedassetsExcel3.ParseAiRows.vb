' Event handlers and a number parser for a form that holds three spreadsheet controls: ExcelObj,
' Excel_AI and AxSpreadsheet1. ParseCellValue turns a cell's text into a Double, choosing among
' four branches by comparing a date-format setting and by testing _assetMode. The additions check
' box controls AutoIncludeGroupBox, which swaps front-to-back order with ExcelObj. CopyAiRows
' carries filled Excel_AI rows into ExcelObj, and unchecking the box can clear both sheets.
' OnActivated reloads and rebuilds the sheets, gated by _isLoaded, while the selection and key
' handlers set each sheet's protection flag from the active cell's type; writers clear that flag
' before they write.
Imports System.Reflection

Partial Public Class FrmfixedassetsExcel3
    Inherits System.Windows.Forms.Form

''' <summary>
''' The four branches share one shape. First it searches val for one marker string. If the marker is
''' missing, the whole text is converted. If it is found, a head is read with Extract, taking a key
''' start index up to the marker's position, and a tail is read with Substring from the marker
''' onward. The whole value and the tail are then compared with key thresholds to decide whether a
''' key constant is added to the head, subtracted from it, or not applied.
''' </summary>
Private Function ParseCellValue(ByVal val As String) As Double
    ' CompareString returns 0 only when the setting equals the manifest string. Its third argument
    ' is a Boolean built from a key test, so whether the comparison ignores case is also set by
    ' the manifest.
    If App.StringComparer.CompareString(App.AppSettings.DefaultDateFormat, App.ManifestDataHolder.GetString2(42025), App.ManifestKeyHolder.GetInt(71096) <> 0) = 0 Then
        ' In this branch the text is parsed as it stands, with no scaling. The Else at the
        ' matching level scales it first.
        If _assetMode = App.ManifestKeyHolder.GetInt(71100) Or _assetMode = App.ManifestKeyHolder.GetInt(71104) Then
            If App.StringMatcher.Contains(val, App.ManifestDataHolder.GetString2(3022)) = True Then
                ' The whole value's comparison picks the adding pair of branches or the
                ' subtracting pair, so the sign of the adjustment follows the whole number and not
                ' the tail alone.
                If App.NumberConverter.Format(val) >= App.ManifestKeyHolder.GetConstant(71108) Then
                    ' The tail is taken from the marker's index, so it starts with the marker
                    ' itself. For text H, marker, T, the comparison is made on the marker plus T
                    ' as converted by NumberConverter.Format, and a met threshold adds a constant
                    ' to the converted H.
                    If App.NumberConverter.Format(App.StringSlicer.Substring(val, App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(71116) Then
                        ' The head is converted before the constant is added, so the tail never
                        ' reaches the result on this path. Only its size decides whether the
                        ' constant is added.
                        Return App.NumberConverter.Format(App.SubstringExtractor.Extract(val, App.ManifestKeyHolder.GetInt(71124), App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(71128)
                    Else
                        ' If the tail falls below the threshold, the converted head is returned
                        ' unchanged.
                        Return App.NumberConverter.Format(App.SubstringExtractor.Extract(val, App.ManifestKeyHolder.GetInt(71136), App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022))))
                    End If
                Else
                    If App.NumberConverter.Format(App.StringSlicer.Substring(val, App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(71140) Then
                        Return App.NumberConverter.Format(App.SubstringExtractor.Extract(val, App.ManifestKeyHolder.GetInt(71148), App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(71152)
                    Else
                        ' The head is returned unchanged when neither adjustment applies.
                        Return App.NumberConverter.Format(App.SubstringExtractor.Extract(val, App.ManifestKeyHolder.GetInt(71160), App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022))))
                    End If
                End If
            Else
                ' If the marker is absent, no split or adjustment happens, and the full text is
                ' converted once.
                Return App.NumberConverter.Format(val)
            End If
        Else
            ' val is replaced by the formatted text of the scaled number. From here on, the marker
            ' search, Extract and Substring all see the DoubleFormatter output, not the cell's
            ' original text, so that formatter decides whether the marker appears at all.
            val = App.DoubleFormatter.Format(App.NumberConverter.Format(val) * App.ManifestKeyHolder.GetConstant(71164))
            If App.StringMatcher.Contains(val, App.ManifestDataHolder.GetString2(3022)) = True Then
                If App.NumberConverter.Format(val) >= App.ManifestKeyHolder.GetConstant(71172) Then
                    If App.NumberConverter.Format(App.StringSlicer.Substring(val, App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(71180) Then
                        ' The parentheses make the constant adjust the head before the division,
                        ' so the division applies to the adjusted head.
                        Return (App.NumberConverter.Format(App.SubstringExtractor.Extract(val, App.ManifestKeyHolder.GetInt(71188), App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(71192)) / App.ManifestKeyHolder.GetConstant(71200)
                    Else
                        ' With no adjustment, the head is divided by a key constant, just as in
                        ' every other return of this scaled branch.
                        Return App.NumberConverter.Format(App.SubstringExtractor.Extract(val, App.ManifestKeyHolder.GetInt(71208), App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(71212)
                    End If
                Else
                    If App.NumberConverter.Format(App.StringSlicer.Substring(val, App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(71220) Then
                        ' This is the subtracting case on scaled text: the subtraction comes
                        ' first, and the division follows.
                        Return (App.NumberConverter.Format(App.SubstringExtractor.Extract(val, App.ManifestKeyHolder.GetInt(71228), App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(71232)) / App.ManifestKeyHolder.GetConstant(71240)
                    Else
                        Return App.NumberConverter.Format(App.SubstringExtractor.Extract(val, App.ManifestKeyHolder.GetInt(71248), App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(71252)
                    End If
                End If
            Else
                ' If the scaled text has no marker, the whole scaled number is divided by a key
                ' constant.
                Return App.NumberConverter.Format(val) / App.ManifestKeyHolder.GetConstant(71260)
            End If
        End If
    Else
        If _assetMode = App.ManifestKeyHolder.GetInt(71268) Or _assetMode = App.ManifestKeyHolder.GetInt(71272) Then
            If App.StringMatcher.Contains(val, App.ManifestDataHolder.GetString2(3022)) = True Then
                If App.NumberConverter.Format(val) >= App.ManifestKeyHolder.GetConstant(71276) Then
                    If App.NumberConverter.Format(App.StringSlicer.Substring(val, App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(71284) Then
                        Return App.NumberConverter.Format(App.SubstringExtractor.Extract(val, App.ManifestKeyHolder.GetInt(71292), App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(71296)
                    Else
                        Return App.NumberConverter.Format(App.SubstringExtractor.Extract(val, App.ManifestKeyHolder.GetInt(71304), App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022))))
                    End If
                Else
                    If App.NumberConverter.Format(App.StringSlicer.Substring(val, App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(71308) Then
                        Return App.NumberConverter.Format(App.SubstringExtractor.Extract(val, App.ManifestKeyHolder.GetInt(71316), App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(71320)
                    Else
                        Return App.NumberConverter.Format(App.SubstringExtractor.Extract(val, App.ManifestKeyHolder.GetInt(71328), App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022))))
                    End If
                End If
            Else
                Return App.NumberConverter.Format(val)
            End If
        Else
            val = App.DoubleFormatter.Format(App.NumberConverter.Format(val) * App.ManifestKeyHolder.GetConstant(71332))
            If App.StringMatcher.Contains(val, App.ManifestDataHolder.GetString2(3022)) = True Then
                If App.NumberConverter.Format(val) >= App.ManifestKeyHolder.GetConstant(71340) Then
                    If App.NumberConverter.Format(App.StringSlicer.Substring(val, App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(71348) Then
                        Return (App.NumberConverter.Format(App.SubstringExtractor.Extract(val, App.ManifestKeyHolder.GetInt(71356), App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(71360)) / App.ManifestKeyHolder.GetConstant(71368)
                    Else
                        Return App.NumberConverter.Format(App.SubstringExtractor.Extract(val, App.ManifestKeyHolder.GetInt(71376), App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(71380)
                    End If
                Else
                    If App.NumberConverter.Format(App.StringSlicer.Substring(val, App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(71388) Then
                        Return (App.NumberConverter.Format(App.SubstringExtractor.Extract(val, App.ManifestKeyHolder.GetInt(71396), App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(71400)) / App.ManifestKeyHolder.GetConstant(71408)
                    Else
                        Return App.NumberConverter.Format(App.SubstringExtractor.Extract(val, App.ManifestKeyHolder.GetInt(71416), App.CharIndexFinder.Find(val, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(71420)
                    End If
                End If
            Else
                ' If the marker is absent after scaling, the whole value is divided.
                Return App.NumberConverter.Format(val) / App.ManifestKeyHolder.GetConstant(71428)
            End If
        End If
    End If
End Function



    ''' <summary>
    ''' FormatSheets runs before WriteSheetHeaders, so the headers are written after the sheet
    ''' formatting step has finished.
    ''' </summary>
    Private Sub HandleResetClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FormatSheets()
        WriteSheetHeaders(App.ManifestKeyHolder.GetInt(71436))
    End Sub
    ''' <summary>
    ''' The active cell's resolved type is read once for each Or operand, because VB's Or evaluates
    ''' all of them. Any of four key values sets the flag one way; every other cell sets it the
    ''' other way.
    ''' </summary>
    Private Sub ToggleSheetLock(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxSpreadsheet1.SelectionChange
        If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(71440) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(71444) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(71448) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(71452) Then

            App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.Unwrap(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.ManifestKeyHolder.GetInt(71456) <> 0)
        Else
            App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.Unwrap(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.ManifestKeyHolder.GetInt(71460) <> 0)
        End If
    End Sub
    ''' <summary>
    ''' The pending-issues dialog gets _pendingOption before it opens. ShowDialog blocks until the
    ''' user closes the dialog.
    ''' </summary>
    Private Sub ShowPendingIssues(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim f As New frm_PendingIssues
        f.SendOption(_pendingOption)
        Dim dr As DialogResult = App.DialogRunner.ShowDialog(f)
    End Sub
    Private Sub CopyAiRows(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Try
            ' ExcelObj's sheet flag is cleared only when it is currently set, before any writes
            ' below.
            If App.EnabledFlagReader.GetSheetFlag(App.ComObjectAccess.Unwrap(App.SheetAccessor.GetWorksheet(ExcelObj))) Then
                App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.Unwrap(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(71464) <> 0)
            End If
            ' VB evaluates the From, To and Step values once, when the loop starts, so each key is
            ' read a single time per click.
            For j As Integer = App.ManifestKeyHolder.GetInt(71468) To App.ManifestKeyHolder.GetInt(71480) Step App.ManifestKeyHolder.GetInt(71476)
                ' A row is copied only when the Excel_AI cell in this column is non-empty after
                ' Clean. Empty rows are skipped, not treated as an end, so filled rows after a gap
                ' are still copied.
                If App.StringConverter2.AsString(App.SessionState.Clean(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43682), App.IndexFormatter.ToText(j)), Missing.Value), Missing.Value))) <> "" Then
                    ' The same Excel_AI cell that passed the test is copied into a different
                    ' column of ExcelObj on the same row.
                    App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(3173), App.IndexFormatter.ToText(j)), Missing.Value), Missing.Value, App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43682), App.IndexFormatter.ToText(j)), Missing.Value), Missing.Value))
                    ' A second Excel_AI column is copied into another ExcelObj column. The copy is
                    ' not checked for empty, so an empty value overwrites the target.
                    App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44542), App.IndexFormatter.ToText(j)), Missing.Value), Missing.Value, App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43513), App.IndexFormatter.ToText(j)), Missing.Value), Missing.Value))

                End If
            Next
            ' A failure on any row skips the rest of the rows and this refresh, and the Catch
            ' shows the error. The group box is still hidden below, since those lines are outside the
            ' Try.
            RefreshLabelsForIndex(App.ManifestKeyHolder.GetInt(71484))
        Catch ex As Exception
            ' Only the exception message is shown, and the copied rows before the failing one stay
            ' written.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
        ' The group box's visibility is set from a key on both the success path and the failure
        ' path, followed by the front-to-back swap.
        App.VisibilitySetter.SetVisible(AutoIncludeGroupBox, App.ManifestKeyHolder.GetInt(71488) <> 0)
        App.ControlRepaintHelper.SendToBack(AutoIncludeGroupBox)
        App.ControlRefresher2.BringToFront(ExcelObj)

    End Sub
    Private Sub HandleAiCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdditionsCheckBox.CheckedChanged
        Try
            ' When checked, the box is shown at a fixed key-derived point and raised above
            ' ExcelObj.
            If App.CheckBoxStateReader.IsChecked(AdditionsCheckBox) Then
                App.VisibilitySetter.SetVisible(AutoIncludeGroupBox, App.ManifestKeyHolder.GetInt(71492) <> 0)


                App.LocationSetter.SetLocation(AutoIncludeGroupBox, New Point(App.ManifestKeyHolder.GetInt(71496), App.ManifestKeyHolder.GetInt(71500)))
                App.ControlRepaintHelper.SendToBack(ExcelObj)
                App.ControlRefresher2.BringToFront(AutoIncludeGroupBox)
            ElseIf Not App.CheckBoxStateReader.IsChecked(AdditionsCheckBox) Then
                ' The scan looks for the first row where any of three Excel_AI columns has text.
                ' Here it uses GetText, the display text, where CopyAiRows reads GetValue.
                For j As Integer = App.ManifestKeyHolder.GetInt(71504) To App.ManifestKeyHolder.GetInt(71584) Step App.ManifestKeyHolder.GetInt(71580)
                    If App.StringConverter2.AsString(App.SessionState.Clean(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43513), App.IndexFormatter.ToText(j)), Missing.Value)))) <> "" Or App.StringConverter2.AsString(App.SessionState.Clean(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(3179), App.IndexFormatter.ToText(j)), Missing.Value)))) <> "" Or App.StringConverter2.AsString(App.SessionState.Clean(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43634), App.IndexFormatter.ToText(j)), Missing.Value)))) <> "" Then
                        ' The prompt's buttons and icon come from keys. The clearing below runs
                        ' only when the returned result equals one key value.
                        If App.MessageBoxPresenter.Show(App.ManifestDataHolder.GetString2(58885), App.ManifestDataHolder.GetString2(58988), App.ManifestKeyHolder.GetInt(71532), App.ManifestKeyHolder.GetInt(71536)) = App.ManifestKeyHolder.GetInt(71540) Then
                            ' Both sheets have their flags cleared, when set, before the cells are
                            ' blanked.
                            If App.EnabledFlagReader.GetSheetFlag(App.ComObjectAccess.Unwrap(App.SheetAccessor.GetWorksheet(Excel_AI))) Then App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.Unwrap(App.SheetAccessor.GetWorksheet(Excel_AI)), App.ManifestKeyHolder.GetInt(71544) <> 0)
                            If App.EnabledFlagReader.GetSheetFlag(App.ComObjectAccess.Unwrap(App.SheetAccessor.GetWorksheet(ExcelObj))) Then App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.Unwrap(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(71548) <> 0)
                            ' The clearing range comes from its own keys, not the scan range, so
                            ' rows outside the scan can be blanked too.
                            For i As Integer = App.ManifestKeyHolder.GetInt(71552) To App.ManifestKeyHolder.GetInt(71560) Step App.ManifestKeyHolder.GetInt(71556)
                                ' Four Excel_AI columns are blanked on each row: the three tested
                                ' above and the one CopyAiRows tests.
                                App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43513), App.IndexFormatter.ToText(i)), Missing.Value), Missing.Value, "")
                                App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(3179), App.IndexFormatter.ToText(i)), Missing.Value), Missing.Value, "")
                                App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43634), App.IndexFormatter.ToText(i)), Missing.Value), Missing.Value, "")
                                App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43682), App.IndexFormatter.ToText(i)), Missing.Value), Missing.Value, "")
                            Next


                            ' Only the two ExcelObj columns that CopyAiRows fills are blanked.
                            For i As Integer = App.ManifestKeyHolder.GetInt(71564) To App.ManifestKeyHolder.GetInt(71572) Step App.ManifestKeyHolder.GetInt(71568)
                                App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44542), App.IndexFormatter.ToText(i)), Missing.Value), Missing.Value, "")
                                App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(3173), App.IndexFormatter.ToText(i)), Missing.Value), Missing.Value, "")

                            Next

                        End If
                        ' The check box is set from a key whether or not the user confirmed.
                        App.CheckBoxStateSetter.SetChecked(AdditionsCheckBox, App.ManifestKeyHolder.GetInt(71576) <> 0)
                        ' Only the first filled row triggers the prompt. If no row in the scan
                        ' range has text, nothing is cleared and the check box is left as the user
                        ' set it.
                        Exit For
                    End If
                Next


            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' The group box is hidden and sent behind ExcelObj, like the end of CopyAiRows but without
    ''' copying.
    ''' </summary>
    Private Sub ResetAiGroup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_HideGrp.Click

        App.VisibilitySetter.SetVisible(AutoIncludeGroupBox, App.ManifestKeyHolder.GetInt(71588) <> 0)

        App.ControlRepaintHelper.SendToBack(AutoIncludeGroupBox)
        App.ControlRefresher2.BringToFront(ExcelObj)
        ' A single fixed cell of Excel_AI, named by a manifest string, decides whether the check
        ' box is reset. If it holds any value, the check stays.
        If App.StringConverter2.AsString(App.SessionState.Clean(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.ManifestDataHolder.GetString2(59013), Missing.Value), Missing.Value))) = "" Then
            App.CheckStateSetter.SetCheckState(AdditionsCheckBox, App.ManifestKeyHolder.GetInt(71596))

        End If
    End Sub
    Private Sub HandleCalculateClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FormatDataRows()
    End Sub
    ''' <summary>
    ''' Every executed command on Excel_AI reformats the data rows, the same as the calculate click.
    ''' </summary>
    Private Sub OnSpreadsheetCommandExecuted(ByVal sender As System.Object, ByVal e As AxOWC11.ISpreadsheetEventSink_CommandExecuteEvent) Handles Excel_AI.CommandExecute
        FormatDataRows()
    End Sub
    Private Sub OnAiKeyDown(ByVal sender As System.Object, ByVal e As AxOWC11.ISpreadsheetEventSink_KeyDownEvent) Handles Excel_AI.KeyDown
        ' The flag is set only when the key code matches and the active cell's type is one of
        ' three key values. Other keys leave it unchanged.
        If e.keyCode = App.ManifestKeyHolder.GetInt(71600) And (App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(Excel_AI)) = App.ManifestKeyHolder.GetInt(71604) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(Excel_AI)) = App.ManifestKeyHolder.GetInt(71608) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(Excel_AI)) = App.ManifestKeyHolder.GetInt(71612)) Then
            App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.Unwrap(App.SheetAccessor.GetWorksheet(Excel_AI)), App.ManifestKeyHolder.GetInt(71616) <> 0)
        End If
    End Sub
    ''' <summary>
    ''' Rows are copied only while the group box is visible. The loop stops at the first ExcelObj
    ''' row whose tested column is empty, so unlike CopyAiRows, rows after a gap are not copied.
    ''' </summary>
    Private Sub CopyAiFormulas(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If App.ControlStateChecker.IsVisible(AutoIncludeGroupBox) Then
            For j As Integer = App.ManifestKeyHolder.GetInt(71620) To App.ManifestKeyHolder.GetInt(71632) Step App.ManifestKeyHolder.GetInt(71628)
                If App.StringConverter2.AsString(App.SessionState.Clean(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(j)), Missing.Value), Missing.Value))) = "" Then
                    Exit For
                End If
                ' The source and destination use the same column on the same row, so the value
                ' moves between sheets without shifting position.
                App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(j)), Missing.Value), Missing.Value, App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(j)), Missing.Value), Missing.Value))
                App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43489), App.IndexFormatter.ToText(j)), Missing.Value), Missing.Value, App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43489), App.IndexFormatter.ToText(j)), Missing.Value), Missing.Value))
            Next
        End If
    End Sub
    Private Sub OnActivated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If _isLoaded Then
            ' LoadDataSets is outside the Try, so its exceptions reach the caller. Failures in the
            ' steps below are shown and stop the remaining steps.
            LoadDataSets()
            Try
                ' A fixed ExcelObj range, given by two address strings, is blanked before the
                ' rebuild.
                App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.ManifestDataHolder.GetString2(43747), App.ManifestDataHolder.GetString2(74523)), Missing.Value, "")
                ' All of Excel_AI's used range is blanked, so every earlier additions entry is
                ' gone before CopyAiRows may run.
                App.RangeWriter.SetCellValue(App.UsedRangeProvider.GetUsedRange(App.SheetAccessor.GetWorksheet(Excel_AI)), Missing.Value, "")
                App.CheckBoxStateSetter.SetChecked(AdditionsCheckBox, App.ManifestKeyHolder.GetInt(71636) <> 0)
                ' The order is report formatting, fill, headers, labels, colours, then the
                ' optional copy. The copy writes into a sheet that has already been filled and
                ' headed.
                FormatReport()
                FillSpreadsheet()
                WriteSheetHeaders(App.ManifestKeyHolder.GetInt(71640))
                RefreshLabelsForIndex(App.ManifestKeyHolder.GetInt(71644))
                ApplyCellColors()
                If App.CheckBoxStateReader.IsChecked(AdditionsCheckBox) Then
                    CopyAiRows(sender, e)
                End If
            Catch ex As Exception
                ' Closing the message activates the form again; that activation only re-arms the
                ' reload, as the first one does, so a lasting failure is not shown over and over.
                _isLoaded = False
                System.Windows.Forms.MessageBox.Show(ex.Message)
            End Try
        Else
            ' An activation without the flag only arms the next one, and does no reload.
            _isLoaded = App.ManifestKeyHolder.GetInt(71648) <> 0
        End If
    End Sub
    ''' <summary>
    ''' The combo box's selected value is written into one column on each row, until the first row
    ''' whose tested column is empty.
    ''' </summary>
    Private Sub FillComboRows(ByVal sender As System.Object, ByVal e As System.EventArgs)
        For j As Integer = App.ManifestKeyHolder.GetInt(71652) To App.ManifestKeyHolder.GetInt(71664) Step App.ManifestKeyHolder.GetInt(71660)
            If App.StringConverter2.AsString(App.SessionState.Clean(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(j)), Missing.Value), Missing.Value))) = "" Then
                Exit For
            End If
            App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44278), App.IndexFormatter.ToText(j)), Missing.Value), Missing.Value, App.StringConverter2.AsString(App.ComboSelection.GetSelectedValue(cmb_type)))

        Next

    End Sub
    Private Sub HandleSpreadsheetKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' All exceptions in this handler are discarded with no message, and the remaining sheet
        ' checks are skipped.
        Try
            ' These two early exits skip all three sheet checks below.
            If App.KeyCodeReader.GetKeyCode(e) = App.ManifestKeyHolder.GetInt(71668) Then
                Exit Sub

            ElseIf (App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(71672) And App.KeyCodeReader.GetKeyCode(e) = App.ManifestKeyHolder.GetInt(71676)) Then
                Exit Sub

            ElseIf App.ControlFocusChecker.IsVisible(Excel_AI) = True Then
                ' The last condition uses RangeRowInfoReader.Read instead of RangeColumnInfoReader.Resolve,
                ' so that cell type is read in a different way.
                If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(Excel_AI)) = App.ManifestKeyHolder.GetInt(71680) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(Excel_AI)) = App.ManifestKeyHolder.GetInt(71684) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(Excel_AI)) = App.ManifestKeyHolder.GetInt(71688) Or App.RangeRowInfoReader.Read(App.ActiveRangeGetter.GetActiveCell(Excel_AI)) = App.ManifestKeyHolder.GetInt(71692) Then
                    ' The flag is set only when it is currently clear. The pause and the log entry
                    ' happen on every matching key, even when the flag is already set.
                    If Not App.EnabledFlagReader.GetSheetFlag(App.ComObjectAccess.Unwrap(App.SheetAccessor.GetWorksheet(Excel_AI))) Then App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.Unwrap(App.SheetAccessor.GetWorksheet(Excel_AI)), App.ManifestKeyHolder.GetInt(71696) <> 0)
                    ' The pause runs inside a key handler, so the form does not respond until it
                    ' ends.
                    App.ThreadSleepHelper.Sleep(App.ManifestKeyHolder.GetInt(71700))
                    App.EventLog.Write(App.ManifestDataHolder.GetString2(58770))

                Else
                    ' When the active cell is not a listed type, the flag is set from another key,
                    ' whatever its current state.
                    App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.Unwrap(App.SheetAccessor.GetWorksheet(Excel_AI)), App.ManifestKeyHolder.GetInt(71704) <> 0)


                End If


            End If

            ' This check is not part of the ElseIf chain above, so it runs whenever no early exit
            ' was taken, even after the Excel_AI branch.
            If App.ControlFocusChecker.IsVisible(ExcelObj) = True Then
                ' ExcelObj matches on six resolved types plus one row reading, more than the other
                ' two sheets.
                If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(71708) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(71712) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(71716) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(71720) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(71724) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(71728) Or App.RangeRowInfoReader.Read(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(71732) Then
                    If Not App.EnabledFlagReader.GetSheetFlag(App.ComObjectAccess.Unwrap(App.SheetAccessor.GetWorksheet(ExcelObj))) Then App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.Unwrap(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(71736) <> 0)
                    App.ThreadSleepHelper.Sleep(App.ManifestKeyHolder.GetInt(71740))
                    App.EventLog.Write(App.ManifestDataHolder.GetString2(58770))
                Else
                    App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.Unwrap(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(71744) <> 0)


                End If


            End If
            ' The AxSpreadsheet1 check repeats the pattern and uses the same log string as the
            ' other two sheets.
            If App.ControlFocusChecker.IsVisible(AxSpreadsheet1) = True Then
                ' This sheet uses only resolved types, with no RangeRowInfoReader check.
                If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(71748) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(71752) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(71756) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(71760) Then
                    If Not App.EnabledFlagReader.GetSheetFlag(App.ComObjectAccess.Unwrap(App.SheetAccessor.GetWorksheet(AxSpreadsheet1))) Then App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.Unwrap(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.ManifestKeyHolder.GetInt(71764) <> 0)
                    App.ThreadSleepHelper.Sleep(App.ManifestKeyHolder.GetInt(71768))
                    App.EventLog.Write(App.ManifestDataHolder.GetString2(58770))
                Else
                    App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.Unwrap(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.ManifestKeyHolder.GetInt(71772) <> 0)

                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' _activeDataSet is pointed at _sourceDataSet, and then the fill sequence from OnActivated
    ''' runs without the clearing or FormatReport. Any exception is discarded silently.
    ''' </summary>
    Private Sub HandleFormLoad2(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            _activeDataSet = _sourceDataSet
            FillSpreadsheet()
            WriteSheetHeaders(App.ManifestKeyHolder.GetInt(71776))
            RefreshLabelsForIndex(App.ManifestKeyHolder.GetInt(71780))
            ApplyCellColors()
            If App.CheckBoxStateReader.IsChecked(AdditionsCheckBox) Then
                CopyAiRows(sender, e)
            End If
        Catch ex As Exception
        End Try

    End Sub
End Class
