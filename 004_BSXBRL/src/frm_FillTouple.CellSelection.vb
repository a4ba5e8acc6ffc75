' Responds to each selection change in the OWC11 spreadsheet held in ExcelObj by redrawing a hover
' label, then running one report-writing routine chosen by the form's row flags, then setting a
' sheet flag from the active cell's position. When that cell is not at one of the listed stop
' positions, a tooltip is shown for it. Last, ProcessRangeAddress may write a row number into the
' active row. RunFillMacro is separate: it finds the first column whose header cell matches a
' stored key and writes a looked-up value, or a stored default, into that column on the active
' row. Every routine logs and recovers from its own exceptions rather than letting them reach the
' spreadsheet event.
Option Strict On
Option Explicit On

Partial Public Class frm_FillTouple
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on ExcelObj.SelectionChange. Its steps run in order, and any early Return leaves the
    ''' whole Sub. Because a Return inside the Try exits the method rather than the Try, the early
    ''' Returns also skip ProcessRangeAddress after End Try.
    ''' </summary>
    Private Sub FillButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExcelObj.SelectionChange

        Try
            ' Label2 is reset on every selection (colour, empty text, visibility, repaint), so
            ' text from the previous cell never carries over. This happens even when the sender
            ' check below fails.
            AppHelpers.BackColorSetter.SetBackColor(Label2, AppHelpers.ColorFactory.FromRgb(AppHelpers.EnumLookup.GetInt(282160), AppHelpers.EnumLookup.GetInt(282164), AppHelpers.EnumLookup.GetInt(282168)))
            AppHelpers.LabelTextSetter.SetText(Label2, "")
            AppHelpers.VisibilitySetter.SetVisible(Label2, AppHelpers.EnumLookup.GetInt(282172) <> 0)
            AppHelpers.ControlRepaintHelper.Refresh(Label2)

            ' All further work runs only when the sender's key matches the stored string. Any
            ' other sender leaves just the reset label and then falls through to
            ' ProcessRangeAddress.
            If AppHelpers.StringComparer.CompareString(AppHelpers.KeyConverter.ToKey(sender), AppHelpers.ManifestDataHolder.GetString2(58722), AppHelpers.EnumLookup.GetInt(282176) <> 0) = 0 Then

                ' Label2 is filled only when the active cell sits on one configured row. Other
                ' rows skip straight to the flag branches.
                If AppHelpers.RangeRowInfoReader.GetRow(AppHelpers.ActiveRangeGetter.GetActiveCell(Me.ExcelObj)) = AppHelpers.EnumLookup.GetInt(282180) Then
                    Try
                        ' The active cell's value is read with Missing for the optional argument
                        ' and turned into a string. That string is then split on the single
                        ' separator character placed in the array below.
                        Dim cellText As String = AppHelpers.KeyConverter.ToKey(AppHelpers.RangeValueReader.GetValue(AppHelpers.ActiveRangeGetter.GetActiveCell(Me.ExcelObj), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                        Dim separators As Char() = New Char(AppHelpers.EnumLookup.GetInt(282184) - 1) {}
                        separators(AppHelpers.EnumLookup.GetInt(282188)) = ChrW(AppHelpers.EnumLookup.GetInt(282192))
                        Dim parts As String() = AppHelpers.StringSplitter2.Split(cellText, separators)
                        ' Each split part is appended to Label2's text through FilterBuilder3 with
                        ' a stored joining string. The label is reread each pass, so the text
                        ' accumulates across iterations.
                        For i As Integer = AppHelpers.EnumLookup.GetInt(282200) To parts.Length - AppHelpers.EnumLookup.GetInt(282196) Step AppHelpers.EnumLookup.GetInt(282212)
                            AppHelpers.LabelTextSetter.SetText(Label2, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.LabelTextReader.GetText(Label2), AppHelpers.ManifestDataHolder.GetString2(4552), AppHelpers.TextConverter.Normalize(parts(i))))
                            ' After the parts whose adjusted index divides evenly by the
                            ' configured modulus, an extra stored string is appended. This groups
                            ' the parts inside the label text.
                            If (i + AppHelpers.EnumLookup.GetInt(282204)) Mod AppHelpers.EnumLookup.GetInt(282208) = 0 Then
                                AppHelpers.LabelTextSetter.SetText(Label2, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.LabelTextReader.GetText(Label2), AppHelpers.ManifestDataHolder.GetString2(58765)))
                            End If
                        Next
                        AppHelpers.VisibilitySetter.SetVisible(Label2, AppHelpers.EnumLookup.GetInt(282216) <> 0)
                        AppHelpers.ControlRefresher2.Refresh(Label2)
                        ' The label is moved to the current cursor coordinates after it is filled
                        ' and refreshed, so it appears where the user is pointing.
                        AppHelpers.LocationSetter.SetLocation(Label2, New Point(AppHelpers.XCoordinateReader.GetX(AppHelpers.PointFactory.GetCursorPosition()), AppHelpers.YCoordinateReader.GetY(AppHelpers.PointFactory.GetCursorPosition())))
                    Catch splitError As Exception
                        AppHelpers.ErrorLogger.LogException(splitError)
                        AppHelpers.ErrorHandler.Recover()
                    End Try
                End If

                ' Only the first true flag among _hasDetailRows, _hasSummaryRows and _hasTotalRows
                ' is handled, because the checks form an ElseIf chain. When none is set, control
                ' goes directly to the common row check below.
                If _hasDetailRows Then

                    WriteReportRows()

                    ' Or does not short-circuit, so all five checks run and each fetches the
                    ' active cell again. A match on any listed column or the listed row takes the
                    ' early-exit path.
                    If (AppHelpers.RangeColumnInfoReader.Resolve(AppHelpers.ActiveRangeGetter.GetActiveCell(Me.ExcelObj)) = AppHelpers.EnumLookup.GetInt(282220)) Or
                        (AppHelpers.RangeColumnInfoReader.Resolve(AppHelpers.ActiveRangeGetter.GetActiveCell(Me.ExcelObj)) = AppHelpers.EnumLookup.GetInt(282224)) Or
                        (AppHelpers.RangeColumnInfoReader.Resolve(AppHelpers.ActiveRangeGetter.GetActiveCell(Me.ExcelObj)) = AppHelpers.EnumLookup.GetInt(282228)) Or
                        (AppHelpers.RangeColumnInfoReader.Resolve(AppHelpers.ActiveRangeGetter.GetActiveCell(Me.ExcelObj)) = AppHelpers.EnumLookup.GetInt(282232)) Or
                        (AppHelpers.RangeRowInfoReader.GetRow(AppHelpers.ActiveRangeGetter.GetActiveCell(Me.ExcelObj)) = AppHelpers.EnumLookup.GetInt(282236)) Then
                        ' On the early-exit path the sheet flag is set, the thread sleeps, and a
                        ' stored message is written to the event log before Return. The common row
                        ' check, the tooltip and ProcessRangeAddress are all skipped.
                        AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(Me.ExcelObj)), AppHelpers.EnumLookup.GetInt(282240) <> 0)
                        AppHelpers.ThreadSleepHelper.Sleep(AppHelpers.EnumLookup.GetInt(282244))
                        AppHelpers.EventLog.Write(AppHelpers.ManifestDataHolder.GetString2(58770))
                        Return
                    End If
                    ' When the position did not match, the flag is set from a different configured
                    ' value, and the handler continues to the common row check.
                    AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(Me.ExcelObj)), AppHelpers.EnumLookup.GetInt(282248) <> 0)

                ElseIf _hasSummaryRows Then

                    ' The summary branch writes the same report rows as the detail branch but
                    ' checks only one column and one row before exiting.
                    WriteReportRows()

                    If (AppHelpers.RangeColumnInfoReader.Resolve(AppHelpers.ActiveRangeGetter.GetActiveCell(Me.ExcelObj)) = AppHelpers.EnumLookup.GetInt(282252)) Or
                        (AppHelpers.RangeRowInfoReader.GetRow(AppHelpers.ActiveRangeGetter.GetActiveCell(Me.ExcelObj)) = AppHelpers.EnumLookup.GetInt(282256)) Then
                        AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(Me.ExcelObj)), AppHelpers.EnumLookup.GetInt(282260) <> 0)
                        AppHelpers.ThreadSleepHelper.Sleep(AppHelpers.EnumLookup.GetInt(282264))
                        AppHelpers.EventLog.Write(AppHelpers.ManifestDataHolder.GetString2(58770))
                        Return
                    End If
                    AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(Me.ExcelObj)), AppHelpers.EnumLookup.GetInt(282268) <> 0)

                ElseIf _hasTotalRows Then

                    ' Only this branch calls FillSheetRows instead of WriteReportRows. It then
                    ' uses the same column-or-row early exit.
                    FillSheetRows()

                    If (AppHelpers.RangeColumnInfoReader.Resolve(AppHelpers.ActiveRangeGetter.GetActiveCell(Me.ExcelObj)) = AppHelpers.EnumLookup.GetInt(282272)) Or
                        (AppHelpers.RangeRowInfoReader.GetRow(AppHelpers.ActiveRangeGetter.GetActiveCell(Me.ExcelObj)) = AppHelpers.EnumLookup.GetInt(282276)) Then
                        AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(Me.ExcelObj)), AppHelpers.EnumLookup.GetInt(282280) <> 0)
                        AppHelpers.ThreadSleepHelper.Sleep(AppHelpers.EnumLookup.GetInt(282284))
                        AppHelpers.EventLog.Write(AppHelpers.ManifestDataHolder.GetString2(58770))
                        Return
                    End If
                    AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(Me.ExcelObj)), AppHelpers.EnumLookup.GetInt(282288) <> 0)
                End If

                ' This row check applies whichever branch ran, including when no flag was set. It
                ' is the last point where the handler can return before the tooltip.
                If AppHelpers.RangeRowInfoReader.GetRow(AppHelpers.ActiveRangeGetter.GetActiveCell(Me.ExcelObj)) = AppHelpers.EnumLookup.GetInt(282292) Then
                    AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(Me.ExcelObj)), AppHelpers.EnumLookup.GetInt(282296) <> 0)
                    AppHelpers.ThreadSleepHelper.Sleep(AppHelpers.EnumLookup.GetInt(282300))
                    AppHelpers.EventLog.Write(AppHelpers.ManifestDataHolder.GetString2(58770))
                    Return
                End If
                AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(Me.ExcelObj)), AppHelpers.EnumLookup.GetInt(282304) <> 0)

                ' The active cell's address is read with Missing for every optional part except
                ' the reference style. A configured number of leading characters is cut off. The
                ' result is then sliced up to the first occurrence of a stored string, and that
                ' slice is the cell reference used to read the tooltip text.
                Dim activeCell As OWC11.Range = CType(AppHelpers.ActiveRangeGetter.GetActiveCell(Me.ExcelObj), OWC11.Range)
                Dim rowAbsolute As Object = AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
                Dim columnAbsolute As Object = AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
                Dim referenceStyle As Integer = AppHelpers.EnumLookup.GetInt(282308)
                Dim external As Object = AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
                Dim relativeTo As Object = AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
                Dim address As String = AppHelpers.StringSlicer.Substring(AppHelpers.RangeAddressReader.GetAddress(activeCell, rowAbsolute, columnAbsolute, CType(referenceStyle, OWC11.XlReferenceStyle), external, relativeTo), AppHelpers.EnumLookup.GetInt(282312))
                address = AppHelpers.SubstringExtractor.Slice(address, AppHelpers.EnumLookup.GetInt(282316), AppHelpers.IndexFinder.IndexOf(address, AppHelpers.ManifestDataHolder.GetString2(58819)))

                ' The cursor position is captured before ComputeTupleValue runs, so the tooltip
                ' appears where the pointer was at that moment.
                Dim tipLocation As New Point(AppHelpers.XCoordinateReader.GetX(AppHelpers.PointFactory.GetCursorPosition()), AppHelpers.YCoordinateReader.GetY(AppHelpers.PointFactory.GetCursorPosition()))

                ' The result of ComputeTupleValue decides whether a tooltip is shown at all, and
                ' it is also the text bound to the tooltip.
                Dim referenceText As String = ComputeTupleValue()

                ' An empty result shows no tooltip. Control then leaves the If blocks and reaches
                ' ProcessRangeAddress.
                If AppHelpers.StringComparer.CompareString(referenceText, "", AppHelpers.EnumLookup.GetInt(282320) <> 0) <> 0 Then
                    AppHelpers.ToolTipBalloonToggler.Apply(TT_Sheet, AppHelpers.EnumLookup.GetInt(282324) <> 0)
                    AppHelpers.ToolTipActiveSetter.Apply(TT_Sheet, AppHelpers.EnumLookup.GetInt(282328) <> 0)
                    AppHelpers.ToolTipIconSetter.SetIcon(TT_Sheet, CType(AppHelpers.EnumLookup.GetInt(282332), ToolTipIcon))
                    ' The tooltip text comes from the range named by the sliced address with a
                    ' stored suffix appended. That range's value is converted to text.
                    AppHelpers.ToolTipTextSetter.SetText(TT_Sheet, AppHelpers.StringConverter.ToText(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(Me.ExcelObj), AppHelpers.FilterBuilder.BuildFilter(address, AppHelpers.ManifestDataHolder.GetString2(128674)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))
                    AppHelpers.ToolTipSheetBinder.Bind(TT_Sheet, Me.ExcelObj, referenceText)
                    AppHelpers.ToolTipShower.Show(TT_Sheet, "", Nothing, tipLocation)
                End If
            End If

        Catch ex As Exception
            ' Errors anywhere in the handler, outside the split block, are logged and recovered.
            ' Execution then continues to ProcessRangeAddress, unlike the early Returns.
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.ErrorHandler.Recover()
        End Try
        ' Runs after normal completion or a caught exception, but never after one of the early
        ' Returns.
        ProcessRangeAddress()

    End Sub

    ''' <summary>
    ''' May write a derived row number into one column of the active row, but only when that row is
    ''' at or above a threshold and both neighbouring cells it checks are non-empty. Every failure,
    ''' including text that will not parse as a number, is logged and absorbed.
    ''' </summary>
    Private Sub ProcessRangeAddress()
        Try
            Dim activeCell As OWC11.Range = CType(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj), OWC11.Range)
            Dim rowAbsolute As Object = AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
            Dim columnAbsolute As Object = AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
            Dim referenceStyle As Integer = AppHelpers.EnumLookup.GetInt(282336)
            Dim external As Object = AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
            Dim relativeTo As Object = AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
            ' Unlike FillButtonClick, this keeps the full address without trimming, because the
            ' row number is parsed from the text after a marker.
            Dim address As String = AppHelpers.RangeAddressReader.GetAddress(activeCell, rowAbsolute, columnAbsolute, CType(referenceStyle, OWC11.XlReferenceStyle), external, relativeTo)

            ' Processing continues only when StringMatcher.Contains reports false for the address
            ' and the stored column text.
            If Not AppHelpers.StringMatcher.Contains(address, AppHelpers.ManifestDataHolder.GetString2(43469)) Then
                ' The row number is taken from the text that starts a configured offset past the
                ' marker. That text is formatted, converted to an integer, then truncated by Fix.
                ' Non-numeric text throws and is handled by the Catch below.
                Dim rowNumber As Integer = CInt(Fix(AppHelpers.IntegerConverter.ToInteger(AppHelpers.NumberConverter.Format(AppHelpers.StringSlicer.Substring(AppHelpers.StringConverter2.AsString(address), AppHelpers.CharIndexFinder.IndexOf(address, AppHelpers.ManifestDataHolder.GetString2(58819)) + AppHelpers.EnumLookup.GetInt(282340))))))
                ' Rows below the threshold are left untouched.
                If rowNumber >= AppHelpers.EnumLookup.GetInt(282344) Then
                    ' Each CompareString result is masked with &HFFFFFFFF, so it is compared as an
                    ' unsigned 32-bit value. For example, a result of -1 becomes 4294967295, while
                    ' 0 and 1 keep their values. The first test reads the stored column at
                    ' rowNumber minus an offset, and the second reads another column at rowNumber.
                    If ((CLng(AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(rowNumber - AppHelpers.EnumLookup.GetInt(282348))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), "", AppHelpers.EnumLookup.GetInt(282352) <> 0)) And &HFFFFFFFFL) > (CLng(AppHelpers.EnumLookup.GetInt(282356)) And &HFFFFFFFFL)) And
                        ((CLng(AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexFormatter.ToText(rowNumber)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), "", AppHelpers.EnumLookup.GetInt(282360) <> 0)) And &HFFFFFFFFL) > (CLng(AppHelpers.EnumLookup.GetInt(282364)) And &HFFFFFFFFL)) Then
                        ' The value written is rowNumber minus a configured offset. It goes into
                        ' the stored column on the current row.
                        AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(rowNumber)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), rowNumber - AppHelpers.EnumLookup.GetInt(282368))
                    End If
                End If
            End If

        Catch ex As Exception
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Scans header cells across the columns. At the first one whose text matches the stored name,
    ''' it writes into that column on the active row, then stops. When no column matches, nothing is
    ''' written.
    ''' </summary>
    Private Sub RunFillMacro(ByVal key As String)

        Try
            ' The upper bound AppSettings.ScrollOffsetY is evaluated once, when the loop starts.
            ' Changing it during the scan does not change how many columns are checked.
            For column As Integer = AppHelpers.EnumLookup.GetInt(282372) To AppHelpers.AppSettings.ScrollOffsetY Step AppHelpers.EnumLookup.GetInt(282424)
                ' The header is read by late-bound member access on the cell at a fixed row in
                ' this column. It is cleaned, normalized, and compared against the normalized
                ' stored key.
                If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.MemberInvoker2.InvokeSheetMember(AppHelpers.ComInvoker.GetItem(AppHelpers.ActiveSheetReader.GetCells(ExcelObj), AppHelpers.EnumLookup.GetInt(282376), column), Nothing, AppHelpers.ManifestDataHolder.GetString2(58785), New Object(AppHelpers.EnumLookup.GetInt(282380) - 1) {}, Nothing, Nothing, Nothing))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(131487)), AppHelpers.EnumLookup.GetInt(282384) <> 0) = 0 Then

                    ' A non-empty LookupTable entry for key gets written. An empty or missing
                    ' entry falls through to the default write below.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.HashLookup.GetValue(AppHelpers.AppSettings.LookupTable, key)))), "", AppHelpers.EnumLookup.GetInt(282388) <> 0) <> 0 Then
                        Dim targetCell As Object = AppHelpers.ComInvoker.GetItem(AppHelpers.ActiveSheetReader.GetCells(ExcelObj), AppHelpers.RangeRowInfoReader.GetRow(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj)), column)
                        Dim memberName As String = AppHelpers.ManifestDataHolder.GetString2(33016)
                        Dim arguments As Object() = New Object(AppHelpers.EnumLookup.GetInt(282392) - 1) {}
                        ' The table is read again here rather than reusing the value tested above.
                        ' UpperCaseConverter turns that text into the value written.
                        arguments(AppHelpers.EnumLookup.GetInt(282396)) = AppHelpers.UpperCaseConverter.ToUpper(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.HashLookup.GetValue(AppHelpers.AppSettings.LookupTable, key)))))
                        ' The late-bound setter assigns the argument through the member named by
                        ' the stored string on the active-row cell.
                        AppHelpers.LateComplexSetter.Invoke(targetCell, Nothing, memberName, arguments, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(282400) <> 0, AppHelpers.EnumLookup.GetInt(282404) <> 0)
                        ' Stops after the first matching column, so duplicate headers further
                        ' along are never written.
                        Exit For
                    End If

                    ' Reached only for the matching column when the lookup entry is empty. It
                    ' writes a stored default string into the same active-row cell.
                    Dim clearCell As Object = AppHelpers.ComInvoker.GetItem(AppHelpers.ActiveSheetReader.GetCells(ExcelObj), AppHelpers.RangeRowInfoReader.GetRow(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj)), column)
                    Dim clearMember As String = AppHelpers.ManifestDataHolder.GetString2(33016)
                    Dim clearArguments As Object() = New Object(AppHelpers.EnumLookup.GetInt(282408) - 1) {}
                    clearArguments(AppHelpers.EnumLookup.GetInt(282412)) = AppHelpers.ManifestDataHolder.GetString2(317176)
                    AppHelpers.LateComplexSetter.Invoke(clearCell, Nothing, clearMember, clearArguments, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(282416) <> 0, AppHelpers.EnumLookup.GetInt(282420) <> 0)
                    ' The default write also ends the scan, so exactly one cell is written per
                    ' call whenever a header matches.
                    Exit For
                End If
            Next

        Catch ex As Exception
            ' Any COM or lookup failure is logged and recovered, and the method returns without
            ' rethrowing.
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.ErrorHandler.Recover()
        End Try

    End Sub

End Class
