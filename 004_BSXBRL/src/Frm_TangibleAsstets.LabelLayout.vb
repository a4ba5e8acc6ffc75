' Lays out and drives a form built around the ExcelObj spreadsheet control. Almost every number,
' flag, coordinate and string it uses comes from integer-keyed lookups in ManifestKeyHolder and
' ManifestDataHolder, so what the form does depends on those tables. Load sets the title, the
' timer, the window state, a checkbox and the sheet state, and stores a count taken from the
' sheet's used rows. LayoutLabels places label pairs in two columns from shared base values. The
' SelectionChange handler rebuilds a floating label from the active cell, shows or hides a group
' box, sets a sheet flag and can hand off to ProcessParticulars; getIDValue sums a column and
' getFilteredValue normalizes one text value.
Partial Public Class Frm_TangibleAsstets
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Places label pairs in two columns. A left label's x is StX + StrX * its own factor, and the
    ''' matching right label's x is StY + StrX * its own factor; each y and width comes from its own
    ''' key. Every right-hand label also has its text emptied, while left-hand labels keep their
    ''' existing text.
    ''' </summary>
    Private Sub LayoutLabels()
        ' A non-zero table value makes Label131 visible; ShowMouseCoordinates writes into this
        ' label.
        Call AppHelpers.VisibilitySetter.SetVisible(Label131, AppHelpers.ManifestKeyHolder.GetInt(44468) <> 0)
        ' Label3 and Label23 are placed at absolute table coordinates and do not use the StX/StY
        ' base values that every later pair shares.
        Call AppHelpers.LocationSetter.SetLocation(Label3, New Point(AppHelpers.ManifestKeyHolder.GetInt(44472), AppHelpers.ManifestKeyHolder.GetInt(44476)))
        Call AppHelpers.ControlWidthSetter.SetWidth(Label3, AppHelpers.ManifestKeyHolder.GetInt(44480))
        Call AppHelpers.LocationSetter.SetLocation(Label23, New Point(AppHelpers.ManifestKeyHolder.GetInt(44484), AppHelpers.ManifestKeyHolder.GetInt(44488)))
        Call AppHelpers.LabelTextSetter.SetText(Label23, "")
        Call AppHelpers.ControlWidthSetter.SetWidth(Label23, AppHelpers.ManifestKeyHolder.GetInt(44492))
        ' StX and StY are read once and shared by all later pairs: StX is the left column's base x
        ' and StY the right column's base x.
        Dim StX As Integer = AppHelpers.ManifestKeyHolder.GetInt(44496)
        Dim StY As Integer = AppHelpers.ManifestKeyHolder.GetInt(44500)
        ' StrX scales each label's factor, so one table change moves every label that uses it.
        Dim StrX As Integer = AppHelpers.ManifestKeyHolder.GetInt(44504)
        ' For example, StX = 10, StrX = 4 and a factor of 3 give x = 10 + 4 * 3 = 22.
        Call AppHelpers.LocationSetter.SetLocation(Label4, New Point(StX + StrX * AppHelpers.ManifestKeyHolder.GetInt(44508), AppHelpers.ManifestKeyHolder.GetInt(44512)))
        Call AppHelpers.ControlWidthSetter.SetWidth(Label4, AppHelpers.ManifestKeyHolder.GetInt(44516))
        ' The right column uses StY as its horizontal base but the same StrX step as the left
        ' column.
        Call AppHelpers.LocationSetter.SetLocation(Label22, New Point(StY + StrX * AppHelpers.ManifestKeyHolder.GetInt(44520), AppHelpers.ManifestKeyHolder.GetInt(44524)))
        ' Only the right-hand label of each pair is blanked.
        Call AppHelpers.LabelTextSetter.SetText(Label22, "")
        Call AppHelpers.ControlWidthSetter.SetWidth(Label22, AppHelpers.ManifestKeyHolder.GetInt(44528))
        Call AppHelpers.LocationSetter.SetLocation(Label5, New Point(StX + StrX * AppHelpers.ManifestKeyHolder.GetInt(44532), AppHelpers.ManifestKeyHolder.GetInt(44536)))
        Call AppHelpers.ControlWidthSetter.SetWidth(Label5, AppHelpers.ManifestKeyHolder.GetInt(44540))
        Call AppHelpers.LocationSetter.SetLocation(Label21, New Point(StY + StrX * AppHelpers.ManifestKeyHolder.GetInt(44544), AppHelpers.ManifestKeyHolder.GetInt(44548)))
        Call AppHelpers.LabelTextSetter.SetText(Label21, "")
        Call AppHelpers.ControlWidthSetter.SetWidth(Label21, AppHelpers.ManifestKeyHolder.GetInt(44552))
        Call AppHelpers.LocationSetter.SetLocation(Label24, New Point(StX + StrX * AppHelpers.ManifestKeyHolder.GetInt(44556), AppHelpers.ManifestKeyHolder.GetInt(44560)))
        Call AppHelpers.ControlWidthSetter.SetWidth(Label24, AppHelpers.ManifestKeyHolder.GetInt(44564))
        Call AppHelpers.LocationSetter.SetLocation(lbl_Acquisitions, New Point(StY + StrX * AppHelpers.ManifestKeyHolder.GetInt(44568), AppHelpers.ManifestKeyHolder.GetInt(44572)))
        Call AppHelpers.LabelTextSetter.SetText(lbl_Acquisitions, "")
        Call AppHelpers.ControlWidthSetter.SetWidth(lbl_Acquisitions, AppHelpers.ManifestKeyHolder.GetInt(44576))
        Call AppHelpers.LocationSetter.SetLocation(Label26, New Point(StX + StrX * AppHelpers.ManifestKeyHolder.GetInt(44580), AppHelpers.ManifestKeyHolder.GetInt(44584)))
        Call AppHelpers.ControlWidthSetter.SetWidth(Label26, AppHelpers.ManifestKeyHolder.GetInt(44588))
        Call AppHelpers.LocationSetter.SetLocation(Label25, New Point(StY + StrX * AppHelpers.ManifestKeyHolder.GetInt(44592), AppHelpers.ManifestKeyHolder.GetInt(44596)))
        Call AppHelpers.LabelTextSetter.SetText(Label25, "")
        Call AppHelpers.ControlWidthSetter.SetWidth(Label25, AppHelpers.ManifestKeyHolder.GetInt(44600))
        Call AppHelpers.LocationSetter.SetLocation(Label30, New Point(StX + StrX * AppHelpers.ManifestKeyHolder.GetInt(44604), AppHelpers.ManifestKeyHolder.GetInt(44608)))
        Call AppHelpers.ControlWidthSetter.SetWidth(Label30, AppHelpers.ManifestKeyHolder.GetInt(44612))
        Call AppHelpers.LocationSetter.SetLocation(Label2, New Point(StY + StrX * AppHelpers.ManifestKeyHolder.GetInt(44616), AppHelpers.ManifestKeyHolder.GetInt(44620)))
        Call AppHelpers.LabelTextSetter.SetText(Label2, "")
        Call AppHelpers.ControlWidthSetter.SetWidth(Label2, AppHelpers.ManifestKeyHolder.GetInt(44624))
        Call AppHelpers.LocationSetter.SetLocation(Label34, New Point(StX + StrX * AppHelpers.ManifestKeyHolder.GetInt(44628), AppHelpers.ManifestKeyHolder.GetInt(44632)))
        Call AppHelpers.ControlWidthSetter.SetWidth(Label34, AppHelpers.ManifestKeyHolder.GetInt(44636))
        Call AppHelpers.LocationSetter.SetLocation(Label33, New Point(StY + StrX * AppHelpers.ManifestKeyHolder.GetInt(44640), AppHelpers.ManifestKeyHolder.GetInt(44644)))
        Call AppHelpers.LabelTextSetter.SetText(Label33, "")
        Call AppHelpers.ControlWidthSetter.SetWidth(Label33, AppHelpers.ManifestKeyHolder.GetInt(44648))
        Call AppHelpers.LocationSetter.SetLocation(Label32, New Point(StX + StrX * AppHelpers.ManifestKeyHolder.GetInt(44652), AppHelpers.ManifestKeyHolder.GetInt(44656)))
        Call AppHelpers.ControlWidthSetter.SetWidth(Label32, AppHelpers.ManifestKeyHolder.GetInt(44660))
        Call AppHelpers.LocationSetter.SetLocation(Label31, New Point(StY + StrX * AppHelpers.ManifestKeyHolder.GetInt(44664), AppHelpers.ManifestKeyHolder.GetInt(44668)))
        Call AppHelpers.LabelTextSetter.SetText(Label31, "")
        Call AppHelpers.ControlWidthSetter.SetWidth(Label31, AppHelpers.ManifestKeyHolder.GetInt(44672))
        Call AppHelpers.LocationSetter.SetLocation(Label6, New Point(StX + StrX * AppHelpers.ManifestKeyHolder.GetInt(44676), AppHelpers.ManifestKeyHolder.GetInt(44680)))
        Call AppHelpers.ControlWidthSetter.SetWidth(Label6, AppHelpers.ManifestKeyHolder.GetInt(44684))
        Call AppHelpers.LocationSetter.SetLocation(Label20, New Point(StY + StrX * AppHelpers.ManifestKeyHolder.GetInt(44688), AppHelpers.ManifestKeyHolder.GetInt(44692)))
        Call AppHelpers.ControlWidthSetter.SetWidth(Label20, AppHelpers.ManifestKeyHolder.GetInt(44696))
        ' In this pair the text is cleared after the width is set, where other pairs clear it
        ' before.
        Call AppHelpers.LabelTextSetter.SetText(Label20, "")
        Call AppHelpers.LocationSetter.SetLocation(Label7, New Point(StX + StrX * AppHelpers.ManifestKeyHolder.GetInt(44700), AppHelpers.ManifestKeyHolder.GetInt(44704)))
        Call AppHelpers.ControlWidthSetter.SetWidth(Label7, AppHelpers.ManifestKeyHolder.GetInt(44708))
        Call AppHelpers.LocationSetter.SetLocation(Label19, New Point(StY + StrX * AppHelpers.ManifestKeyHolder.GetInt(44712), AppHelpers.ManifestKeyHolder.GetInt(44716)))
        Call AppHelpers.LabelTextSetter.SetText(Label19, "")
        Call AppHelpers.ControlWidthSetter.SetWidth(Label19, AppHelpers.ManifestKeyHolder.GetInt(44720))
        Call AppHelpers.LocationSetter.SetLocation(Label8, New Point(StX + StrX * AppHelpers.ManifestKeyHolder.GetInt(44724), AppHelpers.ManifestKeyHolder.GetInt(44728)))
        Call AppHelpers.ControlWidthSetter.SetWidth(Label8, AppHelpers.ManifestKeyHolder.GetInt(44732))
        Call AppHelpers.LocationSetter.SetLocation(Label18, New Point(StY + StrX * AppHelpers.ManifestKeyHolder.GetInt(44736), AppHelpers.ManifestKeyHolder.GetInt(44740)))
        Call AppHelpers.LabelTextSetter.SetText(Label18, "")
        Call AppHelpers.ControlWidthSetter.SetWidth(Label18, AppHelpers.ManifestKeyHolder.GetInt(44744))
        Call AppHelpers.LocationSetter.SetLocation(Label9, New Point(StX + StrX * AppHelpers.ManifestKeyHolder.GetInt(44748), AppHelpers.ManifestKeyHolder.GetInt(44752)))
        Call AppHelpers.ControlWidthSetter.SetWidth(Label9, AppHelpers.ManifestKeyHolder.GetInt(44756))
        Call AppHelpers.LocationSetter.SetLocation(Label17, New Point(StY + StrX * AppHelpers.ManifestKeyHolder.GetInt(44760), AppHelpers.ManifestKeyHolder.GetInt(44764)))
        Call AppHelpers.LabelTextSetter.SetText(Label17, "")
        Call AppHelpers.ControlWidthSetter.SetWidth(Label17, AppHelpers.ManifestKeyHolder.GetInt(44768))
        Call AppHelpers.LocationSetter.SetLocation(Label10, New Point(StX + StrX * AppHelpers.ManifestKeyHolder.GetInt(44772), AppHelpers.ManifestKeyHolder.GetInt(44776)))
        Call AppHelpers.ControlWidthSetter.SetWidth(Label10, AppHelpers.ManifestKeyHolder.GetInt(44780))
        Call AppHelpers.LocationSetter.SetLocation(Label16, New Point(StY + StrX * AppHelpers.ManifestKeyHolder.GetInt(44784), AppHelpers.ManifestKeyHolder.GetInt(44788)))
        Call AppHelpers.LabelTextSetter.SetText(Label16, "")
        Call AppHelpers.ControlWidthSetter.SetWidth(Label16, AppHelpers.ManifestKeyHolder.GetInt(44792))
        Call AppHelpers.LocationSetter.SetLocation(Label36, New Point(StX + StrX * AppHelpers.ManifestKeyHolder.GetInt(44796), AppHelpers.ManifestKeyHolder.GetInt(44800)))
        Call AppHelpers.ControlWidthSetter.SetWidth(Label36, AppHelpers.ManifestKeyHolder.GetInt(44804))
        Call AppHelpers.LocationSetter.SetLocation(Label35, New Point(StY + StrX * AppHelpers.ManifestKeyHolder.GetInt(44808), AppHelpers.ManifestKeyHolder.GetInt(44812)))
        Call AppHelpers.LabelTextSetter.SetText(Label35, "")
        Call AppHelpers.ControlWidthSetter.SetWidth(Label35, AppHelpers.ManifestKeyHolder.GetInt(44816))
        Call AppHelpers.LocationSetter.SetLocation(Label11, New Point(StX + StrX * AppHelpers.ManifestKeyHolder.GetInt(44820), AppHelpers.ManifestKeyHolder.GetInt(44824)))
        Call AppHelpers.ControlWidthSetter.SetWidth(Label11, AppHelpers.ManifestKeyHolder.GetInt(44828))
        Call AppHelpers.LocationSetter.SetLocation(Label15, New Point(StY + StrX * AppHelpers.ManifestKeyHolder.GetInt(44832), AppHelpers.ManifestKeyHolder.GetInt(44836)))
        Call AppHelpers.LabelTextSetter.SetText(Label15, "")
        Call AppHelpers.ControlWidthSetter.SetWidth(Label15, AppHelpers.ManifestKeyHolder.GetInt(44840))
        Call AppHelpers.LocationSetter.SetLocation(Label12, New Point(StX + StrX * AppHelpers.ManifestKeyHolder.GetInt(44844), AppHelpers.ManifestKeyHolder.GetInt(44848)))
        Call AppHelpers.ControlWidthSetter.SetWidth(Label12, AppHelpers.ManifestKeyHolder.GetInt(44852))
        Call AppHelpers.LocationSetter.SetLocation(Label27, New Point(StY + StrX * AppHelpers.ManifestKeyHolder.GetInt(44856), AppHelpers.ManifestKeyHolder.GetInt(44860)))
        Call AppHelpers.LabelTextSetter.SetText(Label27, "")
        Call AppHelpers.ControlWidthSetter.SetWidth(Label27, AppHelpers.ManifestKeyHolder.GetInt(44864))
        Call AppHelpers.LocationSetter.SetLocation(Label13, New Point(StX + StrX * AppHelpers.ManifestKeyHolder.GetInt(44868), AppHelpers.ManifestKeyHolder.GetInt(44872)))
        Call AppHelpers.ControlWidthSetter.SetWidth(Label13, AppHelpers.ManifestKeyHolder.GetInt(44876))
        Call AppHelpers.LocationSetter.SetLocation(Label28, New Point(StY + StrX * AppHelpers.ManifestKeyHolder.GetInt(44880), AppHelpers.ManifestKeyHolder.GetInt(44884)))
        Call AppHelpers.LabelTextSetter.SetText(Label28, "")
        Call AppHelpers.ControlWidthSetter.SetWidth(Label28, AppHelpers.ManifestKeyHolder.GetInt(44888))
        Call AppHelpers.LocationSetter.SetLocation(Label14, New Point(StX + StrX * AppHelpers.ManifestKeyHolder.GetInt(44892), AppHelpers.ManifestKeyHolder.GetInt(44896)))
        Call AppHelpers.ControlWidthSetter.SetWidth(Label14, AppHelpers.ManifestKeyHolder.GetInt(44900))
        ' Last pair, following the same StY + StrX * factor rule as the other right-hand labels.
        Call AppHelpers.LocationSetter.SetLocation(Label29, New Point(StY + StrX * AppHelpers.ManifestKeyHolder.GetInt(44904), AppHelpers.ManifestKeyHolder.GetInt(44908)))
        Call AppHelpers.LabelTextSetter.SetText(Label29, "")
        Call AppHelpers.ControlWidthSetter.SetWidth(Label29, AppHelpers.ManifestKeyHolder.GetInt(44912))
    End Sub

    Private Sub Frm_TangibleAsstets_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing the form disposes it, with a table flag passed as the disposing argument.
        Dispose(AppHelpers.ManifestKeyHolder.GetInt(44916) <> 0)
    End Sub

    ''' <summary>
    ''' All setup runs in one Try, so the first exception skips every later step, is logged, and
    ''' then ErrorHandler.Recover runs.
    ''' </summary>
    Private Sub Frm_TangibleAsstets_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The window title comes from the string table.
            Call AppHelpers.FormTextSetter.SetText(Me, AppHelpers.ManifestDataHolder.GetString2(23327))
            ' The timer interval is set here, and the timer is enabled only at the end of this
            ' block.
            Call AppHelpers.TimerIntervalHelper.SetInterval(Timer1, AppHelpers.ManifestKeyHolder.GetInt(44920))
            ' Stores in session state the number of rows in the worksheet's used range plus a
            ' table offset; for example, 12 used rows and an offset of 1 store 13.
            Call AppHelpers.SessionState.SetValue(AppHelpers.ManifestKeyHolder.GetInt(44924), AppHelpers.RangeItemCounter.GetCount(AppHelpers.RangeRowsReader.GetRows(AppHelpers.UsedRangeProvider.GetUsedRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)))) + AppHelpers.ManifestKeyHolder.GetInt(44928))
            ' The table integer is cast straight to FormWindowState, so it must match one of that
            ' enum's values.
            Call AppHelpers.WindowStateSetter.SetWindowState(Me, CType(AppHelpers.ManifestKeyHolder.GetInt(44932), FormWindowState))
            ' _isDirty is assigned here and again after the checkbox is set, so the checkbox
            ' update runs while this first value is in place.
            _isDirty = AppHelpers.ManifestKeyHolder.GetInt(44936) <> 0
            ' The formatted ErrorText setting is compared with a table constant, and the result
            ' chooses which of two table flags sets CheckBox1.
            If AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.ErrorText) = AppHelpers.ManifestKeyHolder.GetConstant(44940) Then
                Call AppHelpers.CheckBoxStateSetter.SetChecked(CheckBox1, AppHelpers.ManifestKeyHolder.GetInt(44948) <> 0)
            Else
                Call AppHelpers.CheckBoxStateSetter.SetChecked(CheckBox1, AppHelpers.ManifestKeyHolder.GetInt(44952) <> 0)
            End If
            ' Second assignment of _isDirty; it holds this value once Load finishes.
            _isDirty = AppHelpers.ManifestKeyHolder.GetInt(44956) <> 0
            ' The sheet's visibility and protection state are both set from table flags.
            Call AppHelpers.VisibilitySetter.SetVisible(ExcelObj, AppHelpers.ManifestKeyHolder.GetInt(44960) <> 0)
            Call AppHelpers.SheetProtectionSetter.SetState(ExcelObj, AppHelpers.ManifestKeyHolder.GetInt(44964) <> 0)
            ' Both group boxes get the same tag string.
            Call AppHelpers.ComponentTagSetter.SetTag(GroupBox1, AppHelpers.ManifestDataHolder.GetString2(58699))
            Call AppHelpers.ComponentTagSetter.SetTag(GroupBox2, AppHelpers.ManifestDataHolder.GetString2(58699))
            ' The timer is enabled last, after its interval and the rest of the form state have
            ' been set.
            Call AppHelpers.TimerEnabler.SetEnabled(Timer1, AppHelpers.ManifestKeyHolder.GetInt(44968) <> 0)
        Catch ex As Exception
            ' The exception is logged before Recover runs, so the log records the failure even if
            ' recovery also fails.
            Call AppHelpers.ErrorLogger.LogException(ex)
            Call AppHelpers.ErrorHandler.Recover()
        End Try
    End Sub

    Private Sub ShowMouseCoordinates(sender As Object, e As MouseEventArgs) Handles ExcelObj.MouseMove
        ' On every mouse move over the sheet, Label131 is rebuilt from a table prefix and the
        ' mouse X position. The Y position is not shown.
        Call AppHelpers.LabelTextSetter.SetText(Label131, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(67122), AppHelpers.MousePositionReader.GetX(e).ToString()))
    End Sub

    Private Sub CloseForm(sender As Object, e As EventArgs) Handles btn_Close.Click
        ' Closing through the button raises FormClosing, which disposes the form.
        Call AppHelpers.FormCloser.Close(Me)
    End Sub

    Private Sub OnBeforeContextMenu(sender As Object, e As AxOWC11.ISpreadsheetEventSink_BeforeContextMenuEvent) Handles ExcelObj.BeforeContextMenu
        ' Hands the event's menu argument and Nothing to ByRefSetter.Assign before the control
        ' shows its context menu.
        Call AppHelpers.ByRefSetter.Assign(e.menu, Nothing)
    End Sub

    Private Sub ResetStep(stepIndex As Integer)

    End Sub

    ''' <summary>
    ''' Walks rows from a table start row to a table end row by a table step. The body runs once
    ''' before the end test, so at least one row is always read even if start exceeds end. A row
    ''' counts only when the cell in a fixed column, addressed as a table string plus the row
    ''' number, has text longer than a table threshold. The cell in columnIndex on that row is then
    ''' parsed and added to total, which is returned boxed as Object.
    ''' </summary>
    Private Function getIDValue(columnIndex As Integer) As Object
        Dim total As Double = AppHelpers.ManifestKeyHolder.GetConstant(44972)
        Dim rowIndex As Integer = AppHelpers.ManifestKeyHolder.GetInt(44980)
        Do
            ' Re-reads the key cell's address for every row; rows whose key text is too short
            ' contribute nothing, so blank rows inside the range are skipped.
            If AppHelpers.CountChecker.GetLength(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(rowIndex)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))) > AppHelpers.ManifestKeyHolder.GetInt(44984) Then
                ' columnIndex is turned into a column letter to build an address such as letter
                ' plus row. The text is case-converted with a table VbStrConv mode and a table
                ' locale argument, then passed through FILTER_Part.
                Dim cellText As String = AppHelpers.StringConverter2.AsString(FILTER_Part(AppHelpers.TextCaseConverter.Convert(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToColumnChar(columnIndex)), AppHelpers.IndexFormatter.ToText(rowIndex)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))), CType(AppHelpers.ManifestKeyHolder.GetInt(44988), VbStrConv), AppHelpers.ManifestKeyHolder.GetInt(44992))))
                ' When comparing cellText with an empty string yields the table value, a table
                ' number replaces the text before conversion. Otherwise the cleaned text itself is
                ' parsed as a Double.
                Dim amount As Double = AppHelpers.DoubleValueConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ConditionalText.Choose(AppHelpers.StringComparer.CompareString(cellText, "", AppHelpers.ManifestKeyHolder.GetInt(44996) <> 0) = AppHelpers.ManifestKeyHolder.GetInt(45000), AppHelpers.ManifestKeyHolder.GetInt(45004), cellText)))
                total += amount
            End If
            ' The step comes from the table. For example, start 5, step 1 and end 7 visit rows 5,
            ' 6 and 7; if row 6's key cell is empty, only rows 5 and 7 are added.
            rowIndex += AppHelpers.ManifestKeyHolder.GetInt(45008)
        Loop While rowIndex <= AppHelpers.ManifestKeyHolder.GetInt(45012)
        Return total
    End Function

    ''' <summary>
    ''' Cleans the input through SessionState and then picks one of three results. Text that
    ''' compares equal to empty becomes the formatted number at key 45020. Text equal to table
    ''' string 6934 becomes the formatted number at key 45028. Anything else has every occurrence of
    ''' table string 4555 removed.
    ''' </summary>
    Private Function getFilteredValue(value As String) As String
        Dim result As String
        Dim cleaned As String = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(value))
        ' The table flag passed to CompareString sets the comparison mode, and the result 0 means
        ' equal.
        If AppHelpers.StringComparer.CompareString(cleaned, "", AppHelpers.ManifestKeyHolder.GetInt(45016) <> 0) = 0 Then
            result = AppHelpers.IndexFormatter.ToText(AppHelpers.ManifestKeyHolder.GetInt(45020))
        ElseIf AppHelpers.StringComparer.CompareString(cleaned, AppHelpers.ManifestDataHolder.GetString2(6934), AppHelpers.ManifestKeyHolder.GetInt(45024) <> 0) = 0 Then
            result = AppHelpers.IndexFormatter.ToText(AppHelpers.ManifestKeyHolder.GetInt(45028))
        Else
            ' Replacing with an empty string deletes the matches instead of substituting anything.
            result = AppHelpers.StringReplacer.Replace(cleaned, AppHelpers.ManifestDataHolder.GetString2(4555), "")
        End If
        Return result
    End Function

    ''' <summary>
    ''' Runs on every selection change in the sheet. Label38 is always reset first and is refilled
    ''' only when the sender and the active row match. Afterwards the handler updates AiGroupBox,
    ''' the sheet flag and possibly ProcessParticulars, in that order.
    ''' </summary>
    Private Sub RefreshStatus(sender As Object, e As EventArgs) Handles ExcelObj.SelectionChange
        ' Label38 gets its colour, empty text, visibility and a repaint before any test, so a
        ' previous selection's text never carries over.
        Call AppHelpers.BackColorSetter.SetBackColor(Label38, AppHelpers.ColorFactory.FromRgb(AppHelpers.ManifestKeyHolder.GetInt(45032), AppHelpers.ManifestKeyHolder.GetInt(45036), AppHelpers.ManifestKeyHolder.GetInt(45040)))
        Call AppHelpers.LabelTextSetter.SetText(Label38, "")
        Call AppHelpers.VisibilitySetter.SetVisible(Label38, AppHelpers.ManifestKeyHolder.GetInt(45044) <> 0)
        Call AppHelpers.ControlRepaintHelper.Apply(Label38)
        ' The sender is converted to a key string and compared with a table string. Only a match
        ' leads on to the row test and the label rebuild.
        If AppHelpers.StringComparer.CompareString(AppHelpers.KeyConverter.ToKey(sender), AppHelpers.ManifestDataHolder.GetString2(58722), AppHelpers.ManifestKeyHolder.GetInt(45048) <> 0) = 0 Then
            If AppHelpers.RangeRowInfoReader.Read(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) = AppHelpers.ManifestKeyHolder.GetInt(45052) Then
                Try
                    ' The active cell's whole value is read as one string and then split into
                    ' pieces.
                    Dim StrSer As String = AppHelpers.KeyConverter.ToKey(AppHelpers.RangeValueReader.GetValue(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    ' The separator array has a table-given length, and only one slot is assigned.
                    ' Any other slots keep Char's default value, ChrW(0), which also takes part in
                    ' the split.
                    Dim StrArr(AppHelpers.ManifestKeyHolder.GetInt(45056) - 1) As Char
                    StrArr(AppHelpers.ManifestKeyHolder.GetInt(45060)) = ChrW(AppHelpers.ManifestKeyHolder.GetInt(45064))
                    Dim s() As String = AppHelpers.StringSplitter2.Split(StrSer, StrArr)
                    ' j is the last index visited: s.Length minus a table value.
                    Dim j As Integer = s.Length - AppHelpers.ManifestKeyHolder.GetInt(45068)
                    ' i starts at a table index, so leading pieces before it are not shown.
                    Dim i As Integer = AppHelpers.ManifestKeyHolder.GetInt(45072)
                    Do While i <= j
                        ' Each piece is normalized and appended to Label38's current text after a
                        ' table separator string, so the label grows piece by piece.
                        Call AppHelpers.LabelTextSetter.SetText(Label38, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.LabelTextReader.GetText(Label38), AppHelpers.ManifestDataHolder.GetString2(4552), AppHelpers.TextConverter.Normalize(s(i))))
                        ' Appends an extra table string whenever (i + offset) is divisible by the
                        ' modulus. For example, offset 1 and modulus 3 add it after pieces 2, 5
                        ' and 8.
                        If (i + AppHelpers.ManifestKeyHolder.GetInt(45076)) Mod AppHelpers.ManifestKeyHolder.GetInt(45080) = 0 Then
                            Call AppHelpers.LabelTextSetter.SetText(Label38, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.LabelTextReader.GetText(Label38), AppHelpers.ManifestDataHolder.GetString2(58765)))
                        End If
                        i += AppHelpers.ManifestKeyHolder.GetInt(45084)
                    Loop
                    ' The label's visibility is set again from a table flag only after its text is
                    ' complete.
                    Call AppHelpers.VisibilitySetter.SetVisible(Label38, AppHelpers.ManifestKeyHolder.GetInt(45088) <> 0)
                    Call AppHelpers.ControlRefresher2.Refresh(Label38)
                    Dim cursorPoint As Point = AppHelpers.PointFactory.GetCursorPosition()
                    ' X comes from the first cursor reading and Y from the second, so if the mouse
                    ' moves between the calls the label's point mixes the two readings.
                    Dim cursorX As Integer = AppHelpers.XCoordinateReader.GetX(cursorPoint)
                    cursorPoint = AppHelpers.PointFactory.GetCursorPosition()
                    Call AppHelpers.LocationSetter.SetLocation(Label38, New Point(cursorX, AppHelpers.YCoordinateReader.GetY(cursorPoint)))
                Catch ex As Exception
                    ' An error inside the rebuild is logged and recovered here, leaving Label38
                    ' with whatever text it had reached; the rest of the handler still runs.
                    Call AppHelpers.ErrorLogger.LogException(ex)
                    Call AppHelpers.ErrorHandler.Recover()
                End Try
            End If
        End If
        Call ResetStep(AppHelpers.ManifestKeyHolder.GetInt(45092))
        ' And evaluates both sides every time. The group box appears at a fixed table position
        ' only when the active column matches and AiCheckBox is checked. Nothing here hides it
        ' when the test fails.
        If AppHelpers.RangeColumnInfoReader.Resolve(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) = AppHelpers.ManifestKeyHolder.GetInt(45096) And AppHelpers.CheckBoxStateReader.IsChecked(AiCheckBox) Then
            Call AppHelpers.VisibilitySetter.SetVisible(AiGroupBox, AppHelpers.ManifestKeyHolder.GetInt(45100) <> 0)
            Call AppHelpers.LocationSetter.SetLocation(AiGroupBox, New Point(AppHelpers.ManifestKeyHolder.GetInt(45104), AppHelpers.ManifestKeyHolder.GetInt(45108)))
            ' The sheet is repainted before the group box is refreshed, so the box is drawn over
            ' the updated sheet.
            Call AppHelpers.ControlRepaintHelper.Apply(ExcelObj)
            Call AppHelpers.ControlRefresher2.Refresh(AiGroupBox)
        End If
        ' Or is not short-circuit, so the active range is resolved up to eight times on every
        ' call. The first six tests use RangeColumnInfoReader and the last two use RangeRowInfoReader, so
        ' they compare different readings of the same cell.
        If AppHelpers.RangeColumnInfoReader.Resolve(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) = AppHelpers.ManifestKeyHolder.GetInt(45112) Or AppHelpers.RangeColumnInfoReader.Resolve(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) = AppHelpers.ManifestKeyHolder.GetInt(45116) Or AppHelpers.RangeColumnInfoReader.Resolve(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) = AppHelpers.ManifestKeyHolder.GetInt(45120) Or AppHelpers.RangeColumnInfoReader.Resolve(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) = AppHelpers.ManifestKeyHolder.GetInt(45124) Or AppHelpers.RangeColumnInfoReader.Resolve(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) = AppHelpers.ManifestKeyHolder.GetInt(45128) Or AppHelpers.RangeColumnInfoReader.Resolve(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) = AppHelpers.ManifestKeyHolder.GetInt(45132) Or AppHelpers.RangeRowInfoReader.Read(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) = AppHelpers.ManifestKeyHolder.GetInt(45136) Or AppHelpers.RangeRowInfoReader.Read(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) = AppHelpers.ManifestKeyHolder.GetInt(45140) Then
            ' The sheet flag is set only when EnabledFlagReader reports it is not already set,
            ' which avoids setting it on every selection in these cells.
            If Not AppHelpers.EnabledFlagReader.IsSet(AppHelpers.ComObjectAccess.GetObject(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj))) Then
                Call AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetObject(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), AppHelpers.ManifestKeyHolder.GetInt(45144) <> 0)
            End If
            ' The sleep runs inside the SelectionChange handler, so the form stops responding for
            ' the table-given time on each matching selection.
            Call AppHelpers.ThreadSleepHelper.Sleep(AppHelpers.ManifestKeyHolder.GetInt(45148))
            ' An event-log entry is written for every selection that matches any of the listed
            ' cells, whether or not the flag was changed.
            Call AppHelpers.EventLog.Write(AppHelpers.ManifestDataHolder.GetString2(58770))
        Else
            ' Any other cell sets the flag from a different table value, with no check of its
            ' current state.
            Call AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetObject(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), AppHelpers.ManifestKeyHolder.GetInt(45152) <> 0)
        End If
        ' The row must lie strictly between two table bounds; for example, bounds 3 and 10 admit
        ' rows 4 through 9. All three tests are evaluated because And does not short-circuit.
        If AppHelpers.RangeColumnInfoReader.Resolve(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) = AppHelpers.ManifestKeyHolder.GetInt(45156) And AppHelpers.RangeRowInfoReader.Read(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) > AppHelpers.ManifestKeyHolder.GetInt(45160) And AppHelpers.RangeRowInfoReader.Read(AppHelpers.ActiveRangeGetter.GetActiveRange(ExcelObj)) < AppHelpers.ManifestKeyHolder.GetInt(45164) Then
            ' Runs last, after the group box and the sheet flag have been updated for this
            ' selection.
            Call ProcessParticulars()
        End If
    End Sub

End Class
