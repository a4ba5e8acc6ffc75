' Event handlers for a form hosting an OWC11 spreadsheet control (ExcelObj), plus button and combo
' handlers. Selection and key events read the active cell's address and value. They place Label2
' and the TT_Sheet tooltip at the cursor, and switch a sheet flag through SheetProtectionToggler
' depending on where the active cell lies relative to the bounds held in _endColumnText,
' StartColumn, EndColumn and _codeText. Button handlers fill cmb_memb, write default values into
' cells, open other forms or show pending issues. The combo handlers clear SavedValues and call
' PopulateSheet, but only once _hasSavedState is true. Closing the form resets the sheet flag and
' then releases ExcelObj.
Imports System.Reflection

Partial Public Class Frm_spreadbalancesheet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every selection change in ExcelObj. Label2 is reset first (colour, empty text,
    ''' visibility, repaint), so text from the previous selection is gone before the new cell is
    ''' examined. The outer Try catches and drops any exception, so a failure here never reaches the
    ''' control's event.
    ''' </summary>
    Private Sub RefreshSheetStatus(ByVal sender As Object, ByVal e As EventArgs) Handles ExcelObj.SelectionChange
        Try
            AppHelpers.BackColorSetter.SetBackColor(Label2, AppHelpers.ColorFactory.FromRgb(AppHelpers.EnumLookup.GetInt(319748), AppHelpers.EnumLookup.GetInt(319752), AppHelpers.EnumLookup.GetInt(319756)))
            AppHelpers.LabelTextSetter.SetText(Label2, "")
            AppHelpers.VisibilitySetter.SetVisible(Label2, CBool(AppHelpers.EnumLookup.GetInt(319760)))
            AppHelpers.ControlRepaintHelper.Run(Label2)
            Dim address As String
            Dim tipPosition As Point
            Dim tipText As String
            Dim parts() As String
            Dim mousePoint As Point
            ' VB's And binds tighter than Or, so this tests (A And B) Or (C And D). Each
            ' comparison is first folded to 1 or 0 and then matched against a looked-up integer.
            ' The first pair checks the active row against _endColumnText and the column against
            ' StartColumn minus a constant; the second pair uses EndColumn and _codeText. And/Or
            ' do not short-circuit, so all four comparisons run and each one reads the active
            ' range again.
            If If(AppHelpers.RangeRowInfoReader.Read(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) > AppHelpers.TextNumberParser.Lookup(_endColumnText), 1, 0) = AppHelpers.EnumLookup.GetInt(319764) And
               If(AppHelpers.RangeColumnInfoReader.Resolve(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) > AppHelpers.NumberConverter.Format(StartColumn) - AppHelpers.EnumLookup.GetConstant(319768), 1, 0) = AppHelpers.EnumLookup.GetInt(319776) Or
               If(AppHelpers.RangeRowInfoReader.Read(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) > AppHelpers.TextNumberParser.Lookup(EndColumn), 1, 0) = AppHelpers.EnumLookup.GetInt(319780) And
               If(AppHelpers.RangeColumnInfoReader.Resolve(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) > AppHelpers.TextNumberParser.Lookup(_codeText), 1, 0) = AppHelpers.EnumLookup.GetInt(319784) Then
                Try
                    ' The active cell's value is turned into a string through KeyConverter.ToKey
                    ' before splitting. A failure here or below is caught by the inner Try, so the
                    ' tooltip part after End If still runs.
                    Dim cellText As String = AppHelpers.KeyConverter.ToKey(AppHelpers.RangeValueReader.GetValue(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))
                    ' In VB, Dim a(n - 1) declares n elements, so the array length equals the
                    ' looked-up count. Only one slot is filled on the next line, at the looked-up
                    ' index.
                    Dim separators(AppHelpers.EnumLookup.GetInt(319788) - 1) As Char
                    separators(AppHelpers.EnumLookup.GetInt(319792)) = ChrW(AppHelpers.EnumLookup.GetInt(319796))
                    ' parts holds the pieces of the cell text between separator characters; a cell
                    ' with no separator gives a one-element array.
                    parts = AppHelpers.StringSplitter2.Split(cellText, separators)
                    ' Each part is normalised and appended to Label2's current text with a joining
                    ' string, so the label accumulates all parts in order.
                    For index As Integer = AppHelpers.EnumLookup.GetInt(319804) To parts.Length - AppHelpers.EnumLookup.GetInt(319800) Step AppHelpers.EnumLookup.GetInt(319816)
                        AppHelpers.LabelTextSetter.SetText(Label2, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.LabelTextReader.GetText(Label2), AppHelpers.ManifestDataHolder.GetString2(4552), AppHelpers.TextConverter.Normalize(parts(index))))
                        ' Adds an extra string after selected parts, namely those whose index plus
                        ' the offset is a multiple of the divisor. If the offset were 1 and the
                        ' divisor 3, it would follow indices 2, 5 and 8, grouping the text in runs
                        ' of three.
                        If (index + AppHelpers.EnumLookup.GetInt(319808)) Mod AppHelpers.EnumLookup.GetInt(319812) = 0 Then
                            AppHelpers.LabelTextSetter.SetText(Label2, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.LabelTextReader.GetText(Label2), AppHelpers.ManifestDataHolder.GetString2(58765)))
                        End If
                    Next
                    ' The label is shown and refreshed only after all of its text is built, so it
                    ' appears once, complete.
                    AppHelpers.VisibilitySetter.SetVisible(Label2, CBool(AppHelpers.EnumLookup.GetInt(319820)))
                    AppHelpers.ControlRefresher2.Refresh(Label2)
                    Dim target As System.Windows.Forms.Label = Label2
                    ' The cursor position is read twice: X comes from the first read and Y from
                    ' the second. The label's top-left corner is placed at that point.
                    mousePoint = AppHelpers.PointFactory.GetCursorPosition()
                    Dim xPos As Integer = AppHelpers.XCoordinateReader.GetX(mousePoint)
                    mousePoint = AppHelpers.PointFactory.GetCursorPosition()
                    AppHelpers.LocationSetter.SetLocation(target, New Point(xPos, AppHelpers.YCoordinateReader.GetY(mousePoint)))
                Catch ex As Exception
                End Try
            End If
            ' The reference style for the address comes from a lookup and is cast to
            ' OWC11.XlReferenceStyle; the four Missing.Value objects fill GetAddress's optional
            ' COM parameters.
            Dim activeRange As OWC11.Range = AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)
            Dim optional1 As Object = AppHelpers.ValueUnwrapper.GetObject(Missing.Value)
            Dim optional2 As Object = AppHelpers.ValueUnwrapper.GetObject(Missing.Value)
            Dim styleValue As Integer = AppHelpers.EnumLookup.GetInt(319824)
            Dim optional3 As Object = AppHelpers.ValueUnwrapper.GetObject(Missing.Value)
            Dim optional4 As Object = AppHelpers.ValueUnwrapper.GetObject(Missing.Value)
            ' The address text is cut twice: first from a fixed start offset, then from a second
            ' offset up to the first occurrence of the marker string. The result serves as the
            ' base of the reference used on the tooltip line.
            address = AppHelpers.StringSlicer.Substring(AppHelpers.RangeAddressReader.GetAddress(activeRange, optional1, optional2, CType(styleValue, OWC11.XlReferenceStyle), optional3, optional4), AppHelpers.EnumLookup.GetInt(319828))
            address = AppHelpers.SubstringExtractor.Apply(address, AppHelpers.EnumLookup.GetInt(319832), AppHelpers.IndexFinder.IndexOf(address, AppHelpers.ManifestDataHolder.GetString2(58819)))
            mousePoint = AppHelpers.PointFactory.GetCursorPosition()
            Dim tipX As Integer = AppHelpers.XCoordinateReader.GetX(mousePoint)
            mousePoint = AppHelpers.PointFactory.GetCursorPosition()
            tipPosition = New Point(tipX, AppHelpers.YCoordinateReader.GetY(mousePoint))
            ' BuildSelectionResult decides whether a tooltip appears at all; an empty result
            ' leaves TT_Sheet untouched for this selection.
            tipText = BuildSelectionResult()
            If AppHelpers.StringComparer.CompareString(tipText, "", CBool(AppHelpers.EnumLookup.GetInt(319836))) <> 0 Then
                AppHelpers.ToolTipBalloonToggler.SetValue(TT_Sheet, CBool(AppHelpers.EnumLookup.GetInt(319840)))
                AppHelpers.ToolTipActiveSetter.SetFlag(TT_Sheet, CBool(AppHelpers.EnumLookup.GetInt(319844)))
                AppHelpers.ToolTipIconSetter.SetIcon(TT_Sheet, CType(AppHelpers.EnumLookup.GetInt(319848), ToolTipIcon))
                ' The tooltip text is the value of the cell whose reference is the trimmed address
                ' joined with a fixed suffix. This is a different cell from the active one and is
                ' read from the worksheet.
                AppHelpers.ToolTipTextSetter.SetText(TT_Sheet, AppHelpers.StringConverter.ToText(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(address, AppHelpers.ManifestDataHolder.GetString2(128674)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value))))
                ' tipText is bound to the tooltip together with ExcelObj, and the tooltip is then
                ' shown with empty caption text at the cursor point captured above.
                AppHelpers.ToolTipSheetBinder.Bind(TT_Sheet, ExcelObj, tipText)
                AppHelpers.ToolTipShower.Show(TT_Sheet, "", Nothing, tipPosition)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnSheetEndEdit(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_EndEditEvent) Handles ExcelObj.EndEdit
    End Sub

    ''' <summary>
    ''' Derives a value for the current row and writes it into a fixed column, but only when the
    ''' active address lacks the column text and the row is at or past a threshold. Within this file
    ''' it is called only from OnSheetKeyDown, when BuildSelectionResult returns empty. Any
    ''' exception is dropped.
    ''' </summary>
    Private Sub ValidateEntryRange()
        Try
            Dim activeRange As OWC11.Range = AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)
            Dim address As String
            Dim rowNumber As Integer
            Dim optional1 As Object = AppHelpers.ValueUnwrapper.GetObject(Missing.Value)
            Dim optional2 As Object = AppHelpers.ValueUnwrapper.GetObject(Missing.Value)
            Dim styleValue As Integer = AppHelpers.EnumLookup.GetInt(319852)
            Dim optional3 As Object = AppHelpers.ValueUnwrapper.GetObject(Missing.Value)
            Dim optional4 As Object = AppHelpers.ValueUnwrapper.GetObject(Missing.Value)
            address = AppHelpers.RangeAddressReader.GetAddress(activeRange, optional1, optional2, CType(styleValue, OWC11.XlReferenceStyle), optional3, optional4)
            ' The same string serves both as the test here and as the column prefix of the cells
            ' read and written below. An active address that already contains it skips all the
            ' work.
            If Not AppHelpers.StringMatcher.Contains(address, AppHelpers.ManifestDataHolder.GetString2(43469)) Then
                ' The row number is the address text after the marker string, starting from a
                ' looked-up offset past the marker's position. That text goes through
                ' NumberConverter.Format and IntegerConverter.ToWholeNumber, and Fix truncates
                ' toward zero before CInt.
                rowNumber = CInt(Fix(AppHelpers.IntegerConverter.ToWholeNumber(AppHelpers.NumberConverter.Format(AppHelpers.StringSlicer.Substring(AppHelpers.StringConverter2.AsString(address), AppHelpers.CharIndexFinder.Find(address, AppHelpers.ManifestDataHolder.GetString2(58819)) + AppHelpers.EnumLookup.GetInt(319856))))))
                ' Rows below the looked-up threshold are never written.
                If rowNumber >= AppHelpers.EnumLookup.GetInt(319860) Then
                    ' Two cells are tested: the target column on the previous row (rowNumber minus
                    ' a constant) and a second column on the same row. Each value is converted to
                    ' a string and compared with empty, and the comparison result is checked
                    ' against looked-up values. Both tests must pass, since And evaluates both
                    ' sides.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(rowNumber - AppHelpers.EnumLookup.GetInt(319864))), AppHelpers.ValueUnwrapper.GetObject(Missing.Value))))), "", CBool(AppHelpers.EnumLookup.GetInt(319868))) <> AppHelpers.EnumLookup.GetInt(319872) And
                       AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexFormatter.ToText(rowNumber)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value))))), "", CBool(AppHelpers.EnumLookup.GetInt(319876))) <> AppHelpers.EnumLookup.GetInt(319880) Then
                        ' Writes rowNumber minus a constant into the target column on the current
                        ' row, so the stored number follows the row index. If the offset were 4,
                        ' row 12 would receive 8.
                        AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(rowNumber)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value), rowNumber - AppHelpers.EnumLookup.GetInt(319884))
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Key handler for ExcelObj. Six looked-up key codes take the tooltip-and-validate path. Every
    ''' other key only sets the sheet flag, based on whether the active row equals a looked-up row.
    ''' </summary>
    Private Sub OnSheetKeyDown(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_KeyDownEvent) Handles ExcelObj.KeyDown
        Try
            If e.keyCode = AppHelpers.EnumLookup.GetInt(319888) Or e.keyCode = AppHelpers.EnumLookup.GetInt(319892) Or e.keyCode = AppHelpers.EnumLookup.GetInt(319896) Or
               e.keyCode = AppHelpers.EnumLookup.GetInt(319900) Or e.keyCode = AppHelpers.EnumLookup.GetInt(319904) Or e.keyCode = AppHelpers.EnumLookup.GetInt(319908) Then
                ' _isReadOnly is set before the address work, so its value is already updated even
                ' if a later step throws and the inner Catch swallows the exception.
                _isReadOnly = CBool(AppHelpers.EnumLookup.GetInt(319912))
                Try
                    Dim activeRange As OWC11.Range = AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)
                    Dim address As String
                    Dim tipPosition As Point
                    Dim tipText As String
                    Dim optional1 As Object = AppHelpers.ValueUnwrapper.GetObject(Missing.Value)
                    Dim optional2 As Object = AppHelpers.ValueUnwrapper.GetObject(Missing.Value)
                    Dim styleValue As Integer = AppHelpers.EnumLookup.GetInt(319916)
                    Dim optional3 As Object = AppHelpers.ValueUnwrapper.GetObject(Missing.Value)
                    Dim optional4 As Object = AppHelpers.ValueUnwrapper.GetObject(Missing.Value)
                    ' Same trimming as in RefreshSheetStatus: a fixed start offset, then
                    ' everything up to the marker string, giving the base of the tooltip's source
                    ' reference.
                    address = AppHelpers.StringSlicer.Substring(AppHelpers.RangeAddressReader.GetAddress(activeRange, optional1, optional2, CType(styleValue, OWC11.XlReferenceStyle), optional3, optional4), AppHelpers.EnumLookup.GetInt(319920))
                    address = AppHelpers.SubstringExtractor.Apply(address, AppHelpers.EnumLookup.GetInt(319924), AppHelpers.IndexFinder.IndexOf(address, AppHelpers.ManifestDataHolder.GetString2(58819)))
                    Dim mousePoint As Point = AppHelpers.PointFactory.GetCursorPosition()
                    Dim tipX As Integer = AppHelpers.XCoordinateReader.GetX(mousePoint)
                    mousePoint = AppHelpers.PointFactory.GetCursorPosition()
                    tipPosition = New Point(tipX, AppHelpers.YCoordinateReader.GetY(mousePoint))
                    tipText = BuildSelectionResult()
                    ' An empty BuildSelectionResult sends control to ValidateEntryRange instead of
                    ' the tooltip. For these keys the two outcomes are exclusive.
                    If AppHelpers.StringComparer.CompareString(tipText, "", CBool(AppHelpers.EnumLookup.GetInt(319928))) = 0 Then
                        ValidateEntryRange()
                    Else
                        ' The tooltip is set up the same way as in RefreshSheetStatus: balloon
                        ' style, active flag, icon, text from the suffixed cell, bound tipText,
                        ' shown at the cursor.
                        AppHelpers.ToolTipBalloonToggler.SetValue(TT_Sheet, CBool(AppHelpers.EnumLookup.GetInt(319932)))
                        AppHelpers.ToolTipActiveSetter.SetFlag(TT_Sheet, CBool(AppHelpers.EnumLookup.GetInt(319936)))
                        AppHelpers.ToolTipIconSetter.SetIcon(TT_Sheet, CType(AppHelpers.EnumLookup.GetInt(319940), ToolTipIcon))
                        AppHelpers.ToolTipTextSetter.SetText(TT_Sheet, AppHelpers.StringConverter.ToText(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(address, AppHelpers.ManifestDataHolder.GetString2(128674)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value))))
                        AppHelpers.ToolTipSheetBinder.Bind(TT_Sheet, ExcelObj, tipText)
                        AppHelpers.ToolTipShower.Show(TT_Sheet, "", Nothing, tipPosition)
                    End If
                Catch ex As Exception
                End Try
            Else
                ' For other keys on the looked-up row, the flag is set only when EnabledFlagReader
                ' reports it clear, followed by a pause and a log entry. On any other row the flag
                ' is set to a second looked-up value each time.
                If AppHelpers.RangeRowInfoReader.Read(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) = AppHelpers.EnumLookup.GetInt(319944) Then
                    If Not AppHelpers.EnabledFlagReader.IsSet(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj))) Then
                        AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), CBool(AppHelpers.EnumLookup.GetInt(319948)))
                        AppHelpers.ThreadSleepHelper.Sleep(AppHelpers.EnumLookup.GetInt(319952))
                        AppHelpers.EventLog.Write(AppHelpers.ManifestDataHolder.GetString2(58770))
                    End If
                Else
                    AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), CBool(AppHelpers.EnumLookup.GetInt(319956)))
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Decides, per key press, which value the sheet flag gets through SheetProtectionToggler. The
    ''' checks run in order and each early exit sets the flag, pauses and logs. This handler has no
    ''' Try, so an exception from any helper propagates out of the event.
    ''' </summary>
    Private Sub OnSheetKeyPress(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_KeyPressEvent) Handles ExcelObj.KeyPress
        Dim activeRange As OWC11.Range = AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)
        Dim address As String
        Dim optional1 As Object = AppHelpers.ValueUnwrapper.GetObject(Missing.Value)
        Dim optional2 As Object = AppHelpers.ValueUnwrapper.GetObject(Missing.Value)
        Dim styleValue As Integer = AppHelpers.EnumLookup.GetInt(319960)
        Dim optional3 As Object = AppHelpers.ValueUnwrapper.GetObject(Missing.Value)
        Dim optional4 As Object = AppHelpers.ValueUnwrapper.GetObject(Missing.Value)
        ' The address is trimmed only by the start offset, without the marker cut used elsewhere,
        ' so the whole reference after that offset selects the cell whose interior colour is read.
        address = AppHelpers.StringSlicer.Substring(AppHelpers.RangeAddressReader.GetAddress(activeRange, optional1, optional2, CType(styleValue, OWC11.XlReferenceStyle), optional3, optional4), AppHelpers.EnumLookup.GetInt(319964))
        ' A cell whose interior colour equals the looked-up value ends the handler straight after
        ' the flag is set, so the bounds tests below are never reached for it.
        If AppHelpers.ConditionalEqualityChecker.Check(AppHelpers.InteriorColorReader.GetValue(AppHelpers.InteriorGetter.GetInterior(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), address, AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))), AppHelpers.EnumLookup.GetInt(319968), CBool(AppHelpers.EnumLookup.GetInt(319972))) Then
            AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), CBool(AppHelpers.EnumLookup.GetInt(319976)))
            AppHelpers.ThreadSleepHelper.Sleep(AppHelpers.EnumLookup.GetInt(319980))
            AppHelpers.EventLog.Write(AppHelpers.ManifestDataHolder.GetString2(58770))
            Exit Sub
        End If
        ' Second early exit: the active row past _endColumnText or the column past _codeText minus
        ' a constant. Or evaluates both sides, so both reads of the active range always happen.
        If AppHelpers.RangeRowInfoReader.Read(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) > AppHelpers.TextNumberParser.Lookup(_endColumnText) Or
           AppHelpers.RangeColumnInfoReader.Resolve(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) > AppHelpers.DoubleConverter.ToDouble(AppHelpers.NumberConverter.Format(_codeText) - AppHelpers.EnumLookup.GetConstant(319984)) Then
            AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), CBool(AppHelpers.EnumLookup.GetInt(319992)))
            AppHelpers.ThreadSleepHelper.Sleep(AppHelpers.EnumLookup.GetInt(319996))
            AppHelpers.EventLog.Write(AppHelpers.ManifestDataHolder.GetString2(58770))
            Exit Sub
        End If
        ' The flag is set to one value before the combined bounds test. When the test fails, the
        ' flag ends with the value set on the last line instead.
        AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), CBool(AppHelpers.EnumLookup.GetInt(320000)))
        ' Same (A And B) Or (C And D) shape as in RefreshSheetStatus, with the last column bound
        ' taken from _codeText through NumberConverter.Format minus a constant.
        If If(AppHelpers.RangeRowInfoReader.Read(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) > AppHelpers.TextNumberParser.Lookup(_endColumnText), 1, 0) = AppHelpers.EnumLookup.GetInt(320004) And
           If(AppHelpers.RangeColumnInfoReader.Resolve(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) > AppHelpers.NumberConverter.Format(StartColumn) - AppHelpers.EnumLookup.GetConstant(320008), 1, 0) = AppHelpers.EnumLookup.GetInt(320016) Or
           If(AppHelpers.RangeRowInfoReader.Read(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) > AppHelpers.TextNumberParser.Lookup(EndColumn), 1, 0) = AppHelpers.EnumLookup.GetInt(320020) And
           If(AppHelpers.RangeColumnInfoReader.Resolve(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) > AppHelpers.NumberConverter.Format(_codeText) - AppHelpers.EnumLookup.GetConstant(320024), 1, 0) = AppHelpers.EnumLookup.GetInt(320032) Then
            AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), CBool(AppHelpers.EnumLookup.GetInt(320036)))
            AppHelpers.ThreadSleepHelper.Sleep(AppHelpers.EnumLookup.GetInt(320040))
            AppHelpers.EventLog.Write(AppHelpers.ManifestDataHolder.GetString2(58770))
            Exit Sub
        End If
        AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), CBool(AppHelpers.EnumLookup.GetInt(320044)))
    End Sub

    ''' <summary>
    ''' On btn_Load click, RemoveUnderline runs on a fixed range of the active sheet, and cmb_memb's
    ''' items and its three parallel ItemData lists are cleared. A selection loop then runs over
    ''' cmb_memb, and default values are written into empty cells. Any exception is dropped.
    ''' </summary>
    Private Sub PopulateComboBoxes(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Load.Click
        Try
            RemoveUnderline(AppHelpers.SheetRangeGetter.GetRange(AppHelpers.ActiveSheetReader.GetSheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(444966), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))
            AppHelpers.ComboItemsClearer.ClearItems(AppHelpers.ComboItemsProvider.GetItems(cmb_memb))
            AppHelpers.ListClearer.Clear(cmb_memb.ItemData)
            AppHelpers.ListClearer.Clear(cmb_memb.ItemData1)
            AppHelpers.ListClearer.Clear(cmb_memb.ItemData2)
            ' cmb_EqPref index 0 picks one item-name prefix; any other index picks another. Both
            ' loops are Do…Loop While, so the body runs at least once even if the start already
            ' exceeds the end.
            If AppHelpers.ComboSelectedIndexReader.GetIndex(cmb_EqPref) = 0 Then
                Dim index As Integer = AppHelpers.EnumLookup.GetInt(320048)
                Do
                    ' Each pass builds an item name as prefix, boxed index and suffix, and looks
                    ' it up in cmb_memb's items. The selected index set next is a looked-up
                    ' constant, independent of this lookup. Setting SelectedIndex raises
                    ' SelectedIndexChanged, which reaches SaveBalanceRow.
                    Dim itemIndex As Integer = AppHelpers.CodeIndexer.IndexOf(AppHelpers.ComboItemsProvider.GetItems(cmb_memb), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(444979), AppHelpers.IndexBoxer.Box(index), AppHelpers.ManifestDataHolder.GetString2(28034)))
                    AppHelpers.ComboIndexSelector.SetSelectedIndex(cmb_memb, AppHelpers.EnumLookup.GetInt(320052))
                    index = index + AppHelpers.EnumLookup.GetInt(320056)
                Loop While index <= AppHelpers.EnumLookup.GetInt(320060)
            Else
                Dim index As Integer = AppHelpers.EnumLookup.GetInt(320064)
                Do
                    Dim itemIndex As Integer = AppHelpers.CodeIndexer.IndexOf(AppHelpers.ComboItemsProvider.GetItems(cmb_memb), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(445008), AppHelpers.IndexBoxer.Box(index), AppHelpers.ManifestDataHolder.GetString2(28034)))
                    AppHelpers.ComboIndexSelector.SetSelectedIndex(cmb_memb, AppHelpers.EnumLookup.GetInt(320068))
                    index = index + AppHelpers.EnumLookup.GetInt(320072)
                Loop While index <= AppHelpers.EnumLookup.GetInt(320076)
            End If
            ' The cell defaults below are written only while cmb_TypMembers is visible.
            If AppHelpers.ControlStateChecker.IsVisible(cmb_TypMembers) Then
                ' A cell is filled only when its cleaned value is an empty string, so values
                ' already on the sheet are kept. The same test guards each write below.
                If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(445045), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value))))), "", CBool(AppHelpers.EnumLookup.GetInt(320080))) = 0 Then
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(445045), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value), AppHelpers.KeyConverter.ToKey(AppHelpers.ComboSelectedValueReader.GetValue(cmb_TypMembers)))
                End If
                If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(445050), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value))))), "", CBool(AppHelpers.EnumLookup.GetInt(320084))) = 0 Then
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(445050), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value), AppHelpers.KeyConverter.ToKey(AppHelpers.ComboSelectedValueReader.GetValue(cmb_TypMembers)))
                End If
                Dim interior As OWC11.Interior = AppHelpers.InteriorGetter.GetInterior(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(445055), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))
                Dim colorValue As Object
                ' ColorCodeProvider returns an OLE colour value; ColorTranslator.FromOle turns it
                ' into a Color, which is boxed and set as the fill of a fixed cell.
                Dim fillColor As Color = ColorTranslator.FromOle(AppHelpers.ColorCodeProvider.GetColor())
                colorValue = AppHelpers.ColorBoxer.Box(fillColor)
                AppHelpers.InteriorStyleSetter.SetColor(interior, colorValue)
                ' When SessionKey contains this string, four more cells get defaults from the
                ' parallel ItemData2 and ItemData1 lists, read at cmb_TypMembers' selected index.
                ' Those lists must stay aligned with the combo's items, or the wrong entry is
                ' written.
                If AppHelpers.StringMatcher.Contains(SessionKey, AppHelpers.ManifestDataHolder.GetString2(307034)) Then
                    If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(445074), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value))))), "", CBool(AppHelpers.EnumLookup.GetInt(320088))) = 0 Then
                        AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(445074), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(cmb_TypMembers.ItemData2, AppHelpers.ComboSelectedIndexReader.GetIndex(cmb_TypMembers))))
                    End If
                    If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(265900), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value))))), "", CBool(AppHelpers.EnumLookup.GetInt(320092))) = 0 Then
                        AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(265900), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(cmb_TypMembers.ItemData2, AppHelpers.ComboSelectedIndexReader.GetIndex(cmb_TypMembers))))
                    End If
                    If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(130705), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value))))), "", CBool(AppHelpers.EnumLookup.GetInt(320096))) = 0 Then
                        AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(130705), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(cmb_TypMembers.ItemData1, AppHelpers.ComboSelectedIndexReader.GetIndex(cmb_TypMembers))))
                    End If
                    If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(445079), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value))))), "", CBool(AppHelpers.EnumLookup.GetInt(320100))) = 0 Then
                        AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(445079), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(cmb_TypMembers.ItemData1, AppHelpers.ComboSelectedIndexReader.GetIndex(cmb_TypMembers))))
                    End If
                ElseIf AppHelpers.StringMatcher.Contains(SessionKey, AppHelpers.ManifestDataHolder.GetString2(306870)) Then
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the sheet when cmb_memb's selection changes, but only while _hasSavedState is true.
    ''' Selection changes made while it is false, including those from code, do nothing here.
    ''' </summary>
    Private Sub SaveBalanceRow(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_memb.SelectedIndexChanged
        If _hasSavedState Then
            ' The underline is removed and SavedValues cleared before PopulateSheet runs, so the
            ' rebuild starts without the previous selection's marks or values.
            RemoveUnderline(AppHelpers.SheetRangeGetter.GetRange(AppHelpers.ActiveSheetReader.GetSheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(444966), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))
            AppHelpers.ValuesClearer.Apply(SavedValues)
            ' Activates a two-cell range. The first corner is the column letter for StartColumn +
            ' EndColumn (truncated by Fix) on row EndColumn plus a constant; the second corner is
            ' _currentKey2 joined with _endColumnText.
            AppHelpers.RangeActivator.Apply(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(CInt(Fix(AppHelpers.IntegerConverter.ToWholeNumber(AppHelpers.NumberConverter.Format(StartColumn) + AppHelpers.NumberConverter.Format(EndColumn))))), AppHelpers.DoubleFormatter.Format(AppHelpers.DoubleConverter.ToDouble(AppHelpers.TextNumberParser.Lookup(EndColumn) + AppHelpers.EnumLookup.GetConstant(320104)))), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.TextConverter.Normalize(_currentKey2), AppHelpers.TextConverter.Normalize(_endColumnText))))
            PopulateSheet()
        End If
    End Sub

    ''' <summary>
    ''' Same steps as SaveBalanceRow, raised by cmb_TypMembers, so a change in either combo clears
    ''' SavedValues and rebuilds the sheet through PopulateSheet when _hasSavedState is true.
    ''' </summary>
    Private Sub SaveBalanceTotal(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_TypMembers.SelectedIndexChanged
        If _hasSavedState Then
            RemoveUnderline(AppHelpers.SheetRangeGetter.GetRange(AppHelpers.ActiveSheetReader.GetSheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(444966), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))
            AppHelpers.ValuesClearer.Apply(SavedValues)
            AppHelpers.RangeActivator.Apply(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(CInt(Fix(AppHelpers.IntegerConverter.ToWholeNumber(AppHelpers.NumberConverter.Format(StartColumn) + AppHelpers.NumberConverter.Format(EndColumn))))), AppHelpers.DoubleFormatter.Format(AppHelpers.DoubleConverter.ToDouble(AppHelpers.TextNumberParser.Lookup(EndColumn) + AppHelpers.EnumLookup.GetConstant(320112)))), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.TextConverter.Normalize(_currentKey2), AppHelpers.TextConverter.Normalize(_endColumnText))))
            PopulateSheet()
        End If
    End Sub

    ''' <summary>
    ''' Runs after the form closes. The sheet flag is reset only if EnabledFlagReader reports it
    ''' set. This happens before Release, because the worksheet is reached through ExcelObj.
    ''' </summary>
    Private Sub ReleaseSheet(ByVal sender As Object, ByVal e As EventArgs) Handles Me.FormClosed
        If AppHelpers.EnabledFlagReader.IsSet(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj))) Then
            AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), CBool(AppHelpers.EnumLookup.GetInt(320120)))
        End If
        AppHelpers.SpreadsheetActionRunner.Release(ExcelObj)
    End Sub

    Private Sub OnOpenButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Add.Click
        ' Nothing happens unless the confirmation box returns something other than the looked-up
        ' result. Once past it, this form closes whichever branch below runs, even if the button
        ' text matches neither.
        If CInt(AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(445084), AppHelpers.ManifestDataHolder.GetString2(5520), CType(AppHelpers.EnumLookup.GetInt(320124), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(320128), MessageBoxIcon))) <> AppHelpers.EnumLookup.GetInt(320132) Then
            ' The button's current text selects the action. One text opens the director master
            ' form and the other opens a typed-table form.
            If AppHelpers.StringComparer.CompareString(AppHelpers.ButtonHelper.GetText(btn_Add), AppHelpers.ManifestDataHolder.GetString2(440134), CBool(AppHelpers.EnumLookup.GetInt(320136))) = 0 Then
                ' FormRegistry keeps a single DirectorMasterForm. It is recreated when the
                ' reference is Nothing or the form has been disposed; otherwise the open instance
                ' is focused rather than duplicated.
                If AppHelpers.FormRegistry.DirectorMasterForm Is Nothing Then
                    AppHelpers.FormRegistry.DirectorMasterForm = New Frm_DirectorMas
                    AppHelpers.MdiParentSetter.Bind(AppHelpers.FormRegistry.DirectorMasterForm, AppHelpers.FormRegistry.MainForm)
                    AppHelpers.FormShower.Show(AppHelpers.FormRegistry.DirectorMasterForm)
                ElseIf AppHelpers.FormOpenChecker.IsDisposed(AppHelpers.FormRegistry.DirectorMasterForm) Then
                    AppHelpers.FormRegistry.DirectorMasterForm = New Frm_DirectorMas
                    AppHelpers.MdiParentSetter.Bind(AppHelpers.FormRegistry.DirectorMasterForm, AppHelpers.FormRegistry.MainForm)
                    AppHelpers.FormShower.Show(AppHelpers.FormRegistry.DirectorMasterForm)
                Else
                    AppHelpers.ControlFocuser.Focus(AppHelpers.FormRegistry.DirectorMasterForm)
                End If
            ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.ButtonHelper.GetText(btn_Add), AppHelpers.ManifestDataHolder.GetString2(439618), CBool(AppHelpers.EnumLookup.GetInt(320140))) = 0 Then
                ' A new Frm_FillTypedTable is made on each click. Its window state and
                ' AddTypedTables are applied before it is bound to MainForm as MDI parent and
                ' shown.
                Dim typedTableForm As Frm_FillTypedTable
                typedTableForm = New Frm_FillTypedTable
                AppHelpers.WindowStateSetter.SetWindowState(typedTableForm, CType(AppHelpers.EnumLookup.GetInt(320144), FormWindowState))
                typedTableForm.AddTypedTables(AppHelpers.EnumLookup.GetInt(320148), AppHelpers.ManifestDataHolder.GetString2(445205))
                AppHelpers.MdiParentSetter.Bind(typedTableForm, AppHelpers.FormRegistry.MainForm)
                AppHelpers.FormShower.Show(typedTableForm)
            End If
            AppHelpers.FormCloser.Close(Me)
        End If
    End Sub

    ''' <summary>
    ''' Passes _moduleName to the pending-issues form before it is shown modally, then disposes it
    ''' once the modal call returns.
    ''' </summary>
    Private Sub ShowPendingIssues(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Pending.Click
        Dim pendingIssuesForm As frm_PendingIssues = New frm_PendingIssues
        pendingIssuesForm.SendOption(_moduleName)
        Dim dlgResult As DialogResult = AppHelpers.DialogRunner.ShowDialog(pendingIssuesForm)
        pendingIssuesForm.Dispose()
    End Sub

    Private Sub OnBlankEvent(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

End Class
