' Imports System.Reflection supplies Missing.Value, which fills the optional arguments of the
' spreadsheet calls. These handlers react to the embedded OWC11 spreadsheet ExcelObj on the
' fixed-assets form. A selection change rebuilds a hint in Label38, may show AiGroupBox, sets the
' worksheet's flag through SheetProtectionToggler and may start RunAssetReport. A matching command
' clears one column, reformats cells in ProcessSpreadsheetRows and then calls FillAssetSheets. The
' edit and key handlers pass cell values through ParseAssetValue and can blank an entry based on
' FieldLabel and a row's text. Columns, rows, key codes, flags and strings all come from
' App.ManifestKeyHolder and App.ManifestDataHolder, and EditMode, FieldLabel and
' AdjustmentCheckBox are shared form state.
Imports System.Reflection

Partial Public Class FrmfixedassetsL2015
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every SelectionChange. Label38 is reset first (colour, empty text, visibility and an
    ''' immediate Update), so a hint from the previous selection never survives into a selection
    ''' that does not rebuild it.
    ''' </summary>
    Private Sub RefreshStatus(sender As Object, e As EventArgs) Handles ExcelObj.SelectionChange
        App.BackColorSetter.SetBackColor(Label38, App.ColorFactory.FromRgb(App.ManifestKeyHolder.GetInt(57696), App.ManifestKeyHolder.GetInt(57700), App.ManifestKeyHolder.GetInt(57704)))
        App.LabelTextSetter.SetText(Label38, "")
        App.VisibilitySetter.SetVisible(Label38, App.ManifestKeyHolder.GetInt(57708) <> 0)
        App.ControlRepaintHelper.Update(Label38)
        ' The hint is rebuilt only when the sender's key text matches a stored string and the
        ' active row equals a stored row. The third argument of CompareString is a Boolean derived
        ' from a stored integer, and a result of 0 means the two strings match.
        If App.StringComparer.CompareString(App.KeyConverter.ToKey(sender), App.ManifestDataHolder.GetString2(58722), App.ManifestKeyHolder.GetInt(57712) <> 0) = 0 Then
            If App.RangeRowInfoReader.Read(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(57716) Then
                Try
                    ' The active cell's value is turned into text with KeyConverter.ToKey before
                    ' it is split. Any exception in this block is caught and ignored, so the label
                    ' keeps whatever text it had built up to that point.
                    Dim cellText As String = App.KeyConverter.ToKey(App.RangeValueReader.GetValue(App.ActiveRangeGetter.GetActiveRange(ExcelObj), Missing.Value))
                    ' The separator array is sized from a stored count. Only the slot at the
                    ' stored index gets the stored character code, and any other slots keep the
                    ' default Char value.
                    Dim separators(App.ManifestKeyHolder.GetInt(57720) - 1) As Char
                    separators(App.ManifestKeyHolder.GetInt(57724)) = ChrW(App.ManifestKeyHolder.GetInt(57728))
                    Dim parts As String() = App.StringSplitter2.Split(cellText, separators)
                    ' The loop runs from a stored start index to parts.Length minus a stored
                    ' offset, using a stored step. If the cell splits into fewer parts than that
                    ' range needs, the loop body never runs and the label stays empty.
                    For i As Integer = App.ManifestKeyHolder.GetInt(57736) To parts.Length - App.ManifestKeyHolder.GetInt(57732) Step App.ManifestKeyHolder.GetInt(57748)
                        ' Each selected part is normalised and appended to the label's current
                        ' text, joined by a stored string through FilterBuilder3. The label
                        ' therefore accumulates the parts in split order.
                        App.LabelTextSetter.SetText(Label38, App.FilterBuilder3.BuildFilter(App.LabelTextReader.GetText(Label38), App.ManifestDataHolder.GetString2(4552), App.TextConverter.Normalize(parts(i))))
                        ' An extra stored string is appended whenever i plus a stored offset
                        ' divides evenly by a stored modulus. With an offset of 1 and a modulus of
                        ' 3, for instance, it would follow the parts at i = 2, 5 and 8, grouping
                        ' the output.
                        If (i + App.ManifestKeyHolder.GetInt(57740)) Mod App.ManifestKeyHolder.GetInt(57744) = 0 Then
                            App.LabelTextSetter.SetText(Label38, App.FilterBuilder.BuildFilter(App.LabelTextReader.GetText(Label38), App.ManifestDataHolder.GetString2(58765)))
                        End If
                    Next
                    ' Visibility is set only after all the text has been built. Refresh then
                    ' redraws the label at once instead of waiting for the message loop.
                    App.VisibilitySetter.SetVisible(Label38, App.ManifestKeyHolder.GetInt(57752) <> 0)
                    App.ControlRefresher2.Refresh(Label38)
                    ' PointFactory.GetPoint is called twice. X comes from the first call and Y
                    ' from the second, and the label is moved to the combined point.
                    Dim position As Point = App.PointFactory.GetPoint()
                    Dim x As Integer = App.XCoordinateReader.GetX(position)
                    position = App.PointFactory.GetPoint()
                    App.LocationSetter.SetLocation(Label38, New Point(x, App.YCoordinateReader.GetY(position)))
                Catch ex As Exception
                End Try
            End If
        End If
        ' HandleStep runs on every selection change with a stored step code, whether or not the
        ' hint branch ran.
        HandleStep(App.ManifestKeyHolder.GetInt(57756))
        ' VB's And evaluates both operands, so the column lookup and the checkbox read always both
        ' happen. AiGroupBox is shown at a fixed stored position only when the active column
        ' matches and AdjustmentCheckBox is checked.
        If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(57760) And App.CheckBoxStateReader.IsChecked(AdjustmentCheckBox) Then
            App.VisibilitySetter.SetVisible(AiGroupBox, App.ManifestKeyHolder.GetInt(57764) <> 0)
            App.LocationSetter.SetLocation(AiGroupBox, New Point(App.ManifestKeyHolder.GetInt(57768), App.ManifestKeyHolder.GetInt(57772)))
            ' The spreadsheet is repainted before the group box is refreshed, so the box is drawn
            ' over the updated sheet.
            App.ControlRepaintHelper.Update(ExcelObj)
            App.ControlRefresher2.Refresh(AiGroupBox)
        End If
        ' The first branch is taken when the active column equals any of six stored columns or the
        ' active row equals either of two stored rows. Or does not short-circuit, so the active
        ' range is fetched and resolved for every term.
        If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(57776) Or
           App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(57780) Or
           App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(57784) Or
           App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(57788) Or
           App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(57792) Or
           App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(57796) Or
           App.RangeRowInfoReader.Read(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(57800) Or
           App.RangeRowInfoReader.Read(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(57804) Then
            ' The stored flag value is written only when EnabledFlagReader reports the worksheet
            ' as not enabled. After that, the handler pauses and logs whether or not the flag was
            ' written.
            If Not App.EnabledFlagReader.IsEnabled(App.ComObjectAccess.GetTarget(App.SheetAccessor.GetWorksheet(ExcelObj))) Then
                App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetTarget(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(57808) <> 0)
            End If
            ' The pause blocks the thread that raised the event for the stored duration before the
            ' log entry is written.
            App.ThreadSleepHelper.Sleep(App.ManifestKeyHolder.GetInt(57812))
            App.EventLog.Write(App.ManifestDataHolder.GetString2(58770))
        Else
            ' For every other cell, the worksheet flag is written with a different stored value.
            ' As a result, each selection change sets the flag one way or the other.
            App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetTarget(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(57816) <> 0)
        End If
        ' Both bounds on the value from RangeRowInfoReader are exclusive.
        If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(57820) And App.RangeRowInfoReader.Read(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) > App.ManifestKeyHolder.GetInt(57824) And App.RangeRowInfoReader.Read(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) < App.ManifestKeyHolder.GetInt(57828) Then
            ' The report starts only for the stored column, and only when the row lies strictly
            ' inside the stored bounds.
            RunAssetReport()
        End If
    End Sub

    ''' <summary>
    ''' Walks a stored block of rows and columns, skipping one stored row. A cell whose text is not
    ''' empty is either cleared, when its text equals a stored string, or given a number format and
    ''' rewritten as a parsed, formatted number. Any exception ends the whole pass silently, and
    ''' cells already changed stay changed.
    ''' </summary>
    Private Sub ProcessSpreadsheetRows()
        Try
            ' This check is the reverse of the one in RefreshStatus: the flag is written here only
            ' when the worksheet currently reports as enabled.
            If App.EnabledFlagReader.IsEnabled(App.ComObjectAccess.GetTarget(App.SheetAccessor.GetWorksheet(ExcelObj))) Then
                App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetTarget(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(57832) <> 0)
            End If
            ' The start, end and step of the row loop are three separate stored values.
            For row As Integer = App.ManifestKeyHolder.GetInt(57836) To App.ManifestKeyHolder.GetInt(58264) Step App.ManifestKeyHolder.GetInt(58260)
                If row <> App.ManifestKeyHolder.GetInt(57840) Then
                    For column As Integer = App.ManifestKeyHolder.GetInt(57844) To App.ManifestKeyHolder.GetInt(58256) Step App.ManifestKeyHolder.GetInt(58252)
                        ' Each cell is reached in two late-bound steps: Cells is indexed by a row,
                        ' and then the stored member is invoked with the column as its argument.
                        ' This header lookup always uses one fixed stored row.
                        Dim headerCell As Object = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetCells(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(57848), Missing.Value)
                        Dim headerMember As String = App.ManifestDataHolder.GetString2(49567)
                        Dim headerArgs(App.ManifestKeyHolder.GetInt(57852) - 1) As Object
                        headerArgs(App.ManifestKeyHolder.GetInt(57856)) = column
                        ' The copy-back array lets the late-bound call write back its argument.
                        ' When the flag comes back set, column is reassigned from the argument.
                        ' Because column is the For variable, a changed value moves where the
                        ' inner loop continues.
                        Dim headerCopyBack(App.ManifestKeyHolder.GetInt(57860) - 1) As Boolean
                        headerCopyBack(App.ManifestKeyHolder.GetInt(57864)) = App.ManifestKeyHolder.GetInt(57868) <> 0
                        Dim headerItem As Object = App.MemberInvoker2.InvokeSheetMember(headerCell, Nothing, headerMember, headerArgs, Nothing, Nothing, headerCopyBack)
                        If headerCopyBack(App.ManifestKeyHolder.GetInt(57872)) Then
                            column = CInt(App.ValueTypeChanger.ChangeType(headerArgs(App.ManifestKeyHolder.GetInt(57876)), GetType(Integer)))
                        End If
                        Dim headerIsEmpty As Boolean = App.ConditionalEqualityChecker.AreEqual(App.MemberInvoker2.InvokeSheetMember(headerItem, Nothing, App.ManifestDataHolder.GetString2(33016), New Object(App.ManifestKeyHolder.GetInt(57880) - 1) {}, Nothing, Nothing, Nothing), Nothing, App.ManifestKeyHolder.GetInt(57884) <> 0)

                        ' Same two-step lookup as the header, here for the cell at the current row
                        ' and column.
                        Dim valueCell As Object = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetCells(App.SheetAccessor.GetWorksheet(ExcelObj)), row, Missing.Value)
                        Dim valueMember As String = App.ManifestDataHolder.GetString2(49567)
                        Dim valueArgs(App.ManifestKeyHolder.GetInt(57888) - 1) As Object
                        valueArgs(App.ManifestKeyHolder.GetInt(57892)) = column
                        Dim valueCopyBack(App.ManifestKeyHolder.GetInt(57896) - 1) As Boolean
                        valueCopyBack(App.ManifestKeyHolder.GetInt(57900)) = App.ManifestKeyHolder.GetInt(57904) <> 0
                        Dim valueItem As Object = App.MemberInvoker2.InvokeSheetMember(valueCell, Nothing, valueMember, valueArgs, Nothing, Nothing, valueCopyBack)
                        If valueCopyBack(App.ManifestKeyHolder.GetInt(57908)) Then
                            column = CInt(App.ValueTypeChanger.ChangeType(valueArgs(App.ManifestKeyHolder.GetInt(57912)), GetType(Integer)))
                        End If
                        ' Only cells whose text member is not an empty string are processed
                        ' further. Empty cells are left untouched.
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(valueItem, Nothing, App.ManifestDataHolder.GetString2(58785), New Object(App.ManifestKeyHolder.GetInt(57916) - 1) {}, Nothing, Nothing, Nothing))), "", App.ManifestKeyHolder.GetInt(57920) <> 0) <> 0 Then
                            Dim formatCell As Object = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetCells(App.SheetAccessor.GetWorksheet(ExcelObj)), row, Missing.Value)
                            Dim formatMember As String = App.ManifestDataHolder.GetString2(49567)
                            Dim formatArgs(App.ManifestKeyHolder.GetInt(57924) - 1) As Object
                            formatArgs(App.ManifestKeyHolder.GetInt(57928)) = column
                            Dim formatCopyBack(App.ManifestKeyHolder.GetInt(57932) - 1) As Boolean
                            formatCopyBack(App.ManifestKeyHolder.GetInt(57936)) = App.ManifestKeyHolder.GetInt(57940) <> 0
                            Dim formatItem As Object = App.MemberInvoker2.InvokeSheetMember(formatCell, Nothing, formatMember, formatArgs, Nothing, Nothing, formatCopyBack)
                            If formatCopyBack(App.ManifestKeyHolder.GetInt(57944)) Then
                                column = CInt(App.ValueTypeChanger.ChangeType(formatArgs(App.ManifestKeyHolder.GetInt(57948)), GetType(Integer)))
                            End If
                            ' When the cell's text equals a stored string, its value is set to an
                            ' empty string. Any other non-empty text is reformatted as a number.
                            If App.StringComparer.CompareString(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(formatItem, Nothing, App.ManifestDataHolder.GetString2(58785), New Object(App.ManifestKeyHolder.GetInt(57952) - 1) {}, Nothing, Nothing, Nothing))), App.ManifestDataHolder.GetString2(6934), App.ManifestKeyHolder.GetInt(57956) <> 0) = 0 Then
                                Dim clearCell As Object = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetCells(App.SheetAccessor.GetWorksheet(ExcelObj)), row, Missing.Value)
                                Dim clearMember As String = App.ManifestDataHolder.GetString2(49567)
                                Dim clearArgs(App.ManifestKeyHolder.GetInt(57960) - 1) As Object
                                clearArgs(App.ManifestKeyHolder.GetInt(57964)) = column
                                Dim clearCopyBack(App.ManifestKeyHolder.GetInt(57968) - 1) As Boolean
                                clearCopyBack(App.ManifestKeyHolder.GetInt(57972)) = App.ManifestKeyHolder.GetInt(57976) <> 0
                                Dim clearItem As Object = App.MemberInvoker2.InvokeSheetMember(clearCell, Nothing, clearMember, clearArgs, Nothing, Nothing, clearCopyBack)
                                If clearCopyBack(App.ManifestKeyHolder.GetInt(57980)) Then
                                    column = CInt(App.ValueTypeChanger.ChangeType(clearArgs(App.ManifestKeyHolder.GetInt(57984)), GetType(Integer)))
                                End If
                                Dim clearValueMember As String = App.ManifestDataHolder.GetString2(33016)
                                Dim clearValues(App.ManifestKeyHolder.GetInt(57988) - 1) As Object
                                clearValues(App.ManifestKeyHolder.GetInt(57992)) = ""
                                App.LateComplexSetter.Invoke(clearItem, Nothing, clearValueMember, clearValues, Nothing, Nothing, App.ManifestKeyHolder.GetInt(57996) <> 0, App.ManifestKeyHolder.GetInt(58000) <> 0)
                            Else
                                ' EditMode chooses one of two stored format strings. The first is
                                ' used when EditMode equals either of two stored modes, and the
                                ' second is used otherwise.
                                Dim amount As Double
                                If EditMode = App.ManifestKeyHolder.GetInt(58004) Or EditMode = App.ManifestKeyHolder.GetInt(58008) Then
                                    Dim styleCell As Object = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetCells(App.SheetAccessor.GetWorksheet(ExcelObj)), row, Missing.Value)
                                    Dim styleMember As String = App.ManifestDataHolder.GetString2(49567)
                                    Dim styleArgs(App.ManifestKeyHolder.GetInt(58012) - 1) As Object
                                    styleArgs(App.ManifestKeyHolder.GetInt(58016)) = column
                                    Dim styleCopyBack(App.ManifestKeyHolder.GetInt(58020) - 1) As Boolean
                                    styleCopyBack(App.ManifestKeyHolder.GetInt(58024)) = App.ManifestKeyHolder.GetInt(58028) <> 0
                                    Dim styleItem As Object = App.MemberInvoker2.InvokeSheetMember(styleCell, Nothing, styleMember, styleArgs, Nothing, Nothing, styleCopyBack)
                                    If styleCopyBack(App.ManifestKeyHolder.GetInt(58032)) Then
                                        column = CInt(App.ValueTypeChanger.ChangeType(styleArgs(App.ManifestKeyHolder.GetInt(58036)), GetType(Integer)))
                                    End If
                                    ' The number-format member is set on the cell before the value
                                    ' is written. The same format string then formats the number,
                                    ' so the cell's style and its stored text agree.
                                    Dim numberFormatMember As String = App.ManifestDataHolder.GetString2(58794)
                                    Dim numberFormatValues(App.ManifestKeyHolder.GetInt(58040) - 1) As Object
                                    numberFormatValues(App.ManifestKeyHolder.GetInt(58044)) = App.ManifestDataHolder.GetString2(58269)
                                    App.LateComplexSetter.Invoke(styleItem, Nothing, numberFormatMember, numberFormatValues, Nothing, Nothing, App.ManifestKeyHolder.GetInt(58048) <> 0, App.ManifestKeyHolder.GetInt(58052) <> 0)

                                    Dim targetCell As Object = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetCells(App.SheetAccessor.GetWorksheet(ExcelObj)), row, Missing.Value)
                                    Dim targetMember As String = App.ManifestDataHolder.GetString2(49567)
                                    Dim targetArgs(App.ManifestKeyHolder.GetInt(58056) - 1) As Object
                                    targetArgs(App.ManifestKeyHolder.GetInt(58060)) = column
                                    Dim targetCopyBack(App.ManifestKeyHolder.GetInt(58064) - 1) As Boolean
                                    targetCopyBack(App.ManifestKeyHolder.GetInt(58068)) = App.ManifestKeyHolder.GetInt(58072) <> 0
                                    Dim targetItem As Object = App.MemberInvoker2.InvokeSheetMember(targetCell, Nothing, targetMember, targetArgs, Nothing, Nothing, targetCopyBack)
                                    If targetCopyBack(App.ManifestKeyHolder.GetInt(58076)) Then
                                        column = CInt(App.ValueTypeChanger.ChangeType(targetArgs(App.ManifestKeyHolder.GetInt(58080)), GetType(Integer)))
                                    End If
                                    Dim targetValueMember As String = App.ManifestDataHolder.GetString2(33016)
                                    Dim targetValues(App.ManifestKeyHolder.GetInt(58084) - 1) As Object
                                    ' The stored index picks which slot of targetValues receives
                                    ' the formatted number. Any other slots stay Nothing.
                                    Dim targetIndex As Integer = App.ManifestKeyHolder.GetInt(58088)

                                    Dim sourceCell As Object = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetCells(App.SheetAccessor.GetWorksheet(ExcelObj)), row, Missing.Value)
                                    Dim sourceMember As String = App.ManifestDataHolder.GetString2(49567)
                                    Dim sourceArgs(App.ManifestKeyHolder.GetInt(58092) - 1) As Object
                                    sourceArgs(App.ManifestKeyHolder.GetInt(58096)) = column
                                    Dim sourceCopyBack(App.ManifestKeyHolder.GetInt(58100) - 1) As Boolean
                                    sourceCopyBack(App.ManifestKeyHolder.GetInt(58104)) = App.ManifestKeyHolder.GetInt(58108) <> 0
                                    Dim sourceItem As Object = App.MemberInvoker2.InvokeSheetMember(sourceCell, Nothing, sourceMember, sourceArgs, Nothing, Nothing, sourceCopyBack)
                                    If sourceCopyBack(App.ManifestKeyHolder.GetInt(58112)) Then
                                        column = CInt(App.ValueTypeChanger.ChangeType(sourceArgs(App.ManifestKeyHolder.GetInt(58116)), GetType(Integer)))
                                    End If
                                    ' The source cell's value is read as text and turned into a
                                    ' Double by ParseAssetValue. NumberFormatter then renders it
                                    ' with the same format string used for the cell style, and the
                                    ' result is written back to the same cell.
                                    amount = ParseAssetValue(App.StringConverter.ToText(App.MemberInvoker2.InvokeSheetMember(sourceItem, Nothing, App.ManifestDataHolder.GetString2(33016), New Object(App.ManifestKeyHolder.GetInt(58120) - 1) {}, Nothing, Nothing, Nothing)))
                                    targetValues(targetIndex) = App.NumberFormatter.Format(amount, App.ManifestDataHolder.GetString2(58269))
                                    App.LateComplexSetter.Invoke(targetItem, Nothing, targetValueMember, targetValues, Nothing, Nothing, App.ManifestKeyHolder.GetInt(58124) <> 0, App.ManifestKeyHolder.GetInt(58128) <> 0)
                                Else
                                    ' This branch repeats the steps above for the other EditMode
                                    ' values, differing only in the second stored format string.
                                    Dim styleCell As Object = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetCells(App.SheetAccessor.GetWorksheet(ExcelObj)), row, Missing.Value)
                                    Dim styleMember As String = App.ManifestDataHolder.GetString2(49567)
                                    Dim styleArgs(App.ManifestKeyHolder.GetInt(58132) - 1) As Object
                                    styleArgs(App.ManifestKeyHolder.GetInt(58136)) = column
                                    Dim styleCopyBack(App.ManifestKeyHolder.GetInt(58140) - 1) As Boolean
                                    styleCopyBack(App.ManifestKeyHolder.GetInt(58144)) = App.ManifestKeyHolder.GetInt(58148) <> 0
                                    Dim styleItem As Object = App.MemberInvoker2.InvokeSheetMember(styleCell, Nothing, styleMember, styleArgs, Nothing, Nothing, styleCopyBack)
                                    If styleCopyBack(App.ManifestKeyHolder.GetInt(58152)) Then
                                        column = CInt(App.ValueTypeChanger.ChangeType(styleArgs(App.ManifestKeyHolder.GetInt(58156)), GetType(Integer)))
                                    End If
                                    Dim numberFormatMember As String = App.ManifestDataHolder.GetString2(58794)
                                    Dim numberFormatValues(App.ManifestKeyHolder.GetInt(58160) - 1) As Object
                                    numberFormatValues(App.ManifestKeyHolder.GetInt(58164)) = App.ManifestDataHolder.GetString2(58274)
                                    App.LateComplexSetter.Invoke(styleItem, Nothing, numberFormatMember, numberFormatValues, Nothing, Nothing, App.ManifestKeyHolder.GetInt(58168) <> 0, App.ManifestKeyHolder.GetInt(58172) <> 0)

                                    Dim targetCell As Object = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetCells(App.SheetAccessor.GetWorksheet(ExcelObj)), row, Missing.Value)
                                    Dim targetMember As String = App.ManifestDataHolder.GetString2(49567)
                                    Dim targetArgs(App.ManifestKeyHolder.GetInt(58176) - 1) As Object
                                    targetArgs(App.ManifestKeyHolder.GetInt(58180)) = column
                                    Dim targetCopyBack(App.ManifestKeyHolder.GetInt(58184) - 1) As Boolean
                                    targetCopyBack(App.ManifestKeyHolder.GetInt(58188)) = App.ManifestKeyHolder.GetInt(58192) <> 0
                                    Dim targetItem As Object = App.MemberInvoker2.InvokeSheetMember(targetCell, Nothing, targetMember, targetArgs, Nothing, Nothing, targetCopyBack)
                                    If targetCopyBack(App.ManifestKeyHolder.GetInt(58196)) Then
                                        column = CInt(App.ValueTypeChanger.ChangeType(targetArgs(App.ManifestKeyHolder.GetInt(58200)), GetType(Integer)))
                                    End If
                                    Dim targetValueMember As String = App.ManifestDataHolder.GetString2(33016)
                                    Dim targetValues(App.ManifestKeyHolder.GetInt(58204) - 1) As Object
                                    Dim targetIndex As Integer = App.ManifestKeyHolder.GetInt(58208)

                                    Dim sourceCell As Object = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetCells(App.SheetAccessor.GetWorksheet(ExcelObj)), row, Missing.Value)
                                    Dim sourceMember As String = App.ManifestDataHolder.GetString2(49567)
                                    Dim sourceArgs(App.ManifestKeyHolder.GetInt(58212) - 1) As Object
                                    sourceArgs(App.ManifestKeyHolder.GetInt(58216)) = column
                                    Dim sourceCopyBack(App.ManifestKeyHolder.GetInt(58220) - 1) As Boolean
                                    sourceCopyBack(App.ManifestKeyHolder.GetInt(58224)) = App.ManifestKeyHolder.GetInt(58228) <> 0
                                    Dim sourceItem As Object = App.MemberInvoker2.InvokeSheetMember(sourceCell, Nothing, sourceMember, sourceArgs, Nothing, Nothing, sourceCopyBack)
                                    If sourceCopyBack(App.ManifestKeyHolder.GetInt(58232)) Then
                                        column = CInt(App.ValueTypeChanger.ChangeType(sourceArgs(App.ManifestKeyHolder.GetInt(58236)), GetType(Integer)))
                                    End If
                                    ' This is the same read-parse-format sequence as before, using
                                    ' the second format string.
                                    amount = ParseAssetValue(App.StringConverter.ToText(App.MemberInvoker2.InvokeSheetMember(sourceItem, Nothing, App.ManifestDataHolder.GetString2(33016), New Object(App.ManifestKeyHolder.GetInt(58240) - 1) {}, Nothing, Nothing, Nothing)))
                                    targetValues(targetIndex) = App.NumberFormatter.Format(amount, App.ManifestDataHolder.GetString2(58274))
                                    App.LateComplexSetter.Invoke(targetItem, Nothing, targetValueMember, targetValues, Nothing, Nothing, App.ManifestKeyHolder.GetInt(58244) <> 0, App.ManifestKeyHolder.GetInt(58248) <> 0)
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when the executed command equals a stored command code. Any other command passes
    ''' through untouched.
    ''' </summary>
    Private Sub OnCommandExecute(sender As Object, e As AxOWC11.ISpreadsheetEventSink_CommandExecuteEvent) Handles ExcelObj.CommandExecute
        If App.ConditionalEqualityChecker.AreEqual(e.command, App.ManifestKeyHolder.GetInt(58268), App.ManifestKeyHolder.GetInt(58272) <> 0) Then
            ' When AdjustmentCheckBox is unchecked, rows are walked from a stored start. For each
            ' row, a cell in one stored column is read; the walk stops at the first row where that
            ' cell's cleaned text is empty, and otherwise clears the same row's cell in a second
            ' stored column.
            If Not App.CheckBoxStateReader.IsChecked(AdjustmentCheckBox) Then
                For rowNumber As Integer = App.ManifestKeyHolder.GetInt(58276) To App.ManifestKeyHolder.GetInt(58288) Step App.ManifestKeyHolder.GetInt(58284)
                    ' The cell address is built by joining a stored column text with the row
                    ' number. A prefix P with row 12, for instance, gives the address P12.
                    If App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextConverter.Normalize(App.SessionState.Clean(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(rowNumber)), Missing.Value), Missing.Value)))), "", App.ManifestKeyHolder.GetInt(58280) <> 0) = 0 Then
                        Exit For
                    End If
                    App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44554), App.IndexFormatter.ToText(rowNumber)), Missing.Value), Missing.Value, "")
                Next
            End If
            ' The column is cleared first, so ProcessSpreadsheetRows and then FillAssetSheets both
            ' see the cleared cells.
            ProcessSpreadsheetRows()
            FillAssetSheets(App.ManifestKeyHolder.GetInt(58292))
        End If
    End Sub

    ''' <summary>
    ''' Forwards to OnExcelKeyDown with Nothing as the event arguments, so that handler must not
    ''' depend on them.
    ''' </summary>
    Private Sub HandleSpreadsheetChange(sender As Object, e As EventArgs)
        OnExcelKeyDown(sender, Nothing)
    End Sub

    ''' <summary>
    ''' Runs when a cell edit ends and can replace the value the spreadsheet is about to commit. Any
    ''' exception is caught and ignored, and in that case the user's entry is committed as typed.
    ''' </summary>
    Private Sub HandleEndEdit(sender As Object, e As AxOWC11.ISpreadsheetEventSink_EndEditEvent) Handles ExcelObj.EndEdit
        Try
            ' For columns strictly between two stored bounds, the entered text is parsed into a
            ' Double and written back as the final value.
            If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) > App.ManifestKeyHolder.GetInt(58296) And App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) < App.ManifestKeyHolder.GetInt(58300) Then
                Dim value As Double
                ' Both EditMode branches run the same parse and write-back, so EditMode does not
                ' change the outcome here.
                If EditMode = App.ManifestKeyHolder.GetInt(58304) Or EditMode = App.ManifestKeyHolder.GetInt(58308) Then
                    ' finalValue refers to the same ByRef object as e.finalValue. Setting it
                    ' therefore replaces what the spreadsheet commits for the edited cell.
                    Dim finalValue As OWC11.ByRef = e.finalValue
                    value = ParseAssetValue(App.StringConverter.ToText(App.EditValueCopier.GetValue(e.finalValue)))
                    App.ByRefSetter.SetValue(finalValue, App.DoubleBoxer.Box(value))
                Else
                    Dim finalValue As OWC11.ByRef = e.finalValue
                    value = ParseAssetValue(App.StringConverter.ToText(App.EditValueCopier.GetValue(e.finalValue)))
                    App.ByRefSetter.SetValue(finalValue, App.DoubleBoxer.Box(value))
                End If
                ' The spreadsheet is refreshed before HandleStep runs, so the step sees the parsed
                ' number rather than the typed text.
                App.SpreadsheetRefresher.Refresh(ExcelObj)
                HandleStep(App.ManifestKeyHolder.GetInt(58312))
            End If
            ' The row test is turned into 1 or 0 and compared with a stored value. If the stored
            ' value is 1, the row must match; if it is 0, the row must differ.
            If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(58316) And If(App.RangeRowInfoReader.Read(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(58320), 1, 0) = App.ManifestKeyHolder.GetInt(58324) Then
                Dim activeRange As OWC11.Range = App.ActiveRangeGetter.GetActiveRange(ExcelObj)
                Dim rowNumber As Integer
                Dim address As String = App.RangeAddressReader.GetAddress(activeRange, Missing.Value, Missing.Value, CType(App.ManifestKeyHolder.GetInt(58328), OWC11.XlReferenceStyle), Missing.Value, Missing.Value)
                Dim currentRange As OWC11.Range = App.ActiveRangeGetter.GetActiveRange(ExcelObj)
                ' The active cell's address is taken in a stored reference style and cut from a
                ' stored offset.
                Dim addressPart As String = App.StringSlicer.Substring(App.RangeAddressReader.GetAddress(currentRange, Missing.Value, Missing.Value, CType(App.ManifestKeyHolder.GetInt(58332), OWC11.XlReferenceStyle), Missing.Value, Missing.Value), App.ManifestKeyHolder.GetInt(58336))
                ' The row number is the text after the first occurrence of a stored marker,
                ' shifted by a stored offset, converted to an integer. A conversion failure
                ' throws, and the outer Catch then leaves the edit unchanged.
                rowNumber = App.CodeConverter.ToInteger(App.StringSlicer.Substring(addressPart, App.CharIndexFinder.IndexOf(addressPart, App.ManifestDataHolder.GetString2(58819)) + App.ManifestKeyHolder.GetInt(58340)))
                ' When FieldLabel matches the first stored label, the text in a stored column of
                ' that row must satisfy one of three comparisons. Each comparison result is
                ' checked against its own stored value rather than zero. If none of the three
                ' holds, the edit is blanked.
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(FieldLabel), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(42074)), App.ManifestKeyHolder.GetInt(58344) <> 0) = 0 Then
                    If Not (App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexBoxer.Box(rowNumber)), Missing.Value))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(62287)), App.ManifestKeyHolder.GetInt(58348) <> 0) = App.ManifestKeyHolder.GetInt(58352) Or
                            App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexBoxer.Box(rowNumber)), Missing.Value))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(62378)), App.ManifestKeyHolder.GetInt(58356) <> 0) = App.ManifestKeyHolder.GetInt(58360) Or
                            App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexBoxer.Box(rowNumber)), Missing.Value))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(62449)), App.ManifestKeyHolder.GetInt(58364) <> 0) = App.ManifestKeyHolder.GetInt(58368)) Then
                        App.ByRefSetter.SetValue(e.finalValue, "")
                    End If
                ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(FieldLabel), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(42126)), App.ManifestKeyHolder.GetInt(58372) <> 0) = 0 Then
                    If Not (App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexBoxer.Box(rowNumber)), Missing.Value))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(44563)), App.ManifestKeyHolder.GetInt(58376) <> 0) = App.ManifestKeyHolder.GetInt(58380) Or
                            App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexBoxer.Box(rowNumber)), Missing.Value))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(44668)), App.ManifestKeyHolder.GetInt(58384) <> 0) = App.ManifestKeyHolder.GetInt(58388)) Then
                        App.ByRefSetter.SetValue(e.finalValue, "")
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub HandleFormLoad(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' The whole handler is skipped when the active column equals a stored column and the key
    ''' equals a stored key code. Exceptions inside the handler are swallowed.
    ''' </summary>
    Private Overloads Sub OnKeyDown(sender As Object, e As AxOWC11.ISpreadsheetEventSink_KeyDownEvent) Handles ExcelObj.KeyDown
        If Not (App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(58392) And e.keyCode = App.ManifestKeyHolder.GetInt(58396)) Then
            Try
                ' Any of six stored key codes triggers a reparse of the active cell's value.
                If e.keyCode = App.ManifestKeyHolder.GetInt(58400) Or e.keyCode = App.ManifestKeyHolder.GetInt(58404) Or e.keyCode = App.ManifestKeyHolder.GetInt(58408) Or e.keyCode = App.ManifestKeyHolder.GetInt(58412) Or e.keyCode = App.ManifestKeyHolder.GetInt(58416) Or e.keyCode = App.ManifestKeyHolder.GetInt(58420) Then
                    ' The masks with &HFFFFFFFF make the final comparison unsigned: a
                    ' CompareString result of -1 becomes 4294967295. With a stored value of 0,
                    ' both -1 and 1 (text before or after the empty string) pass and only 0 (empty
                    ' text) fails.
                    If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) > App.ManifestKeyHolder.GetInt(58424) And
                       App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) < App.ManifestKeyHolder.GetInt(58428) And
                       App.RangeRowInfoReader.Read(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) > App.ManifestKeyHolder.GetInt(58432) And
                       (CLng(App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.RangeValueReader.GetValue(App.ActiveRangeGetter.GetActiveRange(ExcelObj), Missing.Value))), "", App.ManifestKeyHolder.GetInt(58436) <> 0)) And &HFFFFFFFFL) > (CLng(App.ManifestKeyHolder.GetInt(58440)) And &HFFFFFFFFL) Then
                        ' The active cell is overwritten with ParseAssetValue's numeric result for
                        ' its current text.
                        App.RangeWriter.SetCellValue(App.ActiveRangeGetter.GetActiveRange(ExcelObj), Missing.Value, ParseAssetValue(App.StringConverter.ToText(App.RangeValueReader.GetValue(App.ActiveRangeGetter.GetActiveRange(ExcelObj), Missing.Value))))
                    End If
                End If
                ' A stored key code in either of two stored columns writes the worksheet flag with
                ' a stored value.
                If e.keyCode = App.ManifestKeyHolder.GetInt(58444) And (App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(58448) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(58452)) Then
                    App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetTarget(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(58456) <> 0)
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

End Class
