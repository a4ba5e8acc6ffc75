' Handles the spreadsheet control's events on this form and the sheet passes they trigger, all
' working on the worksheet in ExcelObj and on the form fields _pageIndex, _isDirty and
' _reportTitle. Load applies configured form and sheet settings. A selection change shows a popup
' label built from the active cell, places AiGroupBox and switches the sheet flag by cell
' position. An edit inside a column band is turned into a number through ParseCellAmount and
' recalculated. A configured command clears one column when IncludeAdjustmentsCheck is off, then
' ProcessSheetRows reformats and rewrites the non-empty cells of a block, and FillFormulas runs
' last.
Imports System.Reflection
Imports App

Partial Public Class Frm_InTangibleAsstets
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any exception stops the remaining load steps and is reported. Later settings such as
    ''' sheet protection and the timer state are then not applied.
    ''' </summary>
    Private Sub OnFormLoad4(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The caption comes from a configured text rather than from the designer.
            FormTextSetter.SetText(Me, ManifestDataHolder.GetString2(23425))
            TimerIntervalHelper.SetInterval(Timer1, ManifestKeyHolder.GetInt(32920))
            ' Stores, under a configured SessionState key, the row count of the sheet's used range
            ' plus a configured offset. For example, a used range of 40 rows with an offset of k
            ' stores 40 + k. The count is taken once, at this point in load.
            SessionState.Store(ManifestKeyHolder.GetInt(32924), RangeItemCounter.GetCount(RangeRowsReader.GetRows(UsedRangeProvider.GetUsedRange(SheetAccessor.GetWorksheet(ExcelObj)))) + ManifestKeyHolder.GetInt(32928))
            ' The configured integer is cast straight to FormWindowState, so it picks the window
            ' state only when it matches one of that enum's members.
            WindowStateSetter.SetState(Me, CType(ManifestKeyHolder.GetInt(32932), FormWindowState))
            ' Configured integers act as flags throughout load: any nonzero value means True.
            VisibilitySetter.SetVisible(ExcelObj, ManifestKeyHolder.GetInt(32936) <> 0)
            ' _isDirty is assigned here and again after the checkbox step, so the later assignment
            ' is the value it holds once load completes.
            _isDirty = ManifestKeyHolder.GetInt(32940) <> 0
            ' AppSettings.ErrorText is formatted and compared with a configured constant. The
            ' outcome only chooses which of two configured flags sets CheckBox1's enabled state.
            If NumberConverter.Format(AppSettings.ErrorText) = ManifestKeyHolder.GetConstant(32944) Then
                CheckBoxStateSetter.SetEnabled(CheckBox1, ManifestKeyHolder.GetInt(32952) <> 0)
            Else
                CheckBoxStateSetter.SetEnabled(CheckBox1, ManifestKeyHolder.GetInt(32956) <> 0)
            End If
            _isDirty = ManifestKeyHolder.GetInt(32960) <> 0
            ' Sheet protection is applied only after the window, visibility and checkbox steps
            ' have succeeded.
            SheetProtectionSetter.SetProtected(ExcelObj, ManifestKeyHolder.GetInt(32964) <> 0)
            ' Both group boxes receive the same configured tag text.
            ComponentTagSetter.SetTag(GroupBox1, ManifestDataHolder.GetString2(58699))
            ComponentTagSetter.SetTag(GroupBox2, ManifestDataHolder.GetString2(58699))
            ' The timer is switched last, so it changes state only when every earlier load step
            ' has succeeded.
            TimerEnabler.SetEnabled(Timer1, ManifestKeyHolder.GetInt(32968) <> 0)
        Catch ex As Exception
            ' The exception message is the only feedback. The form still opens with whatever
            ' settings were applied before the failure.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub OnFormClosing(sender As Object, e As EventArgs) Handles btn_Close.Click
        ' Runs on btn_Close's Click, not on the form's closing event. It hands this form to
        ' FormCloser to be closed.
        FormCloser.CloseForm(Me)
    End Sub

    Private Sub OnBeforeContextMenu(sender As Object, e As AxOWC11.ISpreadsheetEventSink_BeforeContextMenuEvent) Handles ExcelObj.BeforeContextMenu
        ' Replaces the menu passed in by the spreadsheet control with Nothing before the control
        ' uses it.
        ByRefSetter.SetValue(e.menu, Nothing)
    End Sub

    Private Sub ResetGrid(ByVal colID As Integer)

    End Sub

    ''' <summary>
    ''' Adds up column QCol over a configured row range, counting only rows whose key-column cell
    ''' passes a configured length check. Each counted cell's text is case-converted, passed through
    ''' FILTER_Part and turned into a Double. Blank text counts as a configured default d. For
    ''' example, counted cells holding 100, an empty value and 25.5 give start + 100 + d + 25.5.
    ''' </summary>
    Private Function SumColumnTotal(ByVal QCol As Integer) As Object
        ' The running total starts from a configured constant rather than from zero, so that
        ' constant is part of every result.
        Dim Total As Double = ManifestKeyHolder.GetConstant(32972)
        ' Start, end and step all come from configuration. A step that does not move the row
        ' toward the end bound makes the loop body never run, and the configured start is
        ' returned.
        For R As Integer = ManifestKeyHolder.GetInt(32980) To ManifestKeyHolder.GetInt(33012) Step ManifestKeyHolder.GetInt(33008)
            ' The row qualifies only when a count taken from the key-column cell's text exceeds a
            ' configured threshold. Rows failing that check add nothing, whatever QCol holds.
            If CountChecker.Check(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(R)), Missing.Value))))) > ManifestKeyHolder.GetInt(32984) Then
                ' The cell address is the letter for QCol joined with the row number. The text is
                ' converted with a configured VbStrConv mode and locale before FILTER_Part sees
                ' it.
                Dim lb As String = StringConverter2.AsString(FILTER_Part(TextCaseConverter.Convert(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(QCol)), IndexFormatter.ToText(R)), Missing.Value))), CType(ManifestKeyHolder.GetInt(32988), VbStrConv), ManifestKeyHolder.GetInt(32992))))
                ' When the filtered text compares equal to the empty string, the configured
                ' integer is used in place of the text. Otherwise the text itself goes to
                ' DoubleValueConverter.
                Dim amount As Double = DoubleValueConverter.ToDouble(ConditionalText.Choose(App.StringComparer.CompareString(lb, "", ManifestKeyHolder.GetInt(32996) <> 0) = ManifestKeyHolder.GetInt(33000), CObj(ManifestKeyHolder.GetInt(33004)), lb))
                Total += amount
            End If
        Next
        Return Total
    End Function

    ''' <summary>
    ''' Normalises a cell text for numeric use. Empty input and a configured marker text each map to
    ''' a configured integer written as text. Any other input has every occurrence of a configured
    ''' substring removed, with the rest kept in order.
    ''' </summary>
    Private Function CleanNumericText(ByVal fake As String) As String
        Dim result As String
        ' SessionState.Clean runs first, so the comparisons below see the cleaned value, not the
        ' raw argument.
        Dim value As String = StringConverter2.AsString(SessionState.Clean(fake))
        ' The empty check comes before the marker check. A value that cleans to empty therefore
        ' always takes the first configured number.
        If App.StringComparer.CompareString(value, "", ManifestKeyHolder.GetInt(33016) <> 0) = 0 Then
            result = IndexFormatter.ToText(ManifestKeyHolder.GetInt(33020))
        ElseIf App.StringComparer.CompareString(value, ManifestDataHolder.GetString2(6934), ManifestKeyHolder.GetInt(33024) <> 0) = 0 Then
            result = IndexFormatter.ToText(ManifestKeyHolder.GetInt(33028))
        Else
            ' Only this branch keeps the caller's digits. No range or format check is made, so
            ' non-numeric text passes through apart from the removed substring.
            result = StringReplacer.Replace(value, ManifestDataHolder.GetString2(4555), "")
        End If
        Return result
    End Function

    ''' <summary>
    ''' Runs on every selection change. It first resets Label38, then may rebuild it as a popup for
    ''' one configured sender and row. It then places AiGroupBox, switches the sheet flag by column
    ''' and row, and may submit the asset report.
    ''' </summary>
    Private Sub RefreshStatus(sender As Object, e As EventArgs) Handles ExcelObj.SelectionChange
        ' The label is cleared, recoloured and shown or hidden by configuration before any checks.
        ' Any selection outside the popup case therefore leaves it in this reset state.
        BackColorSetter.SetBackColor(Label38, ColorFactory.FromRgb(ManifestKeyHolder.GetInt(33032), ManifestKeyHolder.GetInt(33036), ManifestKeyHolder.GetInt(33040)))
        LabelTextSetter.SetText(Label38, "")
        VisibilitySetter.SetVisible(Label38, ManifestKeyHolder.GetInt(33044) <> 0)
        ControlRepaintHelper.Update(Label38)
        ' The sender is turned into a key text and compared with a configured name. Only that
        ' sender gets the popup.
        If App.StringComparer.CompareString(KeyConverter.ToKey(sender), ManifestDataHolder.GetString2(58722), ManifestKeyHolder.GetInt(33048) <> 0) = 0 Then
            ' The popup is built only when the active cell's row equals a configured row.
            If RangeRowInfoReader.Read(ActiveRangeGetter.GetActiveRange(ExcelObj)) = ManifestKeyHolder.GetInt(33052) Then
                Try
                    Dim str As String = KeyConverter.ToKey(RangeValueReader.GetValue(ActiveRangeGetter.GetActiveRange(ExcelObj), Missing.Value))
                    ' Builds a one-character delimiter array whose length and filled slot come
                    ' from configuration. The split therefore uses a single configured character.
                    Dim delim As Char() = New Char(ManifestKeyHolder.GetInt(33056) - 1) {}
                    delim(ManifestKeyHolder.GetInt(33060)) = ChrW(ManifestKeyHolder.GetInt(33064))
                    Dim tmp As String() = StringSplitter2.Split(str, delim)
                    Dim y As Integer
                    ' The bounds are offsets from tmp.Length. An empty split result gives an end
                    ' below the start, and no text is appended.
                    For y = ManifestKeyHolder.GetInt(33072) To tmp.Length - ManifestKeyHolder.GetInt(33068) Step ManifestKeyHolder.GetInt(33084)
                        ' Each split item is normalised and appended to the label's current text
                        ' together with a configured separator text.
                        LabelTextSetter.SetText(Label38, FilterBuilder3.BuildFilter(LabelTextReader.GetText(Label38), ManifestDataHolder.GetString2(4552), TextConverter.Normalize(tmp(y))))
                        ' A configured break text is appended after every item whose index plus a
                        ' configured offset is a multiple of a configured divisor. For instance,
                        ' with offset 1 and divisor 3, breaks follow items 2 and 5, grouping the
                        ' items in threes.
                        If (y + ManifestKeyHolder.GetInt(33076)) Mod ManifestKeyHolder.GetInt(33080) = 0 Then
                            LabelTextSetter.SetText(Label38, FilterBuilder.BuildFilter(LabelTextReader.GetText(Label38), ManifestDataHolder.GetString2(58765)))
                        End If
                    Next
                    VisibilitySetter.SetVisible(Label38, ManifestKeyHolder.GetInt(33088) <> 0)
                    ControlRefresher2.BringToFront(Label38)
                    Dim target As System.Windows.Forms.Label = Label38
                    ' The label is moved to the mouse cursor. X comes from one cursor read and Y
                    ' from a second read, so a cursor moving between the reads mixes the two
                    ' positions.
                    Dim location As System.Drawing.Point = PointFactory.GetCursorPosition()
                    Dim x As Integer = XCoordinateReader.GetX(location)
                    location = PointFactory.GetCursorPosition()
                    LocationSetter.SetLocation(target, New System.Drawing.Point(x, YCoordinateReader.GetY(location)))
                Catch ex As Exception
                End Try
            End If
        End If

        ResetGrid(ManifestKeyHolder.GetInt(33092))
        ' VB's And evaluates both sides, so the checkbox is read even when the column does not
        ' match. AiGroupBox is shown at a fixed configured point only when both conditions hold.
        If RangeColumnInfoReader.Resolve(ActiveRangeGetter.GetActiveRange(ExcelObj)) = ManifestKeyHolder.GetInt(33096) And CheckBoxStateReader.IsChecked(IncludeAdjustmentsCheck) Then
            VisibilitySetter.SetVisible(AiGroupBox, ManifestKeyHolder.GetInt(33100) <> 0)
            LocationSetter.SetLocation(AiGroupBox, New System.Drawing.Point(ManifestKeyHolder.GetInt(33104), ManifestKeyHolder.GetInt(33108)))
            ControlRepaintHelper.Update(ExcelObj)
            ControlRefresher2.BringToFront(AiGroupBox)
        End If
        ' Or also evaluates every operand, so the active range is read seven times. The branch is
        ' taken when the active column is one of five configured columns or the row is one of two
        ' configured rows.
        If RangeColumnInfoReader.Resolve(ActiveRangeGetter.GetActiveRange(ExcelObj)) = ManifestKeyHolder.GetInt(33112) Or RangeColumnInfoReader.Resolve(ActiveRangeGetter.GetActiveRange(ExcelObj)) = ManifestKeyHolder.GetInt(33116) Or RangeColumnInfoReader.Resolve(ActiveRangeGetter.GetActiveRange(ExcelObj)) = ManifestKeyHolder.GetInt(33120) Or RangeColumnInfoReader.Resolve(ActiveRangeGetter.GetActiveRange(ExcelObj)) = ManifestKeyHolder.GetInt(33124) Or RangeColumnInfoReader.Resolve(ActiveRangeGetter.GetActiveRange(ExcelObj)) = ManifestKeyHolder.GetInt(33128) Or RangeRowInfoReader.Read(ActiveRangeGetter.GetActiveRange(ExcelObj)) = ManifestKeyHolder.GetInt(33132) Or RangeRowInfoReader.Read(ActiveRangeGetter.GetActiveRange(ExcelObj)) = ManifestKeyHolder.GetInt(33136) Then
            ' The flag is written only when it is not already set, and after that check the
            ' handler always pauses and writes an event-log entry.
            If Not EnabledFlagReader.IsSet(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj))) Then
                SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(33140) <> 0)
            End If
            ' Sleeps on the UI thread for a configured time, so the form is unresponsive during
            ' that pause on each matching selection.
            ThreadSleepHelper.Sleep(ManifestKeyHolder.GetInt(33144))
            App.EventLog.Write(ManifestDataHolder.GetString2(58770))
        Else
            ' Every other cell position writes the other configured flag value unconditionally.
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(33148) <> 0)
        End If
        ' The report is submitted when the active cell is in a configured column and its row lies
        ' strictly between two configured bounds. A selection on either bound row does not trigger
        ' it.
        If RangeColumnInfoReader.Resolve(ActiveRangeGetter.GetActiveRange(ExcelObj)) = ManifestKeyHolder.GetInt(33152) And RangeRowInfoReader.Read(ActiveRangeGetter.GetActiveRange(ExcelObj)) > ManifestKeyHolder.GetInt(33156) And RangeRowInfoReader.Read(ActiveRangeGetter.GetActiveRange(ExcelObj)) < ManifestKeyHolder.GetInt(33160) Then
            SubmitAssetReport()
        End If
    End Sub

    Private Sub SaveWorkbook()
        Try
            ' The name read before saving is handed back to the control afterwards, so the
            ' save leaves it in the same state. If Save throws, the restore is skipped and the
            ' failure is reported.
            Dim BookMark As String = ActiveCellAddressReader.GetName(ExcelObj)
            ' The target path is the application path from AppPaths2 joined with a configured file
            ' name.
            WorkbookSaver.Save(ExcelObj, FilterBuilder.BuildFilter(AppPaths2.GetPath(), ManifestDataHolder.GetString2(44455)))
            ActiveSheetRangeSelector.Restore(ExcelObj, BookMark)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ProcessSheetRows()
        ' An exception anywhere ends the whole pass and is reported. Rows already cleared or
        ' rewritten stay changed, and later rows are not processed.
        Try
            ' The sheet flag is read first and switched to a configured value only if it is set,
            ' so the writes below can reach the cells.
            If EnabledFlagReader.IsSet(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj))) Then
                SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(33164) <> 0)
            End If
            ' Rows run over a configured range. One configured row is skipped below, and every
            ' other row visits every configured column.
            For rowIndex As Integer = ManifestKeyHolder.GetInt(33168) To ManifestKeyHolder.GetInt(33720) Step ManifestKeyHolder.GetInt(33716)
                If rowIndex <> ManifestKeyHolder.GetInt(33172) Then
                    For colIndex As Integer = ManifestKeyHolder.GetInt(33176) To ManifestKeyHolder.GetInt(33712) Step ManifestKeyHolder.GetInt(33708)
                        ' Fetches a cell in a fixed configured header row through late-bound
                        ' calls. The Cells row item is taken first, then a configured member is
                        ' invoked with colIndex as its one argument.
                        Dim headerRow As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), CObj(ManifestKeyHolder.GetInt(33180)), Missing.Value)
                        Dim headerMember As String = ManifestDataHolder.GetString2(49567)
                        Dim headerArgs As Object() = New Object(ManifestKeyHolder.GetInt(33184) - 1) {}
                        headerArgs(ManifestKeyHolder.GetInt(33188)) = colIndex
                        Dim args As Object() = headerArgs
                        Dim headerCopyBack As Boolean() = New Boolean(ManifestKeyHolder.GetInt(33192) - 1) {}
                        headerCopyBack(ManifestKeyHolder.GetInt(33196)) = ManifestKeyHolder.GetInt(33200) <> 0
                        Dim copyBack As Boolean() = headerCopyBack
                        ' The copy-back array asks the late-bound call to write the argument back.
                        ' When the callee changes it, colIndex, which is the For loop variable, is
                        ' replaced, and this can shift or shorten the column loop. The same
                        ' pattern repeats before every cell access below.
                        Dim headerCell As Object = MemberInvoker2.InvokeSheetMember(headerRow, Nothing, headerMember, headerArgs, Nothing, Nothing, headerCopyBack)
                        If copyBack(ManifestKeyHolder.GetInt(33204)) Then
                            colIndex = CInt(ValueTypeChanger.ChangeType(args(ManifestKeyHolder.GetInt(33208)), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                        End If
                        Dim headerEmpty As Boolean = ConditionalEqualityChecker.Matches(MemberInvoker2.InvokeSheetMember(headerCell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(33212) - 1) {}, Nothing, Nothing, Nothing), Nothing, ManifestKeyHolder.GetInt(33216) <> 0)
                        ' Each step re-fetches the cell at (rowIndex, colIndex) instead of reusing
                        ' an earlier object, so colIndex is re-read after every possible
                        ' copy-back.
                        Dim textRow As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), CObj(rowIndex), Missing.Value)
                        Dim textMember As String = ManifestDataHolder.GetString2(49567)
                        Dim textArgs As Object() = New Object(ManifestKeyHolder.GetInt(33220) - 1) {}
                        textArgs(ManifestKeyHolder.GetInt(33224)) = colIndex
                        args = textArgs
                        Dim textCopyBack As Boolean() = New Boolean(ManifestKeyHolder.GetInt(33228) - 1) {}
                        textCopyBack(ManifestKeyHolder.GetInt(33232)) = ManifestKeyHolder.GetInt(33236) <> 0
                        copyBack = textCopyBack
                        Dim textCell As Object = MemberInvoker2.InvokeSheetMember(textRow, Nothing, textMember, textArgs, Nothing, Nothing, textCopyBack)
                        If copyBack(ManifestKeyHolder.GetInt(33240)) Then
                            colIndex = CInt(ValueTypeChanger.ChangeType(args(ManifestKeyHolder.GetInt(33244)), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                        End If
                        ' Cells whose configured text member reads as empty are left untouched.
                        ' Only non-empty cells are cleared or rewritten.
                        If App.StringComparer.CompareString(StringConverter2.AsString(KeyConverter.ToKey(MemberInvoker2.InvokeSheetMember(textCell, Nothing, ManifestDataHolder.GetString2(58785), New Object(ManifestKeyHolder.GetInt(33248) - 1) {}, Nothing, Nothing, Nothing))), "", ManifestKeyHolder.GetInt(33252) <> 0) <> 0 Then
                            Dim checkRow As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), CObj(rowIndex), Missing.Value)
                            Dim checkMember As String = ManifestDataHolder.GetString2(49567)
                            Dim checkArgs As Object() = New Object(ManifestKeyHolder.GetInt(33256) - 1) {}
                            checkArgs(ManifestKeyHolder.GetInt(33260)) = colIndex
                            args = checkArgs
                            Dim checkCopyBack As Boolean() = New Boolean(ManifestKeyHolder.GetInt(33264) - 1) {}
                            checkCopyBack(ManifestKeyHolder.GetInt(33268)) = ManifestKeyHolder.GetInt(33272) <> 0
                            copyBack = checkCopyBack
                            Dim checkCell As Object = MemberInvoker2.InvokeSheetMember(checkRow, Nothing, checkMember, checkArgs, Nothing, Nothing, checkCopyBack)
                            If copyBack(ManifestKeyHolder.GetInt(33276)) Then
                                colIndex = CInt(ValueTypeChanger.ChangeType(args(ManifestKeyHolder.GetInt(33280)), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                            End If
                            ' A cell whose text equals the same configured marker that
                            ' CleanNumericText maps to a number is emptied here instead of being
                            ' reformatted.
                            If App.StringComparer.CompareString(StringConverter2.AsString(KeyConverter.ToKey(MemberInvoker2.InvokeSheetMember(checkCell, Nothing, ManifestDataHolder.GetString2(58785), New Object(ManifestKeyHolder.GetInt(33284) - 1) {}, Nothing, Nothing, Nothing))), ManifestDataHolder.GetString2(6934), ManifestKeyHolder.GetInt(33288) <> 0) = 0 Then
                                Dim clearRow As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), CObj(rowIndex), Missing.Value)
                                Dim clearRowMember As String = ManifestDataHolder.GetString2(49567)
                                Dim clearRowArgs As Object() = New Object(ManifestKeyHolder.GetInt(33292) - 1) {}
                                clearRowArgs(ManifestKeyHolder.GetInt(33296)) = colIndex
                                args = clearRowArgs
                                Dim clearCopyBack As Boolean() = New Boolean(ManifestKeyHolder.GetInt(33300) - 1) {}
                                clearCopyBack(ManifestKeyHolder.GetInt(33304)) = ManifestKeyHolder.GetInt(33308) <> 0
                                copyBack = clearCopyBack
                                Dim clearCell As Object = MemberInvoker2.InvokeSheetMember(clearRow, Nothing, clearRowMember, clearRowArgs, Nothing, Nothing, clearCopyBack)
                                If copyBack(ManifestKeyHolder.GetInt(33312)) Then
                                    colIndex = CInt(ValueTypeChanger.ChangeType(args(ManifestKeyHolder.GetInt(33316)), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                Dim clearMember As String = ManifestDataHolder.GetString2(33016)
                                Dim clearArgs As Object() = New Object(ManifestKeyHolder.GetInt(33320) - 1) {}
                                clearArgs(ManifestKeyHolder.GetInt(33324)) = ""
                                ' Writes an empty string into the cell through the configured
                                ' value member.
                                LateComplexSetter.Invoke(clearCell, Nothing, clearMember, clearArgs, Nothing, Nothing, ManifestKeyHolder.GetInt(33328) <> 0, ManifestKeyHolder.GetInt(33332) <> 0)
                            Else
                                Dim amount As Double
                                ' The number format is chosen by two conditions. When
                                ' AppSettings.DefaultDateFormat matches a configured text and
                                ' _pageIndex equals either configured value, the first format is
                                ' used. Every other combination uses the second format through the
                                ' same steps.
                                If App.StringComparer.CompareString(AppSettings.DefaultDateFormat, ManifestDataHolder.GetString2(42025), ManifestKeyHolder.GetInt(33336) <> 0) = 0 Then
                                    If _pageIndex = ManifestKeyHolder.GetInt(33340) Or _pageIndex = ManifestKeyHolder.GetInt(33344) Then
                                        Dim fmtRow As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), CObj(rowIndex), Missing.Value)
                                        Dim fmtRowMember As String = ManifestDataHolder.GetString2(49567)
                                        Dim fmtRowArgs As Object() = New Object(ManifestKeyHolder.GetInt(33348) - 1) {}
                                        fmtRowArgs(ManifestKeyHolder.GetInt(33352)) = colIndex
                                        args = fmtRowArgs
                                        Dim fmtCopyBack As Boolean() = New Boolean(ManifestKeyHolder.GetInt(33356) - 1) {}
                                        fmtCopyBack(ManifestKeyHolder.GetInt(33360)) = ManifestKeyHolder.GetInt(33364) <> 0
                                        copyBack = fmtCopyBack
                                        Dim fmtCell As Object = MemberInvoker2.InvokeSheetMember(fmtRow, Nothing, fmtRowMember, fmtRowArgs, Nothing, Nothing, fmtCopyBack)
                                        If copyBack(ManifestKeyHolder.GetInt(33368)) Then
                                            colIndex = CInt(ValueTypeChanger.ChangeType(args(ManifestKeyHolder.GetInt(33372)), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                        End If
                                        ' The cell's format member is set before its value is
                                        ' rewritten, so the rewritten text and the cell's display
                                        ' format agree.
                                        Dim formatMember As String = ManifestDataHolder.GetString2(58794)
                                        Dim formatArgs As Object() = New Object(ManifestKeyHolder.GetInt(33376) - 1) {}
                                        formatArgs(ManifestKeyHolder.GetInt(33380)) = ManifestDataHolder.GetString2(58269)
                                        LateComplexSetter.Invoke(fmtCell, Nothing, formatMember, formatArgs, Nothing, Nothing, ManifestKeyHolder.GetInt(33384) <> 0, ManifestKeyHolder.GetInt(33388) <> 0)
                                        Dim valueRow As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), CObj(rowIndex), Missing.Value)
                                        Dim valueRowMember As String = ManifestDataHolder.GetString2(49567)
                                        Dim valueRowArgs As Object() = New Object(ManifestKeyHolder.GetInt(33392) - 1) {}
                                        valueRowArgs(ManifestKeyHolder.GetInt(33396)) = colIndex
                                        args = valueRowArgs
                                        Dim valueCopyBack As Boolean() = New Boolean(ManifestKeyHolder.GetInt(33400) - 1) {}
                                        valueCopyBack(ManifestKeyHolder.GetInt(33404)) = ManifestKeyHolder.GetInt(33408) <> 0
                                        copyBack = valueCopyBack
                                        Dim valueCell As Object = MemberInvoker2.InvokeSheetMember(valueRow, Nothing, valueRowMember, valueRowArgs, Nothing, Nothing, valueCopyBack)
                                        If copyBack(ManifestKeyHolder.GetInt(33412)) Then
                                            colIndex = CInt(ValueTypeChanger.ChangeType(args(ManifestKeyHolder.GetInt(33416)), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                        End If
                                        Dim setMember As String = ManifestDataHolder.GetString2(33016)
                                        Dim setArgs As Object() = New Object(ManifestKeyHolder.GetInt(33420) - 1) {}
                                        Dim setTarget As Object() = setArgs
                                        Dim setIndex As Integer = ManifestKeyHolder.GetInt(33424)
                                        Dim sourceRow As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), CObj(rowIndex), Missing.Value)
                                        Dim sourceRowMember As String = ManifestDataHolder.GetString2(49567)
                                        Dim sourceRowArgs As Object() = New Object(ManifestKeyHolder.GetInt(33428) - 1) {}
                                        sourceRowArgs(ManifestKeyHolder.GetInt(33432)) = colIndex
                                        args = sourceRowArgs
                                        Dim sourceCopyBack As Boolean() = New Boolean(ManifestKeyHolder.GetInt(33436) - 1) {}
                                        sourceCopyBack(ManifestKeyHolder.GetInt(33440)) = ManifestKeyHolder.GetInt(33444) <> 0
                                        copyBack = sourceCopyBack
                                        Dim sourceCell As Object = MemberInvoker2.InvokeSheetMember(sourceRow, Nothing, sourceRowMember, sourceRowArgs, Nothing, Nothing, sourceCopyBack)
                                        If copyBack(ManifestKeyHolder.GetInt(33448)) Then
                                            colIndex = CInt(ValueTypeChanger.ChangeType(args(ManifestKeyHolder.GetInt(33452)), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                        End If
                                        ' The current cell value is read as text and parsed by
                                        ' ParseCellAmount. It is then formatted with the same
                                        ' format string set on the cell just above and written
                                        ' back through the value member.
                                        amount = ParseCellAmount(StringConverter.ToText(MemberInvoker2.InvokeSheetMember(sourceCell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(33456) - 1) {}, Nothing, Nothing, Nothing)))
                                        setTarget(setIndex) = NumberFormatter.Format(amount, ManifestDataHolder.GetString2(58269))
                                        LateComplexSetter.Invoke(valueCell, Nothing, setMember, setArgs, Nothing, Nothing, ManifestKeyHolder.GetInt(33460) <> 0, ManifestKeyHolder.GetInt(33464) <> 0)
                                    Else
                                        ' Same steps as the branch above, using the second format
                                        ' string.
                                        Dim fmtRow As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), CObj(rowIndex), Missing.Value)
                                        Dim fmtRowMember As String = ManifestDataHolder.GetString2(49567)
                                        Dim fmtRowArgs As Object() = New Object(ManifestKeyHolder.GetInt(33468) - 1) {}
                                        fmtRowArgs(ManifestKeyHolder.GetInt(33472)) = colIndex
                                        args = fmtRowArgs
                                        Dim fmtCopyBack As Boolean() = New Boolean(ManifestKeyHolder.GetInt(33476) - 1) {}
                                        fmtCopyBack(ManifestKeyHolder.GetInt(33480)) = ManifestKeyHolder.GetInt(33484) <> 0
                                        copyBack = fmtCopyBack
                                        Dim fmtCell As Object = MemberInvoker2.InvokeSheetMember(fmtRow, Nothing, fmtRowMember, fmtRowArgs, Nothing, Nothing, fmtCopyBack)
                                        If copyBack(ManifestKeyHolder.GetInt(33488)) Then
                                            colIndex = CInt(ValueTypeChanger.ChangeType(args(ManifestKeyHolder.GetInt(33492)), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                        End If
                                        Dim formatMember As String = ManifestDataHolder.GetString2(58794)
                                        Dim formatArgs As Object() = New Object(ManifestKeyHolder.GetInt(33496) - 1) {}
                                        formatArgs(ManifestKeyHolder.GetInt(33500)) = ManifestDataHolder.GetString2(58274)
                                        LateComplexSetter.Invoke(fmtCell, Nothing, formatMember, formatArgs, Nothing, Nothing, ManifestKeyHolder.GetInt(33504) <> 0, ManifestKeyHolder.GetInt(33508) <> 0)
                                        Dim valueRow As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), CObj(rowIndex), Missing.Value)
                                        Dim valueRowMember As String = ManifestDataHolder.GetString2(49567)
                                        Dim valueRowArgs As Object() = New Object(ManifestKeyHolder.GetInt(33512) - 1) {}
                                        valueRowArgs(ManifestKeyHolder.GetInt(33516)) = colIndex
                                        args = valueRowArgs
                                        Dim valueCopyBack As Boolean() = New Boolean(ManifestKeyHolder.GetInt(33520) - 1) {}
                                        valueCopyBack(ManifestKeyHolder.GetInt(33524)) = ManifestKeyHolder.GetInt(33528) <> 0
                                        copyBack = valueCopyBack
                                        Dim valueCell As Object = MemberInvoker2.InvokeSheetMember(valueRow, Nothing, valueRowMember, valueRowArgs, Nothing, Nothing, valueCopyBack)
                                        If copyBack(ManifestKeyHolder.GetInt(33532)) Then
                                            colIndex = CInt(ValueTypeChanger.ChangeType(args(ManifestKeyHolder.GetInt(33536)), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                        End If
                                        Dim setMember As String = ManifestDataHolder.GetString2(33016)
                                        Dim setArgs As Object() = New Object(ManifestKeyHolder.GetInt(33540) - 1) {}
                                        Dim setTarget As Object() = setArgs
                                        Dim setIndex As Integer = ManifestKeyHolder.GetInt(33544)
                                        Dim sourceRow As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), CObj(rowIndex), Missing.Value)
                                        Dim sourceRowMember As String = ManifestDataHolder.GetString2(49567)
                                        Dim sourceRowArgs As Object() = New Object(ManifestKeyHolder.GetInt(33548) - 1) {}
                                        sourceRowArgs(ManifestKeyHolder.GetInt(33552)) = colIndex
                                        args = sourceRowArgs
                                        Dim sourceCopyBack As Boolean() = New Boolean(ManifestKeyHolder.GetInt(33556) - 1) {}
                                        sourceCopyBack(ManifestKeyHolder.GetInt(33560)) = ManifestKeyHolder.GetInt(33564) <> 0
                                        copyBack = sourceCopyBack
                                        Dim sourceCell As Object = MemberInvoker2.InvokeSheetMember(sourceRow, Nothing, sourceRowMember, sourceRowArgs, Nothing, Nothing, sourceCopyBack)
                                        If copyBack(ManifestKeyHolder.GetInt(33568)) Then
                                            colIndex = CInt(ValueTypeChanger.ChangeType(args(ManifestKeyHolder.GetInt(33572)), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                        End If
                                        amount = ParseCellAmount(StringConverter.ToText(MemberInvoker2.InvokeSheetMember(sourceCell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(33576) - 1) {}, Nothing, Nothing, Nothing)))
                                        setTarget(setIndex) = NumberFormatter.Format(amount, ManifestDataHolder.GetString2(58274))
                                        LateComplexSetter.Invoke(valueCell, Nothing, setMember, setArgs, Nothing, Nothing, ManifestKeyHolder.GetInt(33580) <> 0, ManifestKeyHolder.GetInt(33584) <> 0)
                                    End If
                                Else
                                    ' Reached when the date-format setting does not match. It
                                    ' always uses the second format, whatever _pageIndex holds.
                                    Dim fmtRow As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), CObj(rowIndex), Missing.Value)
                                    Dim fmtRowMember As String = ManifestDataHolder.GetString2(49567)
                                    Dim fmtRowArgs As Object() = New Object(ManifestKeyHolder.GetInt(33588) - 1) {}
                                    fmtRowArgs(ManifestKeyHolder.GetInt(33592)) = colIndex
                                    args = fmtRowArgs
                                    Dim fmtCopyBack As Boolean() = New Boolean(ManifestKeyHolder.GetInt(33596) - 1) {}
                                    fmtCopyBack(ManifestKeyHolder.GetInt(33600)) = ManifestKeyHolder.GetInt(33604) <> 0
                                    copyBack = fmtCopyBack
                                    Dim fmtCell As Object = MemberInvoker2.InvokeSheetMember(fmtRow, Nothing, fmtRowMember, fmtRowArgs, Nothing, Nothing, fmtCopyBack)
                                    If copyBack(ManifestKeyHolder.GetInt(33608)) Then
                                        colIndex = CInt(ValueTypeChanger.ChangeType(args(ManifestKeyHolder.GetInt(33612)), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    End If
                                    Dim formatMember As String = ManifestDataHolder.GetString2(58794)
                                    Dim formatArgs As Object() = New Object(ManifestKeyHolder.GetInt(33616) - 1) {}
                                    formatArgs(ManifestKeyHolder.GetInt(33620)) = ManifestDataHolder.GetString2(58274)
                                    LateComplexSetter.Invoke(fmtCell, Nothing, formatMember, formatArgs, Nothing, Nothing, ManifestKeyHolder.GetInt(33624) <> 0, ManifestKeyHolder.GetInt(33628) <> 0)
                                    Dim valueRow As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), CObj(rowIndex), Missing.Value)
                                    Dim valueRowMember As String = ManifestDataHolder.GetString2(49567)
                                    Dim valueRowArgs As Object() = New Object(ManifestKeyHolder.GetInt(33632) - 1) {}
                                    valueRowArgs(ManifestKeyHolder.GetInt(33636)) = colIndex
                                    args = valueRowArgs
                                    Dim valueCopyBack As Boolean() = New Boolean(ManifestKeyHolder.GetInt(33640) - 1) {}
                                    valueCopyBack(ManifestKeyHolder.GetInt(33644)) = ManifestKeyHolder.GetInt(33648) <> 0
                                    copyBack = valueCopyBack
                                    Dim valueCell As Object = MemberInvoker2.InvokeSheetMember(valueRow, Nothing, valueRowMember, valueRowArgs, Nothing, Nothing, valueCopyBack)
                                    If copyBack(ManifestKeyHolder.GetInt(33652)) Then
                                        colIndex = CInt(ValueTypeChanger.ChangeType(args(ManifestKeyHolder.GetInt(33656)), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    End If
                                    Dim setMember As String = ManifestDataHolder.GetString2(33016)
                                    Dim setArgs As Object() = New Object(ManifestKeyHolder.GetInt(33660) - 1) {}
                                    Dim setTarget As Object() = setArgs
                                    Dim setIndex As Integer = ManifestKeyHolder.GetInt(33664)
                                    Dim sourceRow As Object = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), CObj(rowIndex), Missing.Value)
                                    Dim sourceRowMember As String = ManifestDataHolder.GetString2(49567)
                                    Dim sourceRowArgs As Object() = New Object(ManifestKeyHolder.GetInt(33668) - 1) {}
                                    sourceRowArgs(ManifestKeyHolder.GetInt(33672)) = colIndex
                                    args = sourceRowArgs
                                    Dim sourceCopyBack As Boolean() = New Boolean(ManifestKeyHolder.GetInt(33676) - 1) {}
                                    sourceCopyBack(ManifestKeyHolder.GetInt(33680)) = ManifestKeyHolder.GetInt(33684) <> 0
                                    copyBack = sourceCopyBack
                                    Dim sourceCell As Object = MemberInvoker2.InvokeSheetMember(sourceRow, Nothing, sourceRowMember, sourceRowArgs, Nothing, Nothing, sourceCopyBack)
                                    If copyBack(ManifestKeyHolder.GetInt(33688)) Then
                                        colIndex = CInt(ValueTypeChanger.ChangeType(args(ManifestKeyHolder.GetInt(33692)), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    End If
                                    amount = ParseCellAmount(StringConverter.ToText(MemberInvoker2.InvokeSheetMember(sourceCell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(33696) - 1) {}, Nothing, Nothing, Nothing)))
                                    setTarget(setIndex) = NumberFormatter.Format(amount, ManifestDataHolder.GetString2(58274))
                                    LateComplexSetter.Invoke(valueCell, Nothing, setMember, setArgs, Nothing, Nothing, ManifestKeyHolder.GetInt(33700) <> 0, ManifestKeyHolder.GetInt(33704) <> 0)
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only on one configured spreadsheet command. Every other command passes through without
    ''' changes.
    ''' </summary>
    Private Sub OnCommandExecute(sender As Object, e As AxOWC11.ISpreadsheetEventSink_CommandExecuteEvent) Handles ExcelObj.CommandExecute
        If ConditionalEqualityChecker.Matches(e.command, ManifestKeyHolder.GetInt(33724), ManifestKeyHolder.GetInt(33728) <> 0) Then
            ' With IncludeAdjustmentsCheck unchecked, one column is cleared row by row before the
            ' sheet pass.
            If Not CheckBoxStateReader.IsChecked(IncludeAdjustmentsCheck) Then
                For i As Integer = ManifestKeyHolder.GetInt(33732) To ManifestKeyHolder.GetInt(33744) Step ManifestKeyHolder.GetInt(33740)
                    ' The loop stops at the first row whose key-column cell is empty after
                    ' cleaning and normalising. Rows after that point keep their values even if
                    ' later key cells are filled.
                    If App.StringComparer.CompareString(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(i)), Missing.Value), Missing.Value)))), "", ManifestKeyHolder.GetInt(33736) <> 0) = 0 Then
                        Exit For
                    End If
                    ' Clears the cell in a configured column on the same row; the key-column cell
                    ' itself is not changed.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44554), IndexFormatter.ToText(i)), Missing.Value), Missing.Value, "")
                Next
            End If
            ' The clearing runs first so ProcessSheetRows sees the emptied cells, and FillFormulas
            ' runs only after the reformatting pass.
            ProcessSheetRows()
            FillFormulas(ManifestKeyHolder.GetInt(33748))
        End If
    End Sub

    Private Sub HandleFormLoad(sender As Object, e As EventArgs)
        ' Passes Nothing as the event argument, so anything HandleKeyDown reads from e is absent
        ' on this path.
        HandleKeyDown(sender, Nothing)
    End Sub

    ''' <summary>
    ''' After an edit, a value typed in a column band is replaced by its parsed number and the sheet
    ''' recalculated. An edit in one configured column on the configured row condition may be
    ''' blanked, depending on the report title and the row's key-column label. Any exception is
    ''' dropped and the edit stays as it was.
    ''' </summary>
    Private Sub HandleEndEdit(sender As Object, e As AxOWC11.ISpreadsheetEventSink_EndEditEvent) Handles ExcelObj.EndEdit
        Try
            ' The band is exclusive: the active column must be strictly between the two configured
            ' bounds.
            If RangeColumnInfoReader.Resolve(ActiveRangeGetter.GetActiveRange(ExcelObj)) > ManifestKeyHolder.GetInt(33752) And RangeColumnInfoReader.Resolve(ActiveRangeGetter.GetActiveRange(ExcelObj)) < ManifestKeyHolder.GetInt(33756) Then
                Dim amount As Double
                ' Both _pageIndex branches run the same parse and replace steps.
                If _pageIndex = ManifestKeyHolder.GetInt(33760) Or _pageIndex = ManifestKeyHolder.GetInt(33764) Then
                    Dim finalValue As OWC11.ByRef = e.finalValue
                    ' The edited value is read as text and parsed by ParseCellAmount. It is then
                    ' boxed as a Double and written back into the event's final value, so the cell
                    ' stores a number rather than the typed text.
                    amount = ParseCellAmount(StringConverter.ToText(EditValueCopier.GetValue(e.finalValue)))
                    ByRefSetter.SetValue(finalValue, DoubleBoxer.Box(amount))
                Else
                    Dim finalValue As OWC11.ByRef = e.finalValue
                    amount = ParseCellAmount(StringConverter.ToText(EditValueCopier.GetValue(e.finalValue)))
                    ByRefSetter.SetValue(finalValue, DoubleBoxer.Box(amount))
                End If
                ' Recalculation happens after the final value is replaced, so dependent formulas
                ' use the parsed number.
                SpreadsheetRefresher.Calculate(ExcelObj)
                ResetGrid(ManifestKeyHolder.GetInt(33768))
            End If
            ' The row test is turned into 1 or 0 and compared with a configured value. That
            ' configured value decides whether the condition needs the configured row or any other
            ' row.
            If RangeColumnInfoReader.Resolve(ActiveRangeGetter.GetActiveRange(ExcelObj)) = ManifestKeyHolder.GetInt(33772) And If(RangeRowInfoReader.Read(ActiveRangeGetter.GetActiveRange(ExcelObj)) = ManifestKeyHolder.GetInt(33776), 1, 0) = ManifestKeyHolder.GetInt(33780) Then
                Dim activeRange As OWC11.Range = ActiveRangeGetter.GetActiveRange(ExcelObj)
                Dim C As Integer
                Dim rowAbsolute As Object = Missing.Value
                Dim columnAbsolute As Object = Missing.Value
                Dim referenceStyle As Integer = ManifestKeyHolder.GetInt(33784)
                Dim external As Object = Missing.Value
                Dim relativeTo As Object = Missing.Value
                ' Reads the active cell's address in a configured reference style. The absolute,
                ' external and relative arguments are all left missing.
                Dim CellAddress As String = RangeAddressReader.GetAddress(activeRange, rowAbsolute, columnAbsolute, CType(referenceStyle, OWC11.XlReferenceStyle), external, relativeTo)
                Dim currentRange As OWC11.Range = ActiveRangeGetter.GetActiveRange(ExcelObj)
                relativeTo = Missing.Value
                external = Missing.Value
                Dim currentStyle As Integer = ManifestKeyHolder.GetInt(33788)
                columnAbsolute = Missing.Value
                rowAbsolute = Missing.Value
                ' Reads the address again in a second configured style and drops a configured
                ' number of leading characters. Because every optional argument is missing, their
                ' order in this call makes no difference.
                Dim CollAddress As String = StringSlicer.Substring(RangeAddressReader.GetAddress(currentRange, relativeTo, external, CType(currentStyle, OWC11.XlReferenceStyle), columnAbsolute, rowAbsolute), ManifestKeyHolder.GetInt(33792))
                ' C is the integer found after a configured character in the sliced address, plus
                ' a configured offset. It is the row used to look up the key-column label below.
                C = CodeConverter.ToInteger(StringSlicer.Substring(CollAddress, CharIndexFinder.IndexOf(CollAddress, ManifestDataHolder.GetString2(58819)) + ManifestKeyHolder.GetInt(33796)))
                ' The blanking rule applies only when the normalised _reportTitle equals a
                ' configured title.
                If App.StringComparer.CompareString(TextNormalizer.Normalize(_reportTitle), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(42126)), ManifestKeyHolder.GetInt(33800) <> 0) = 0 Then
                    ' The key-column cell on row C is compared with two configured labels. The
                    ' edit is cleared unless at least one comparison gives its configured result.
                    If Not (App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexBoxer.Box(C)), Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(44563)), ManifestKeyHolder.GetInt(33804) <> 0) = ManifestKeyHolder.GetInt(33808) Or App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexBoxer.Box(C)), Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(44668)), ManifestKeyHolder.GetInt(33812) <> 0) = ManifestKeyHolder.GetInt(33816)) Then
                        ' Replaces the final value with an empty string, so the edit leaves the
                        ' cell empty.
                        ByRefSetter.SetValue(e.finalValue, "")
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnIdleTick(sender As Object, e As EventArgs)

    End Sub

    Private Sub OnKeyDown(sender As Object, e As AxOWC11.ISpreadsheetEventSink_KeyDownEvent) Handles ExcelObj.KeyDown
        ' One configured key in one configured column skips the handler entirely. Every other key
        ' press goes through the checks below.
        If Not (RangeColumnInfoReader.Resolve(ActiveRangeGetter.GetActiveRange(ExcelObj)) = ManifestKeyHolder.GetInt(33820) And e.keyCode = ManifestKeyHolder.GetInt(33824)) Then
            Try
                ' Any key press while the active column equals a configured column writes a
                ' configured sheet-flag value.
                If RangeColumnInfoReader.Resolve(ActiveRangeGetter.GetActiveRange(ExcelObj)) = ManifestKeyHolder.GetInt(33872) Then
                    SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(33876) <> 0)
                End If
                ' A second configured key and column pair writes another configured flag value.
                ' When both conditions match on the same press, this later write is the one left
                ' in place.
                If e.keyCode = ManifestKeyHolder.GetInt(33880) And RangeColumnInfoReader.Resolve(ActiveRangeGetter.GetActiveRange(ExcelObj)) = ManifestKeyHolder.GetInt(33884) Then
                    SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(33888) <> 0)
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
End Class
