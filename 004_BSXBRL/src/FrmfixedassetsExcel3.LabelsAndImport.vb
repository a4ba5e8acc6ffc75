' Reacts to events from an Office Web Components spreadsheet (ExcelObj) on a fixed-asset form:
' cell selection, edits, key presses and commands. SumColumnValues adds one column's numbers over
' a fixed row range, and RefreshLabelsForIndex copies those sums into the form's labels; the edit,
' key and selection handlers call it after they change cells. Typed amounts go through
' ParseCellValue before they are stored, _assetMode chooses the number format, and _assetKey
' decides which rows of one column keep an edit. A matching command runs a fixed sequence: it may
' clear a column, then runs ImportCellValues over the grid, then WriteSheetHeaders and
' FormatSheets. Most handlers swallow their own exceptions, so a failure can leave the sheet and
' labels partly updated with no message.
Imports OWC11
Imports System.Reflection
Partial Public Class FrmfixedassetsExcel3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refreshes the total labels from SumColumnValues. The argument chooses what to refresh: 0
    ''' refreshes all seventeen labels in the first block; a value equal to one of eight
    ''' ManifestKeyHolder values refreshes only the label paired with it; any other value refreshes
    ''' none of those. The four labels after End If are refreshed in every case. Any exception is
    ''' swallowed, so labels set before the failure show new text and the later ones keep their old
    ''' text.
    ''' </summary>
    Private Sub RefreshLabelsForIndex(ByVal row As Integer)
        Try
            If row = 0 Then
                App.LabelTextSetter.SetText(Label23, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69656))))
                App.LabelTextSetter.SetText(Label22, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69660))))
                App.LabelTextSetter.SetText(Label21, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69664))))
                App.LabelTextSetter.SetText(lbl_Acquisitions, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69668))))
                App.LabelTextSetter.SetText(Label25, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69672))))
                App.LabelTextSetter.SetText(Label2, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69676))))
                App.LabelTextSetter.SetText(Label33, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69680))))
                App.LabelTextSetter.SetText(Label31, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69684))))
                App.LabelTextSetter.SetText(Label19, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69688))))
                App.LabelTextSetter.SetText(Label18, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69692))))
                App.LabelTextSetter.SetText(Label17, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69696))))
                App.LabelTextSetter.SetText(Label16, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69700))))
                App.LabelTextSetter.SetText(Label35, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69704))))
                App.LabelTextSetter.SetText(Label15, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69708))))
                ' Label27, Label28 and Label29 are written again after End If, with sums read
                ' through different ManifestKeyHolder keys. Those later writes are the text left
                ' on screen.
                App.LabelTextSetter.SetText(Label27, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69712))))
                App.LabelTextSetter.SetText(Label28, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69716))))
                App.LabelTextSetter.SetText(Label29, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69720))))
            ElseIf row = App.ManifestKeyHolder.GetInt(69724) Then
                ' Only the first matching ElseIf runs. If two of these keys hold the same value,
                ' only the earlier label is updated.
                App.LabelTextSetter.SetText(Label23, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69728))))
            ElseIf row = App.ManifestKeyHolder.GetInt(69732) Then
                App.LabelTextSetter.SetText(Label22, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69736))))
            ElseIf row = App.ManifestKeyHolder.GetInt(69740) Then
                App.LabelTextSetter.SetText(Label21, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69744))))
            ElseIf row = App.ManifestKeyHolder.GetInt(69748) Then
                App.LabelTextSetter.SetText(Label19, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69752))))
            ElseIf row = App.ManifestKeyHolder.GetInt(69756) Then
                App.LabelTextSetter.SetText(Label18, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69760))))
            ElseIf row = App.ManifestKeyHolder.GetInt(69764) Then
                App.LabelTextSetter.SetText(Label17, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69768))))
            ElseIf row = App.ManifestKeyHolder.GetInt(69772) Then
                App.LabelTextSetter.SetText(Label16, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69776))))
            ElseIf row = App.ManifestKeyHolder.GetInt(69780) Then
                App.LabelTextSetter.SetText(Label15, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69784))))
            End If
            ' These four run after every branch, including when row matched nothing above. Label20
            ' is therefore refreshed on every call.
            App.LabelTextSetter.SetText(Label27, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69788))))
            App.LabelTextSetter.SetText(Label20, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69792))))
            App.LabelTextSetter.SetText(Label28, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69796))))
            App.LabelTextSetter.SetText(Label29, App.StringConverter.ToText(SumColumnValues(App.ManifestKeyHolder.GetInt(69800))))

            ' Runs once, after all labels are set rather than after each one. An exception in any
            ' earlier SetText skips it.
            App.PendingEventsProcessor.Run()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Adds the numbers in one column over a row range taken from ManifestKeyHolder. The argument
    ''' is a column index, not a row: it is turned into a column letter and paired with each loop
    ''' row X to build an address. A row counts only when its cell in the key column
    ''' GetString2(43469) has a count above a ManifestKeyHolder threshold. Returns the Double total
    ''' boxed as Object. If no row qualifies, the starting value is returned unchanged.
    ''' </summary>
    Private Function SumColumnValues(ByVal row As Integer) As Object
        ' Starting value of the sum. Every qualifying row adds to it.
        Dim t01 As Double = App.ManifestKeyHolder.GetConstant(69804)
        ' The bounds and the step come from ManifestKeyHolder, and For includes both ends. For
        ' example, bounds 5 and 9 with step 1 visit five rows.
        For X As Integer = App.ManifestKeyHolder.GetInt(69812) To App.ManifestKeyHolder.GetInt(69844) Step App.ManifestKeyHolder.GetInt(69840)
            If App.CountChecker.GetCount(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.RangeContentReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(X)), Missing.Value))))) > App.ManifestKeyHolder.GetInt(69816) Then
                ' The cell text is converted with a VbStrConv mode and a locale id from
                ' ManifestKeyHolder, then passed through FILTER_Part before it is turned into a
                ' number.
                Dim tv As String = App.StringConverter2.AsString(FILTER_Part(App.TextCaseConverter.Convert(App.StringConverter.ToText(App.RangeContentReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumn(row)), App.IndexFormatter.ToText(X)), Missing.Value))), CType(App.ManifestKeyHolder.GetInt(69820), VbStrConv), App.ManifestKeyHolder.GetInt(69824))))
                ' ConditionalText.Choose picks either a ManifestKeyHolder number or tv, depending
                ' on how tv compares with the empty string, and the choice is converted to Double.
                ' Nothing here catches an exception; RefreshLabelsForIndex swallows it. Example:
                ' two qualifying rows holding 10 and 2.5 add 12.5 to t01.
                Dim value As Double = App.DoubleValueConverter.ToDouble(App.ConditionalText.Choose(App.StringComparer.CompareString(tv, "", App.ManifestKeyHolder.GetInt(69828) <> 0) = App.ManifestKeyHolder.GetInt(69832), App.ManifestKeyHolder.GetInt(69836), tv))
                t01 += value
            End If
        Next
        Return t01
    End Function
    ''' <summary>
    ''' Cleans the text with SessionState.Clean, then maps two special inputs to numeric text: the
    ''' empty string and the marker GetString2(6934) each return a ManifestKeyHolder number as text.
    ''' Any other text is returned with every occurrence of GetString2(4555) removed.
    ''' ImportCellValues treats the same marker string GetString2(6934) as a request to clear a
    ''' cell.
    ''' </summary>
    Private Function NormalizeText(ByVal txt As String) As String
        Dim tx1 As String = App.StringConverter2.AsString(App.SessionState.Clean(txt))
        ' The empty check comes first, so a blank input yields number text and not an empty
        ' string.
        If App.StringComparer.CompareString(tx1, "", App.ManifestKeyHolder.GetInt(69848) <> 0) = 0 Then Return App.IndexFormatter.ToText(App.ManifestKeyHolder.GetInt(69852))
        If App.StringComparer.CompareString(tx1, App.ManifestDataHolder.GetString2(6934), App.ManifestKeyHolder.GetInt(69856) <> 0) = 0 Then Return App.IndexFormatter.ToText(App.ManifestKeyHolder.GetInt(69860))
        Return App.StringReplacer.Replace(tx1, App.ManifestDataHolder.GetString2(4555), "")
    End Function
    ''' <summary>
    ''' Runs as a handler with plain EventArgs. It resets Label38, fills it with split cell text for
    ''' one sender and row, refreshes the totals, may show the auto-include box, and sets the sheet
    ''' flag by column. Last, it may rewrite the headers or export. The steps run in that order, and
    ''' only the header step ends the method early.
    ''' </summary>
    Private Sub OnSheetLoad(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Label38 is reset on every call, so text from an earlier cell does not remain when the
        ' block below is skipped.
        App.BackColorSetter.SetBackColor(Label38, App.ColorFactory.FromRgb(App.ManifestKeyHolder.GetInt(69864), App.ManifestKeyHolder.GetInt(69868), App.ManifestKeyHolder.GetInt(69872)))
        App.LabelTextSetter.SetText(Label38, "")
        App.VisibilitySetter.SetVisible(Label38, App.ManifestKeyHolder.GetInt(69876) <> 0)
        App.ControlRepaintHelper.Refresh(Label38)

        ' Label38 is filled only when the sender's key text equals GetString2(58722) and the
        ' active cell is on the ManifestKeyHolder row. The comparison mode also comes from
        ' ManifestKeyHolder.
        If App.StringComparer.CompareString(App.KeyConverter.ToKey(sender), App.ManifestDataHolder.GetString2(58722), App.ManifestKeyHolder.GetInt(69880) <> 0) = 0 Then
            If App.RangeRowInfoReader.Read(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(69884) Then
                ' Errors inside this block are swallowed. A failure while splitting or positioning
                ' leaves Label38 partly filled, and the rest of the method still runs.
                Try
                    Dim tx As String = App.KeyConverter.ToKey(App.RangeValueReader.GetValue(App.ActiveRangeGetter.GetActiveCell(ExcelObj), Missing.Value))
                    ' The separator array's size comes from ManifestKeyHolder, and one slot gets a
                    ' character code from it. Any slot left unset holds the character with code 0.
                    Dim separators As Char() = New Char(App.ManifestKeyHolder.GetInt(69888) - 1) {}
                    separators(App.ManifestKeyHolder.GetInt(69892)) = ChrW(App.ManifestKeyHolder.GetInt(69896))
                    Dim spl() As String = App.StringSplitter2.Split(tx, separators)
                    Dim I As Integer
                    For I = App.ManifestKeyHolder.GetInt(69904) To spl.Length - App.ManifestKeyHolder.GetInt(69900) Step App.ManifestKeyHolder.GetInt(69916)
                        ' Each part is normalized and appended to the current label text with the
                        ' GetString2(4552) separator, so the label grows across iterations.
                        App.LabelTextSetter.SetText(Label38, App.FilterBuilder3.BuildFilter(App.LabelTextReader.GetText(Label38), App.ManifestDataHolder.GetString2(4552), App.TextConverter.Normalize(spl(I))))
                        ' When (I + offset) is a multiple of the ManifestKeyHolder divisor,
                        ' GetString2(58765) is also appended. For example, with offset 1 and
                        ' divisor 3 this happens after parts 2, 5, 8 and so on.
                        If (I + App.ManifestKeyHolder.GetInt(69908)) Mod App.ManifestKeyHolder.GetInt(69912) = 0 Then App.LabelTextSetter.SetText(Label38, App.FilterBuilder.BuildFilter(App.LabelTextReader.GetText(Label38), App.ManifestDataHolder.GetString2(58765)))
                    Next
                    App.VisibilitySetter.SetVisible(Label38, App.ManifestKeyHolder.GetInt(69920) <> 0)
                    App.ControlRefresher2.Refresh(Label38)
                    ' GetPoint is called twice: X comes from the first result and Y from the
                    ' second. The label moves to that point only after its text is complete.
                    Dim target As System.Windows.Forms.Label = Label38
                    Dim pt As Point = App.PointFactory.GetPoint()
                    Dim left As Integer = App.XCoordinateReader.GetX(pt)
                    pt = App.PointFactory.GetPoint()
                    App.LocationSetter.SetLocation(target, New Point(left, App.YCoordinateReader.GetY(pt)))
                Catch ex As Exception
                End Try
            End If
        End If

        ' The totals are refreshed on every call, before any of the column tests below.
        RefreshLabelsForIndex(App.ManifestKeyHolder.GetInt(69924))
        ' VB And does not short-circuit, so the checkbox is read even when the column does not
        ' match. Both must hold for the group box to appear at its fixed point.
        If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(69928) And App.CheckBoxStateReader.IsChecked(AdditionsCheckBox) Then
            App.VisibilitySetter.SetVisible(AutoIncludeGroupBox, App.ManifestKeyHolder.GetInt(69932) <> 0)
            App.LocationSetter.SetLocation(AutoIncludeGroupBox, New Point(App.ManifestKeyHolder.GetInt(69936), App.ManifestKeyHolder.GetInt(69940)))
            App.ControlRepaintHelper.Refresh(ExcelObj)
            App.ControlRefresher2.Refresh(AutoIncludeGroupBox)
        End If

        ' Each Or reads the active cell's column again. Any of six columns, or one row, selects
        ' this branch. Here the sheet flag is set only when EnabledFlagReader reports false, and a
        ' pause and a log entry follow.
        If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(69944) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(69948) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(69952) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(69956) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(69960) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(69964) Or App.RangeRowInfoReader.Read(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(69968) Then
            If Not App.EnabledFlagReader.GetFlag(App.ComObjectAccess.GetObject(App.SheetAccessor.GetWorksheet(ExcelObj))) Then App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetObject(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(69972) <> 0)
            App.ThreadSleepHelper.Sleep(App.ManifestKeyHolder.GetInt(69976))
            App.EventLog.Write(App.ManifestDataHolder.GetString2(58770))
        Else
            ' Any other cell sets the flag to the other ManifestKeyHolder value directly, without
            ' checking EnabledFlagReader first.
            App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetObject(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(69980) <> 0)
        End If

        ' For any of five columns the headers are rewritten and the method returns. The export
        ' test below never runs for those columns.
        If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(69984) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(69988) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(69992) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(69996) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(70000) Then
            WriteSheetHeaders(App.ManifestKeyHolder.GetInt(70004))
            Exit Sub
        End If
        ' The row test becomes 1 or 0 and is compared with a ManifestKeyHolder value: if that
        ' value is 1 the row must match, and if it is 0 the row must not match. The export runs
        ' only when the column also matches.
        If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(70008) And If(App.RangeRowInfoReader.Read(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(70012), 1, 0) = App.ManifestKeyHolder.GetInt(70016) Then
            ExportFixedAssets()
        End If
    End Sub
    ''' <summary>
    ''' Walks rows X and columns Y over ManifestKeyHolder ranges. Each cell is reached through item
    ''' X and member GetString2(49567) with Y. A cell with non-empty text is cleared when its text
    ''' equals GetString2(6934). Otherwise it is parsed with ParseCellValue and written back with a
    ''' number format chosen by _assetMode.
    ''' </summary>
    Private Sub ImportCellValues()
        ' Any exception ends the whole pass and is passed on to the caller. Cells already
        ' processed keep their changes and the rest stay as they were.
        Try
            ' The flag changes only when EnabledFlagReader reports true, the reverse of the check
            ' in OnSheetLoad.
            If App.EnabledFlagReader.GetFlag(App.ComObjectAccess.GetObject(App.SheetAccessor.GetWorksheet(ExcelObj))) Then App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetObject(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(70020) <> 0)
            For X As Integer = App.ManifestKeyHolder.GetInt(70024) To App.ManifestKeyHolder.GetInt(70452) Step App.ManifestKeyHolder.GetInt(70448)
                ' One row value from ManifestKeyHolder is skipped entirely.
                If X <> App.ManifestKeyHolder.GetInt(70028) Then
                    For Y As Integer = App.ManifestKeyHolder.GetInt(70032) To App.ManifestKeyHolder.GetInt(70444) Step App.ManifestKeyHolder.GetInt(70440)
                        ' Each lookup takes an item from the worksheet collection, here a fixed
                        ' ManifestKeyHolder index, and invokes member GetString2(49567) on it
                        ' late-bound with Y. The same sequence is repeated before every read or
                        ' write below, so each step works on a newly fetched object.
                        Dim rowItem As Object = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetItems(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(70036), Missing.Value)
                        Dim memberName As String = App.ManifestDataHolder.GetString2(49567)
                        Dim args As Object() = New Object(App.ManifestKeyHolder.GetInt(70040) - 1) {}
                        args(App.ManifestKeyHolder.GetInt(70044)) = Y
                        Dim copyBack As Boolean() = New Boolean(App.ManifestKeyHolder.GetInt(70048) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(70052)) = App.ManifestKeyHolder.GetInt(70056) <> 0
                        Dim headerCell As Object = App.MemberInvoker2.InvokeSheetMember(rowItem, Nothing, memberName, args, Nothing, Nothing, copyBack)
                        ' The late-bound call may write its arguments back. When copyBack reports
                        ' that it did, Y is reloaded from args, which would move the inner loop.
                        ' The same pattern follows every lookup below.
                        If copyBack(App.ManifestKeyHolder.GetInt(70060)) Then Y = CInt(App.ValueTypeChanger.ChangeType(args(App.ManifestKeyHolder.GetInt(70064)), App.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                        Dim headerEmpty As Boolean = App.ConditionalEqualityChecker.AreEqual(App.MemberInvoker2.InvokeSheetMember(headerCell, Nothing, App.ManifestDataHolder.GetString2(33016), New Object(App.ManifestKeyHolder.GetInt(70068) - 1) {}, Nothing, Nothing, Nothing), Nothing, App.ManifestKeyHolder.GetInt(70072) <> 0)

                        rowItem = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetItems(App.SheetAccessor.GetWorksheet(ExcelObj)), X, Missing.Value)
                        memberName = App.ManifestDataHolder.GetString2(49567)
                        args = New Object(App.ManifestKeyHolder.GetInt(70076) - 1) {}
                        args(App.ManifestKeyHolder.GetInt(70080)) = Y
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(70084) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(70088)) = App.ManifestKeyHolder.GetInt(70092) <> 0
                        Dim textCell As Object = App.MemberInvoker2.InvokeSheetMember(rowItem, Nothing, memberName, args, Nothing, Nothing, copyBack)
                        If copyBack(App.ManifestKeyHolder.GetInt(70096)) Then Y = CInt(App.ValueTypeChanger.ChangeType(args(App.ManifestKeyHolder.GetInt(70100)), App.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))

                        ' Only cells whose value text is non-empty are touched; blank cells stay
                        ' as they are.
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(textCell, Nothing, App.ManifestDataHolder.GetString2(58785), New Object(App.ManifestKeyHolder.GetInt(70104) - 1) {}, Nothing, Nothing, Nothing))), "", App.ManifestKeyHolder.GetInt(70108) <> 0) <> 0 Then
                            rowItem = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetItems(App.SheetAccessor.GetWorksheet(ExcelObj)), X, Missing.Value)
                            memberName = App.ManifestDataHolder.GetString2(49567)
                            args = New Object(App.ManifestKeyHolder.GetInt(70112) - 1) {}
                            args(App.ManifestKeyHolder.GetInt(70116)) = Y
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(70120) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(70124)) = App.ManifestKeyHolder.GetInt(70128) <> 0
                            Dim checkCell As Object = App.MemberInvoker2.InvokeSheetMember(rowItem, Nothing, memberName, args, Nothing, Nothing, copyBack)
                            If copyBack(App.ManifestKeyHolder.GetInt(70132)) Then Y = CInt(App.ValueTypeChanger.ChangeType(args(App.ManifestKeyHolder.GetInt(70136)), App.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))

                            ' The same cell is fetched again and its text is compared with
                            ' GetString2(6934). A match clears the cell, and any other text is
                            ' re-parsed in the Else branch.
                            If App.StringComparer.CompareString(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(checkCell, Nothing, App.ManifestDataHolder.GetString2(58785), New Object(App.ManifestKeyHolder.GetInt(70140) - 1) {}, Nothing, Nothing, Nothing))), App.ManifestDataHolder.GetString2(6934), App.ManifestKeyHolder.GetInt(70144) <> 0) = 0 Then
                                rowItem = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetItems(App.SheetAccessor.GetWorksheet(ExcelObj)), X, Missing.Value)
                                memberName = App.ManifestDataHolder.GetString2(49567)
                                args = New Object(App.ManifestKeyHolder.GetInt(70148) - 1) {}
                                args(App.ManifestKeyHolder.GetInt(70152)) = Y
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(70156) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(70160)) = App.ManifestKeyHolder.GetInt(70164) <> 0
                                Dim clearCell As Object = App.MemberInvoker2.InvokeSheetMember(rowItem, Nothing, memberName, args, Nothing, Nothing, copyBack)
                                If copyBack(App.ManifestKeyHolder.GetInt(70168)) Then Y = CInt(App.ValueTypeChanger.ChangeType(args(App.ManifestKeyHolder.GetInt(70172)), App.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                Dim valueName As String = App.ManifestDataHolder.GetString2(33016)
                                Dim clearArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(70176) - 1) {}
                                clearArgs(App.ManifestKeyHolder.GetInt(70180)) = ""
                                ' Member GetString2(33016) is set to the empty string, and the
                                ' cell's format is not touched in this branch.
                                App.LateComplexSetter.SetMember(clearCell, Nothing, valueName, clearArgs, Nothing, Nothing, App.ManifestKeyHolder.GetInt(70184) <> 0, App.ManifestKeyHolder.GetInt(70188) <> 0)
                            Else
                                Dim amount As Double
                                ' _assetMode chooses the number format: either of two
                                ' ManifestKeyHolder modes uses GetString2(58269), and any other
                                ' mode uses GetString2(58274). Both branches then take the same
                                ' steps with their format string.
                                If _assetMode = App.ManifestKeyHolder.GetInt(70192) Or _assetMode = App.ManifestKeyHolder.GetInt(70196) Then
                                    rowItem = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetItems(App.SheetAccessor.GetWorksheet(ExcelObj)), X, Missing.Value)
                                    memberName = App.ManifestDataHolder.GetString2(49567)
                                    args = New Object(App.ManifestKeyHolder.GetInt(70200) - 1) {}
                                    args(App.ManifestKeyHolder.GetInt(70204)) = Y
                                    copyBack = New Boolean(App.ManifestKeyHolder.GetInt(70208) - 1) {}
                                    copyBack(App.ManifestKeyHolder.GetInt(70212)) = App.ManifestKeyHolder.GetInt(70216) <> 0
                                    Dim formatCell As Object = App.MemberInvoker2.InvokeSheetMember(rowItem, Nothing, memberName, args, Nothing, Nothing, copyBack)
                                    If copyBack(App.ManifestKeyHolder.GetInt(70220)) Then Y = CInt(App.ValueTypeChanger.ChangeType(args(App.ManifestKeyHolder.GetInt(70224)), App.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    Dim formatName As String = App.ManifestDataHolder.GetString2(58794)
                                    Dim formatArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(70228) - 1) {}
                                    formatArgs(App.ManifestKeyHolder.GetInt(70232)) = App.ManifestDataHolder.GetString2(58269)
                                    ' The format member is set before the value, so the cell's
                                    ' format and the text written next use the same format string.
                                    App.LateComplexSetter.SetMember(formatCell, Nothing, formatName, formatArgs, Nothing, Nothing, App.ManifestKeyHolder.GetInt(70236) <> 0, App.ManifestKeyHolder.GetInt(70240) <> 0)

                                    rowItem = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetItems(App.SheetAccessor.GetWorksheet(ExcelObj)), X, Missing.Value)
                                    memberName = App.ManifestDataHolder.GetString2(49567)
                                    args = New Object(App.ManifestKeyHolder.GetInt(70244) - 1) {}
                                    args(App.ManifestKeyHolder.GetInt(70248)) = Y
                                    copyBack = New Boolean(App.ManifestKeyHolder.GetInt(70252) - 1) {}
                                    copyBack(App.ManifestKeyHolder.GetInt(70256)) = App.ManifestKeyHolder.GetInt(70260) <> 0
                                    Dim targetCell As Object = App.MemberInvoker2.InvokeSheetMember(rowItem, Nothing, memberName, args, Nothing, Nothing, copyBack)
                                    If copyBack(App.ManifestKeyHolder.GetInt(70264)) Then Y = CInt(App.ValueTypeChanger.ChangeType(args(App.ManifestKeyHolder.GetInt(70268)), App.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    Dim valueName As String = App.ManifestDataHolder.GetString2(33016)
                                    Dim valueArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(70272) - 1) {}
                                    ' valueArgs is filled only after the source cell is read, so
                                    ' both the target and the source are looked up before the
                                    ' value is computed.
                                    Dim valueIndex As Integer = App.ManifestKeyHolder.GetInt(70276)

                                    rowItem = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetItems(App.SheetAccessor.GetWorksheet(ExcelObj)), X, Missing.Value)
                                    memberName = App.ManifestDataHolder.GetString2(49567)
                                    args = New Object(App.ManifestKeyHolder.GetInt(70280) - 1) {}
                                    args(App.ManifestKeyHolder.GetInt(70284)) = Y
                                    copyBack = New Boolean(App.ManifestKeyHolder.GetInt(70288) - 1) {}
                                    copyBack(App.ManifestKeyHolder.GetInt(70292)) = App.ManifestKeyHolder.GetInt(70296) <> 0
                                    Dim sourceCell As Object = App.MemberInvoker2.InvokeSheetMember(rowItem, Nothing, memberName, args, Nothing, Nothing, copyBack)
                                    If copyBack(App.ManifestKeyHolder.GetInt(70300)) Then Y = CInt(App.ValueTypeChanger.ChangeType(args(App.ManifestKeyHolder.GetInt(70304)), App.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    ' The amount comes from the same row X and column Y, so each
                                    ' cell is rewritten in place with its own parsed value. For
                                    ' example, text that ParseCellValue reads as 1500 is written
                                    ' back as 1500 formatted with GetString2(58269).
                                    amount = ParseCellValue(App.StringConverter.ToText(App.MemberInvoker2.InvokeSheetMember(sourceCell, Nothing, App.ManifestDataHolder.GetString2(33016), New Object(App.ManifestKeyHolder.GetInt(70308) - 1) {}, Nothing, Nothing, Nothing)))
                                    valueArgs(valueIndex) = App.NumberFormatter.Format(amount, App.ManifestDataHolder.GetString2(58269))
                                    App.LateComplexSetter.SetMember(targetCell, Nothing, valueName, valueArgs, Nothing, Nothing, App.ManifestKeyHolder.GetInt(70312) <> 0, App.ManifestKeyHolder.GetInt(70316) <> 0)
                                Else
                                    rowItem = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetItems(App.SheetAccessor.GetWorksheet(ExcelObj)), X, Missing.Value)
                                    memberName = App.ManifestDataHolder.GetString2(49567)
                                    args = New Object(App.ManifestKeyHolder.GetInt(70320) - 1) {}
                                    args(App.ManifestKeyHolder.GetInt(70324)) = Y
                                    copyBack = New Boolean(App.ManifestKeyHolder.GetInt(70328) - 1) {}
                                    copyBack(App.ManifestKeyHolder.GetInt(70332)) = App.ManifestKeyHolder.GetInt(70336) <> 0
                                    Dim formatCell As Object = App.MemberInvoker2.InvokeSheetMember(rowItem, Nothing, memberName, args, Nothing, Nothing, copyBack)
                                    If copyBack(App.ManifestKeyHolder.GetInt(70340)) Then Y = CInt(App.ValueTypeChanger.ChangeType(args(App.ManifestKeyHolder.GetInt(70344)), App.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    Dim formatName As String = App.ManifestDataHolder.GetString2(58794)
                                    Dim formatArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(70348) - 1) {}
                                    formatArgs(App.ManifestKeyHolder.GetInt(70352)) = App.ManifestDataHolder.GetString2(58274)
                                    App.LateComplexSetter.SetMember(formatCell, Nothing, formatName, formatArgs, Nothing, Nothing, App.ManifestKeyHolder.GetInt(70356) <> 0, App.ManifestKeyHolder.GetInt(70360) <> 0)

                                    rowItem = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetItems(App.SheetAccessor.GetWorksheet(ExcelObj)), X, Missing.Value)
                                    memberName = App.ManifestDataHolder.GetString2(49567)
                                    args = New Object(App.ManifestKeyHolder.GetInt(70364) - 1) {}
                                    args(App.ManifestKeyHolder.GetInt(70368)) = Y
                                    copyBack = New Boolean(App.ManifestKeyHolder.GetInt(70372) - 1) {}
                                    copyBack(App.ManifestKeyHolder.GetInt(70376)) = App.ManifestKeyHolder.GetInt(70380) <> 0
                                    Dim targetCell As Object = App.MemberInvoker2.InvokeSheetMember(rowItem, Nothing, memberName, args, Nothing, Nothing, copyBack)
                                    If copyBack(App.ManifestKeyHolder.GetInt(70384)) Then Y = CInt(App.ValueTypeChanger.ChangeType(args(App.ManifestKeyHolder.GetInt(70388)), App.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    Dim valueName As String = App.ManifestDataHolder.GetString2(33016)
                                    Dim valueArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(70392) - 1) {}
                                    Dim valueIndex As Integer = App.ManifestKeyHolder.GetInt(70396)

                                    rowItem = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetItems(App.SheetAccessor.GetWorksheet(ExcelObj)), X, Missing.Value)
                                    memberName = App.ManifestDataHolder.GetString2(49567)
                                    args = New Object(App.ManifestKeyHolder.GetInt(70400) - 1) {}
                                    args(App.ManifestKeyHolder.GetInt(70404)) = Y
                                    copyBack = New Boolean(App.ManifestKeyHolder.GetInt(70408) - 1) {}
                                    copyBack(App.ManifestKeyHolder.GetInt(70412)) = App.ManifestKeyHolder.GetInt(70416) <> 0
                                    Dim sourceCell As Object = App.MemberInvoker2.InvokeSheetMember(rowItem, Nothing, memberName, args, Nothing, Nothing, copyBack)
                                    If copyBack(App.ManifestKeyHolder.GetInt(70420)) Then Y = CInt(App.ValueTypeChanger.ChangeType(args(App.ManifestKeyHolder.GetInt(70424)), App.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    amount = ParseCellValue(App.StringConverter.ToText(App.MemberInvoker2.InvokeSheetMember(sourceCell, Nothing, App.ManifestDataHolder.GetString2(33016), New Object(App.ManifestKeyHolder.GetInt(70428) - 1) {}, Nothing, Nothing, Nothing)))
                                    valueArgs(valueIndex) = App.NumberFormatter.Format(amount, App.ManifestDataHolder.GetString2(58274))
                                    App.LateComplexSetter.SetMember(targetCell, Nothing, valueName, valueArgs, Nothing, Nothing, App.ManifestKeyHolder.GetInt(70432) <> 0, App.ManifestKeyHolder.GetInt(70436) <> 0)
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            ' Throw with no operand rethrows the same exception with its stack trace, and
            ' OnCommandExecute shows its message.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Acts only on one command id from ManifestKeyHolder. Unless AdditionsCheckBox is checked, it
    ''' first empties column GetString2(3173) row by row and then runs the import sequence.
    ''' </summary>
    Private Sub OnCommandExecute(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_CommandExecuteEvent) Handles ExcelObj.CommandExecute
        If App.ConditionalEqualityChecker.AreEqual(e.command, App.ManifestKeyHolder.GetInt(70456), App.ManifestKeyHolder.GetInt(70460) <> 0) Then
            If Not App.CheckBoxStateReader.IsChecked(AdditionsCheckBox) Then
                ' Rows are cleared in order, and the loop stops at the first row whose key cell
                ' GetString2(43469) is empty after cleaning and normalizing. That row and those
                ' below it keep their values. If no key cell in range is empty, every row is
                ' cleared.
                For X As Integer = App.ManifestKeyHolder.GetInt(70464) To App.ManifestKeyHolder.GetInt(70476) Step App.ManifestKeyHolder.GetInt(70472)
                    If App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextConverter.Normalize(App.SessionState.Clean(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(X)), Missing.Value), Missing.Value)))), "", App.ManifestKeyHolder.GetInt(70468) <> 0) = 0 Then
                        Exit For
                    End If
                    App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(3173), App.IndexFormatter.ToText(X)), Missing.Value), Missing.Value, "")
                Next
            End If
            ' Values are normalized first, then headers are rewritten, then sheets are formatted.
            ' All three run whether or not any column was cleared. A failure in the first is shown
            ' and the other two are skipped.
            Try
                ImportCellValues()
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message)
                Exit Sub
            End Try
            WriteSheetHeaders(App.ManifestKeyHolder.GetInt(70480))
            FormatSheets()
        End If
    End Sub
    ''' <summary>
    ''' Forwards to HandleSpreadsheetKeyDown with Nothing as the event arguments, so that handler
    ''' gets no key data on this path.
    ''' </summary>
    Private Sub OnSheetEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        HandleSpreadsheetKeyDown(sender, Nothing)
    End Sub
    ''' <summary>
    ''' Runs when an edit ends. In a column strictly between two ManifestKeyHolder bounds, the typed
    ''' value is replaced by ParseCellValue's result before the sheet stores it; bounds of 2 and 6,
    ''' for example, would admit columns 3 to 5. In one further column, edits are blanked on rows
    ''' whose key cell fails the allowed-value test for the current _assetKey. Exceptions are
    ''' swallowed, so a failed parse leaves the typed value as it was.
    ''' </summary>
    Private Sub HandleEndEdit(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_EndEditEvent) Handles ExcelObj.EndEdit
        Try
            If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) > App.ManifestKeyHolder.GetInt(70484) And App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) < App.ManifestKeyHolder.GetInt(70488) Then
                Dim amount As Double
                If _assetMode = App.ManifestKeyHolder.GetInt(70492) Or _assetMode = App.ManifestKeyHolder.GetInt(70496) Then
                    ' Writing through the ByRef final value changes what the spreadsheet commits,
                    ' so the cell holds the Double and not the typed text. Both branches take the
                    ' same steps.
                    Dim finalValue As OWC11.[ByRef] = e.finalValue
                    amount = ParseCellValue(App.StringConverter.ToText(App.EditValueCopier.GetValue(e.finalValue)))
                    App.ByRefSetter.SetValue(finalValue, App.DoubleBoxer.Box(amount))
                Else
                    Dim finalValue As OWC11.[ByRef] = e.finalValue
                    amount = ParseCellValue(App.StringConverter.ToText(App.EditValueCopier.GetValue(e.finalValue)))
                    App.ByRefSetter.SetValue(finalValue, App.DoubleBoxer.Box(amount))
                End If
                ' The sheet is updated before the totals are recomputed, so RefreshLabelsForIndex
                ' reads the committed number.
                App.SpreadsheetRefresher.Update(ExcelObj)
                RefreshLabelsForIndex(App.ManifestKeyHolder.GetInt(70500))
            End If

            ' The same column-and-row test as in OnSheetLoad: the row match becomes 1 or 0 and is
            ' compared with a ManifestKeyHolder value.
            If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(70504) And If(App.RangeRowInfoReader.Read(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(70508), 1, 0) = App.ManifestKeyHolder.GetInt(70512) Then
                Dim activeCell As OWC11.Range = App.ActiveRangeGetter.GetActiveCell(ExcelObj)
                Dim t3 As Integer
                Dim rowAbsolute As Object = Missing.Value
                Dim columnAbsolute As Object = Missing.Value
                Dim referenceStyle As Integer = App.ManifestKeyHolder.GetInt(70516)
                Dim external As Object = Missing.Value
                Dim relativeTo As Object = Missing.Value
                ' The active cell's address is read twice, with different ManifestKeyHolder
                ' reference styles. All four optional arguments are Missing.Value in both calls,
                ' so their different order in the second call has no effect.
                Dim address As String = App.RangeAddressReader.GetAddress(activeCell, rowAbsolute, columnAbsolute, CType(referenceStyle, OWC11.XlReferenceStyle), external, relativeTo)
                Dim activeCell2 As OWC11.Range = App.ActiveRangeGetter.GetActiveCell(ExcelObj)
                relativeTo = Missing.Value
                external = Missing.Value
                Dim referenceStyle2 As Integer = App.ManifestKeyHolder.GetInt(70520)
                columnAbsolute = Missing.Value
                rowAbsolute = Missing.Value
                Dim tx As String = App.StringSlicer.Substring(App.RangeAddressReader.GetAddress(activeCell2, relativeTo, external, CType(referenceStyle2, OWC11.XlReferenceStyle), columnAbsolute, rowAbsolute), App.ManifestKeyHolder.GetInt(70524))
                ' t3 is the number parsed from the address text, starting a ManifestKeyHolder
                ' offset past the first GetString2(58819). It becomes the row of the key cell read
                ' below.
                t3 = App.CodeConverter.ToInt(App.StringSlicer.Substring(tx, App.CharIndexFinder.IndexOf(tx, App.ManifestDataHolder.GetString2(58819)) + App.ManifestKeyHolder.GetInt(70528)))
                ' For the first _assetKey, the edit stays only if the row's key cell matches one
                ' of three strings, judged by ManifestKeyHolder comparison results; otherwise the
                ' final value becomes empty. The second _assetKey applies the same rule with two
                ' strings, and any other key leaves the edit alone. Or does not short-circuit, so
                ' every comparison reads the key cell again.
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(_assetKey), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(42074)), App.ManifestKeyHolder.GetInt(70532) <> 0) = 0 Then
                    If Not (App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RangeContentReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexBoxer.Box(t3)), Missing.Value))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(62287)), App.ManifestKeyHolder.GetInt(70536) <> 0) = App.ManifestKeyHolder.GetInt(70540) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RangeContentReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexBoxer.Box(t3)), Missing.Value))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(62378)), App.ManifestKeyHolder.GetInt(70544) <> 0) = App.ManifestKeyHolder.GetInt(70548) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RangeContentReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexBoxer.Box(t3)), Missing.Value))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(62449)), App.ManifestKeyHolder.GetInt(70552) <> 0) = App.ManifestKeyHolder.GetInt(70556)) Then
                        App.ByRefSetter.SetValue(e.finalValue, "")
                    End If
                ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(_assetKey), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(42126)), App.ManifestKeyHolder.GetInt(70560) <> 0) = 0 Then
                    If Not (App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RangeContentReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexBoxer.Box(t3)), Missing.Value))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(44563)), App.ManifestKeyHolder.GetInt(70564) <> 0) = App.ManifestKeyHolder.GetInt(70568) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RangeContentReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexBoxer.Box(t3)), Missing.Value))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(44668)), App.ManifestKeyHolder.GetInt(70572) <> 0) = App.ManifestKeyHolder.GetInt(70576)) Then
                        App.ByRefSetter.SetValue(e.finalValue, "")
                    End If
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub
    Private Sub OnNoOpEvent(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Ignores one key code in one column entirely. For six key codes it refreshes the totals and
    ''' headers, then rewrites the active cell with ParseCellValue's result if the cell is inside a
    ''' column and row window. Another key code in either of two columns sets the sheet flag.
    ''' Exceptions are swallowed.
    ''' </summary>
    Private Sub OnKeyDown(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_KeyDownEvent) Handles ExcelObj.KeyDown
        If Not (App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(70580) And e.keyCode = App.ManifestKeyHolder.GetInt(70584)) Then
            Try
                If e.keyCode = App.ManifestKeyHolder.GetInt(70588) Or e.keyCode = App.ManifestKeyHolder.GetInt(70592) Or e.keyCode = App.ManifestKeyHolder.GetInt(70596) Or e.keyCode = App.ManifestKeyHolder.GetInt(70600) Or e.keyCode = App.ManifestKeyHolder.GetInt(70604) Or e.keyCode = App.ManifestKeyHolder.GetInt(70608) Then
                    RefreshLabelsForIndex(App.ManifestKeyHolder.GetInt(70612))
                    WriteSheetHeaders(App.ManifestKeyHolder.GetInt(70616))
                    ' The column is bounded strictly on both sides, and the row only from below.
                    ' CLng(...) And &HFFFFFFFF treats the comparison result as unsigned, so -1
                    ' becomes 4294967295. Against a limit of 0, for example, both -1 and 1 pass,
                    ' and only text equal to the empty string fails.
                    If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) > App.ManifestKeyHolder.GetInt(70620) And App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) < App.ManifestKeyHolder.GetInt(70624) And App.RangeRowInfoReader.Read(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) > App.ManifestKeyHolder.GetInt(70628) And (CLng(App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.RangeValueReader.GetValue(App.ActiveRangeGetter.GetActiveCell(ExcelObj), Missing.Value))), "", App.ManifestKeyHolder.GetInt(70632) <> 0)) And &HFFFFFFFFL) > (CLng(App.ManifestKeyHolder.GetInt(70636)) And &HFFFFFFFFL) Then
                        App.RangeWriter.SetCellValue(App.ActiveRangeGetter.GetActiveCell(ExcelObj), Missing.Value, ParseCellValue(App.StringConverter.ToText(App.RangeValueReader.GetValue(App.ActiveRangeGetter.GetActiveCell(ExcelObj), Missing.Value))))
                    End If
                End If
                ' Checked separately from the six-key block, so both can run on one key press if
                ' the codes coincide.
                If e.keyCode = App.ManifestKeyHolder.GetInt(70640) And (App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(70644) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(70648)) Then
                    App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetObject(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(70652) <> 0)
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
End Class
