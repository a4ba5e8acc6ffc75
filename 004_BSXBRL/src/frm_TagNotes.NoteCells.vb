' Loads note entries for the node selected in CalendarTree and formats matching cells in the
' AxSpreadsheet1 worksheet through late-bound member calls. LoadNotes reads two tables from
' TagData. For each non-empty string read from a DataTable held in the node's cells, it adds the
' string to _itemList and passes it to FormatSpreadsheetRow. Each formatting method decodes a row
' index and two column numbers from its string argument with the three ParseNumber helpers. It
' then resolves a range on that row of the active sheet and sets members on the row and on a
' sub-object of the range. All four formatting methods catch and discard every exception, so a bad
' string or a failed call leaves the sheet partly formatted with no signal to the caller.
Partial Public Class frm_TagNotes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds _itemList, runs the same filter-and-iterate pass twice (once per TagData table) and
    ''' then focuses the spreadsheet. In each pass, the filtered TagData rows only decide whether
    ''' the pass runs. The rows it walks come from a DataTable read out of the current node's cells.
    ''' </summary>
    Private Sub LoadNotes()
        ' li and lic are scoped to the whole method, so after each loop they hold the last value
        ' read, even one that the emptiness test skipped.
        Dim li As String = ""
        Dim lic As String = ""

        ' A fresh list replaces any earlier one, so calling LoadNotes again for another node does
        ' not carry over entries from the previous node.
        _itemList = App.ListFactory.CreateStyle()
        ' The filter key is read from the current node's cells with a one-slot index array and
        ' converted by KeyConverter. BuildFilter then combines it with a column name from the
        ' manifest.
        Dim dti As DataTable = App.TableAccess.GetTable(App.DataSetAccessor.GetTables(TagData), App.EnumLookup.GetInt(333036))
        Dim filterColumn As String = App.ManifestDataHolder.GetString2(43199)
        Dim filterCells As Object = App.NodeAccessor.GetCells(CalendarTree.CurrentNode)
        ' VB array bounds are upper indexes, so New Object(n - 1) yields exactly n slots. Only the
        ' slot at the looked-up index is filled; any others stay Nothing.
        Dim filterArgs As Object() = New Object(App.EnumLookup.GetInt(333040) - 1) {}
        filterArgs(App.EnumLookup.GetInt(333044)) = App.EnumLookup.GetInt(333048)

        ' The pass runs only when the count of matching rows exceeds the looked-up threshold.
        ' LoadNotes has no Try, so an exception from the lookup, filter or cast propagates to its
        ' caller.
        If App.RowSelector2.Select(dti, App.FilterBuilder.BuildFilter(filterColumn, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(filterCells, filterArgs, Nothing)))).Length > App.EnumLookup.GetInt(333052) Then
            Dim rowCells As Object = App.NodeAccessor.GetCells(CalendarTree.CurrentNode)
            Dim rowArgs As Object() = New Object(App.EnumLookup.GetInt(333056) - 1) {}
            rowArgs(App.EnumLookup.GetInt(333060)) = App.EnumLookup.GetInt(333064)
            ' CType throws InvalidCastException if the node cell holds something other than a
            ' DataTable.
            For Each row As DataRow In App.RowCollectionProvider.GetRows(CType(App.LateIndexReader.InvokeGet(rowCells, rowArgs, Nothing), DataTable))
                ' Each field goes through the same chain: raw column value, unwrapped, cleaned by
                ' SessionState, then converted to String.
                li = App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(297277)))))
                Dim tnoAr As String = App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(296138)))))
                ' A non-zero result from comparing with the empty string means the value is
                ' non-empty, and only then is it listed and formatted.
                If App.StringComparer.CompareString(li, "", App.EnumLookup.GetInt(333068) <> 0) <> 0 Then
                    Dim index As Integer
                    index = App.ListIndexer.Add(_itemList, li)
                    ' The note string itself is what FormatSpreadsheetRow parses for row and
                    ' column numbers, so the entry's position in _itemList has no effect on which
                    ' cells are formatted.
                    FormatSpreadsheetRow(li)
                End If
            Next
        End If

        ' The second pass repeats the first against another TagData table with the same filter
        ' column and node key. Its entries are appended to the same _itemList after those from the
        ' first pass.
        Dim tfxgh As DataTable = App.TableAccess.GetTable(App.DataSetAccessor.GetTables(TagData), App.EnumLookup.GetInt(333072))
        Dim filterColumn2 As String = App.ManifestDataHolder.GetString2(43199)
        Dim filterCells2 As Object = App.NodeAccessor.GetCells(CalendarTree.CurrentNode)
        Dim filterArgs2 As Object() = New Object(App.EnumLookup.GetInt(333076) - 1) {}
        filterArgs2(App.EnumLookup.GetInt(333080)) = App.EnumLookup.GetInt(333084)

        If App.RowSelector2.Select(tfxgh, App.FilterBuilder.BuildFilter(filterColumn2, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(filterCells2, filterArgs2, Nothing)))).Length > App.EnumLookup.GetInt(333088) Then
            Dim rowCells2 As Object = App.NodeAccessor.GetCells(CalendarTree.CurrentNode)
            Dim rowArgs2 As Object() = New Object(App.EnumLookup.GetInt(333092) - 1) {}
            rowArgs2(App.EnumLookup.GetInt(333096)) = App.EnumLookup.GetInt(333100)
            ' This pass reads the node cell through its own index array. Which DataTable it walks
            ' therefore depends on the slot that lookup selects.
            For Each row As DataRow In App.RowCollectionProvider.GetRows(CType(App.LateIndexReader.InvokeGet(rowCells2, rowArgs2, Nothing), DataTable))
                lic = App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(297277)))))
                Dim tnoAr As String = App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(296138)))))
                If App.StringComparer.CompareString(lic, "", App.EnumLookup.GetInt(333104) <> 0) <> 0 Then
                    Dim index As Integer
                    index = App.ListIndexer.Add(_itemList, lic)
                    FormatSpreadsheetRow(lic)
                End If
            Next
        End If

        ' Focus moves to the spreadsheet only after both passes have formatted their rows.
        Dim result As Boolean = App.ControlFocuser.Focus(AxSpreadsheet1)
    End Sub

    ''' <summary>
    ''' Formats one cell range on a row of the active sheet. It sets a row-level Boolean member
    ''' before and again after setting a member on the range's font object. Unlike WriteNoteRow, it
    ''' first checks all three parsed numbers against looked-up lower bounds.
    ''' </summary>
    Private Sub WriteNoteCells(ByVal e As String)
        ' Any exception from parsing or from the spreadsheet calls is discarded. Changes already
        ' applied stay in place, and the caller cannot tell that anything failed.
        Try
            Dim rowIndex As Integer = ParseNumberAfterMarker(e)
            Dim startCol As Integer = ParseNumberBeforeMarker(e)
            Dim endCol As Integer = ParseNumberBetweenMarkers(e)
            ' Each side is widened to Long and masked with &HFFFFFFFF, which makes the comparison
            ' unsigned 32-bit. For example, a parsed -1 becomes 4294967295 and passes any bound,
            ' while 0 fails a bound of 0. VB And does not short-circuit, so all three comparisons
            ' are evaluated.
            If (CLng(rowIndex) And &HFFFFFFFFL) > (CLng(App.EnumLookup.GetInt(333108)) And &HFFFFFFFFL) And (CLng(startCol) And &HFFFFFFFFL) > (CLng(App.EnumLookup.GetInt(333112)) And &HFFFFFFFFL) And (CLng(endCol) And &HFFFFFFFFL) > (CLng(App.EnumLookup.GetInt(333116)) And &HFFFFFFFFL) Then
                ' Reads a member of the row object with an empty argument array of the looked-up
                ' length. It then assigns a Boolean to a member of the result through the
                ' late-bound setter.
                Dim alignTarget As Object = App.MemberInvoker2.InvokeSheetMember(App.SheetRowGetter.GetRow(App.SpreadsheetSheetGetter.GetActiveSheet(AxSpreadsheet1), rowIndex), Nothing, App.ManifestDataHolder.GetString2(295712), New Object(App.EnumLookup.GetInt(333120) - 1) {}, Nothing, Nothing, Nothing)
                Dim alignMember As String = App.ManifestDataHolder.GetString2(295733)
                Dim alignArgs As Object() = New Object(App.EnumLookup.GetInt(333124) - 1) {}
                alignArgs(App.EnumLookup.GetInt(333128)) = App.EnumLookup.GetInt(333132) <> 0
                App.LateComplexSetter.SetMember(alignTarget, Nothing, alignMember, alignArgs, Nothing, Nothing, App.EnumLookup.GetInt(333136) <> 0, App.EnumLookup.GetInt(333140) <> 0)

                ' The range is obtained by calling a member on the row object with startCol and
                ' endCol as its two arguments.
                Dim sheetRow As Object = App.SheetRowGetter.GetRow(App.SpreadsheetSheetGetter.GetActiveSheet(AxSpreadsheet1), rowIndex)
                Dim cellsMember As String = App.ManifestDataHolder.GetString2(295701)
                Dim cellArgs As Object() = New Object(App.EnumLookup.GetInt(333144) - 1) {}
                cellArgs(App.EnumLookup.GetInt(333148)) = startCol
                cellArgs(App.EnumLookup.GetInt(333152)) = endCol
                ' copyBack travels with the arguments so the late-bound call can report which
                ' arguments it wrote back. Its flags are set before the call and read afterwards.
                Dim copyBack As Boolean() = New Boolean(App.EnumLookup.GetInt(333156) - 1) {}
                copyBack(App.EnumLookup.GetInt(333160)) = App.EnumLookup.GetInt(333164) <> 0
                copyBack(App.EnumLookup.GetInt(333168)) = App.EnumLookup.GetInt(333172) <> 0
                Dim range As Object = App.MemberInvoker2.InvokeSheetMember(sheetRow, Nothing, cellsMember, cellArgs, Nothing, Nothing, copyBack)
                ' Where a flag came back True, the matching cellArgs slot is unwrapped, converted
                ' to Integer and replaces the local. Otherwise the parsed value stays.
                If copyBack(App.EnumLookup.GetInt(333176)) Then
                    startCol = CInt(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(cellArgs(App.EnumLookup.GetInt(333180))), App.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                End If
                If copyBack(App.EnumLookup.GetInt(333184)) Then
                    endCol = CInt(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(cellArgs(App.EnumLookup.GetInt(333188))), App.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                End If

                ' Gets a sub-object of the range and sets one of its members to a looked-up
                ' integer. FormatSpreadsheetRow and WriteNoteRow set the same member the same way,
                ' while WriteNoteCellsFormatted sets a color on a different member.
                Dim font As Object = App.MemberInvoker2.InvokeSheetMember(range, Nothing, App.ManifestDataHolder.GetString2(297320), New Object(App.EnumLookup.GetInt(333192) - 1) {}, Nothing, Nothing, Nothing)
                Dim fontMember As String = App.ManifestDataHolder.GetString2(297337)
                Dim fontArgs As Object() = New Object(App.EnumLookup.GetInt(333196) - 1) {}
                fontArgs(App.EnumLookup.GetInt(333200)) = App.EnumLookup.GetInt(333204)
                App.LateComplexSetter.SetMember(font, Nothing, fontMember, fontArgs, Nothing, Nothing, App.EnumLookup.GetInt(333208) <> 0, App.EnumLookup.GetInt(333212) <> 0)

                ' The row-level Boolean is written again after the font change, with its own
                ' looked-up value. The row ends in whatever state this second assignment sets.
                Dim alignTarget2 As Object = App.MemberInvoker2.InvokeSheetMember(App.SheetRowGetter.GetRow(App.SpreadsheetSheetGetter.GetActiveSheet(AxSpreadsheet1), rowIndex), Nothing, App.ManifestDataHolder.GetString2(295712), New Object(App.EnumLookup.GetInt(333216) - 1) {}, Nothing, Nothing, Nothing)
                Dim alignMember2 As String = App.ManifestDataHolder.GetString2(295733)
                Dim alignArgs2 As Object() = New Object(App.EnumLookup.GetInt(333220) - 1) {}
                alignArgs2(App.EnumLookup.GetInt(333224)) = App.EnumLookup.GetInt(333228) <> 0
                App.LateComplexSetter.SetMember(alignTarget2, Nothing, alignMember2, alignArgs2, Nothing, Nothing, App.EnumLookup.GetInt(333232) <> 0, App.EnumLookup.GetInt(333236) <> 0)
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same sequence as WriteNoteCells, including the unsigned bound check and the
    ''' catch-all. The font step differs: it assigns a color instead of an integer.
    ''' </summary>
    Private Sub WriteNoteCellsFormatted(ByVal e As String)
        Try

            Dim rowIndex As Integer = ParseNumberAfterMarker(e)
            Dim startCol As Integer = ParseNumberBeforeMarker(e)
            Dim endCol As Integer = ParseNumberBetweenMarkers(e)
            ' This guard uses its own looked-up bounds, so it can accept or reject different
            ' numbers than WriteNoteCells for the same string.
            If (CLng(rowIndex) And &HFFFFFFFFL) > (CLng(App.EnumLookup.GetInt(333240)) And &HFFFFFFFFL) And (CLng(startCol) And &HFFFFFFFFL) > (CLng(App.EnumLookup.GetInt(333244)) And &HFFFFFFFFL) And (CLng(endCol) And &HFFFFFFFFL) > (CLng(App.EnumLookup.GetInt(333248)) And &HFFFFFFFFL) Then
                Dim alignTarget As Object = App.MemberInvoker2.InvokeSheetMember(App.SheetRowGetter.GetRow(App.SpreadsheetSheetGetter.GetActiveSheet(AxSpreadsheet1), rowIndex), Nothing, App.ManifestDataHolder.GetString2(295712), New Object(App.EnumLookup.GetInt(333252) - 1) {}, Nothing, Nothing, Nothing)
                Dim alignMember As String = App.ManifestDataHolder.GetString2(295733)
                Dim alignArgs As Object() = New Object(App.EnumLookup.GetInt(333256) - 1) {}
                alignArgs(App.EnumLookup.GetInt(333260)) = App.EnumLookup.GetInt(333264) <> 0
                App.LateComplexSetter.SetMember(alignTarget, Nothing, alignMember, alignArgs, Nothing, Nothing, App.EnumLookup.GetInt(333268) <> 0, App.EnumLookup.GetInt(333272) <> 0)

                Dim sheetRow As Object = App.SheetRowGetter.GetRow(App.SpreadsheetSheetGetter.GetActiveSheet(AxSpreadsheet1), rowIndex)
                Dim cellsMember As String = App.ManifestDataHolder.GetString2(295701)
                Dim cellArgs As Object() = New Object(App.EnumLookup.GetInt(333276) - 1) {}
                cellArgs(App.EnumLookup.GetInt(333280)) = startCol
                cellArgs(App.EnumLookup.GetInt(333284)) = endCol
                Dim copyBack As Boolean() = New Boolean(App.EnumLookup.GetInt(333288) - 1) {}
                copyBack(App.EnumLookup.GetInt(333292)) = App.EnumLookup.GetInt(333296) <> 0
                copyBack(App.EnumLookup.GetInt(333300)) = App.EnumLookup.GetInt(333304) <> 0
                Dim range As Object = App.MemberInvoker2.InvokeSheetMember(sheetRow, Nothing, cellsMember, cellArgs, Nothing, Nothing, copyBack)
                If copyBack(App.EnumLookup.GetInt(333308)) Then
                    startCol = CInt(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(cellArgs(App.EnumLookup.GetInt(333312))), App.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                End If
                If copyBack(App.EnumLookup.GetInt(333316)) Then
                    endCol = CInt(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(cellArgs(App.EnumLookup.GetInt(333320))), App.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                End If

                Dim font As Object = App.MemberInvoker2.InvokeSheetMember(range, Nothing, App.ManifestDataHolder.GetString2(297320), New Object(App.EnumLookup.GetInt(333324) - 1) {}, Nothing, Nothing, Nothing)
                Dim fontMember As String = App.ManifestDataHolder.GetString2(69248)
                Dim fontArgs As Object() = New Object(App.EnumLookup.GetInt(333328) - 1) {}
                ' The color is built from three looked-up components by ColorFactory4.FromRgb. It
                ' goes to a different font member than the one WriteNoteCells sets.
                fontArgs(App.EnumLookup.GetInt(333332)) = App.ColorFactory4.FromRgb(App.EnumLookup.GetInt(333336), App.EnumLookup.GetInt(333340), App.EnumLookup.GetInt(333344))
                App.LateComplexSetter.SetMember(font, Nothing, fontMember, fontArgs, Nothing, Nothing, App.EnumLookup.GetInt(333348) <> 0, App.EnumLookup.GetInt(333352) <> 0)

                ' As in WriteNoteCells, the row Boolean is assigned twice, once on each side of
                ' the font change.
                Dim alignTarget2 As Object = App.MemberInvoker2.InvokeSheetMember(App.SheetRowGetter.GetRow(App.SpreadsheetSheetGetter.GetActiveSheet(AxSpreadsheet1), rowIndex), Nothing, App.ManifestDataHolder.GetString2(295712), New Object(App.EnumLookup.GetInt(333356) - 1) {}, Nothing, Nothing, Nothing)
                Dim alignMember2 As String = App.ManifestDataHolder.GetString2(295733)
                Dim alignArgs2 As Object() = New Object(App.EnumLookup.GetInt(333360) - 1) {}
                alignArgs2(App.EnumLookup.GetInt(333364)) = App.EnumLookup.GetInt(333368) <> 0
                App.LateComplexSetter.SetMember(alignTarget2, Nothing, alignMember2, alignArgs2, Nothing, Nothing, App.EnumLookup.GetInt(333372) <> 0, App.EnumLookup.GetInt(333376) <> 0)
            End If
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' LoadNotes calls this for each non-empty note string. It first loops, invoking RowAction
    ''' until a worksheet count equals the parsed row index. It then resolves the range twice: once
    ''' to call a no-argument member, and once to set the font member. It does not check the parsed
    ''' numbers against bounds.
    ''' </summary>
    Private Sub FormatSpreadsheetRow(ByVal e As String)
        Try
            Dim rowIndex As Integer = ParseNumberAfterMarker(e)
            Dim startCol As Integer = ParseNumberBeforeMarker(e)
            Dim endCol As Integer = ParseNumberBetweenMarkers(e)
            ' The loop has its own Try, so an exception while adjusting the sheet only ends the
            ' loop and the formatting below still runs.
            Try
                Do
                    ' Each iteration has three cases. If rowIndex is above the count, RowAction
                    ' runs on one worksheet value; if below, on the used range; if equal, the loop
                    ' exits. For example, with rowIndex 4, a count of 2 takes the first branch, 6
                    ' takes the second, and 4 exits. The loop ends only when the count reaches
                    ' rowIndex or a call throws.
                    If rowIndex > App.SheetColumnCount.GetCount(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)) Then
                        App.RowAction.Invoke(App.RowActionTargetReader.GetValue(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)))
                    Else
                        ' Here rowIndex is not greater than the count, so this test is true
                        ' exactly when the two are equal.
                        If rowIndex >= App.SheetColumnCount.GetCount(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)) Then
                            Exit Do
                        End If
                        App.RowAction.Invoke(App.SheetUsedRangeGetter.GetValue(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)))
                    End If
                Loop
            Catch ex As Exception
            End Try

            ' The first range resolution feeds the no-argument member call below. Any write-back
            ' updates startCol and endCol before they are reused for the second range.
            Dim sheetRow As Object = App.SheetRowGetter.GetRow(App.SpreadsheetSheetGetter.GetActiveSheet(AxSpreadsheet1), rowIndex)
            Dim cellsMember As String = App.ManifestDataHolder.GetString2(295701)
            Dim cellArgs As Object() = New Object(App.EnumLookup.GetInt(333380) - 1) {}
            cellArgs(App.EnumLookup.GetInt(333384)) = startCol
            cellArgs(App.EnumLookup.GetInt(333388)) = endCol
            Dim copyBack As Boolean() = New Boolean(App.EnumLookup.GetInt(333392) - 1) {}
            copyBack(App.EnumLookup.GetInt(333396)) = App.EnumLookup.GetInt(333400) <> 0
            copyBack(App.EnumLookup.GetInt(333404)) = App.EnumLookup.GetInt(333408) <> 0
            Dim range As Object = App.MemberInvoker2.InvokeSheetMember(sheetRow, Nothing, cellsMember, cellArgs, Nothing, Nothing, copyBack)
            If copyBack(App.EnumLookup.GetInt(333412)) Then
                startCol = CInt(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(cellArgs(App.EnumLookup.GetInt(333416))), App.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
            End If
            If copyBack(App.EnumLookup.GetInt(333420)) Then
                endCol = CInt(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(cellArgs(App.EnumLookup.GetInt(333424))), App.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
            End If
            ' CallMember invokes a member on the range with an empty argument array, passing a
            ' looked-up Boolean through as its last argument.
            App.MemberInvoker.CallMember(range, Nothing, App.ManifestDataHolder.GetString2(297307), New Object(App.EnumLookup.GetInt(333428) - 1) {}, Nothing, Nothing, Nothing, App.EnumLookup.GetInt(333432) <> 0)

            Dim alignTarget As Object = App.MemberInvoker2.InvokeSheetMember(App.SheetRowGetter.GetRow(App.SpreadsheetSheetGetter.GetActiveSheet(AxSpreadsheet1), rowIndex), Nothing, App.ManifestDataHolder.GetString2(295712), New Object(App.EnumLookup.GetInt(333436) - 1) {}, Nothing, Nothing, Nothing)
            Dim alignMember As String = App.ManifestDataHolder.GetString2(295733)
            Dim alignArgs As Object() = New Object(App.EnumLookup.GetInt(333440) - 1) {}
            alignArgs(App.EnumLookup.GetInt(333444)) = App.EnumLookup.GetInt(333448) <> 0
            App.LateComplexSetter.SetMember(alignTarget, Nothing, alignMember, alignArgs, Nothing, Nothing, App.EnumLookup.GetInt(333452) <> 0, App.EnumLookup.GetInt(333456) <> 0)

            ' The range is resolved again from the row, this time with startCol and endCol as the
            ' first call may have updated them. A write-back there therefore shifts the range
            ' formatted here.
            Dim sheetRow2 As Object = App.SheetRowGetter.GetRow(App.SpreadsheetSheetGetter.GetActiveSheet(AxSpreadsheet1), rowIndex)
            Dim cellsMember2 As String = App.ManifestDataHolder.GetString2(295701)
            ' cellArgs and copyBack get new arrays instead of being reused, so values and flags
            ' left by the first call cannot carry into the second.
            cellArgs = New Object(App.EnumLookup.GetInt(333460) - 1) {}
            cellArgs(App.EnumLookup.GetInt(333464)) = startCol
            cellArgs(App.EnumLookup.GetInt(333468)) = endCol
            copyBack = New Boolean(App.EnumLookup.GetInt(333472) - 1) {}
            copyBack(App.EnumLookup.GetInt(333476)) = App.EnumLookup.GetInt(333480) <> 0
            copyBack(App.EnumLookup.GetInt(333484)) = App.EnumLookup.GetInt(333488) <> 0
            Dim range2 As Object = App.MemberInvoker2.InvokeSheetMember(sheetRow2, Nothing, cellsMember2, cellArgs, Nothing, Nothing, copyBack)
            If copyBack(App.EnumLookup.GetInt(333492)) Then
                startCol = CInt(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(cellArgs(App.EnumLookup.GetInt(333496))), App.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
            End If
            If copyBack(App.EnumLookup.GetInt(333500)) Then
                endCol = CInt(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(cellArgs(App.EnumLookup.GetInt(333504))), App.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
            End If

            ' The font step matches WriteNoteCells but uses range2, not the first range.
            Dim font As Object = App.MemberInvoker2.InvokeSheetMember(range2, Nothing, App.ManifestDataHolder.GetString2(297320), New Object(App.EnumLookup.GetInt(333508) - 1) {}, Nothing, Nothing, Nothing)
            Dim fontMember As String = App.ManifestDataHolder.GetString2(297337)
            Dim fontArgs As Object() = New Object(App.EnumLookup.GetInt(333512) - 1) {}
            fontArgs(App.EnumLookup.GetInt(333516)) = App.EnumLookup.GetInt(333520)
            App.LateComplexSetter.SetMember(font, Nothing, fontMember, fontArgs, Nothing, Nothing, App.EnumLookup.GetInt(333524) <> 0, App.EnumLookup.GetInt(333528) <> 0)

            ' The row Boolean is set a second time, after the font change, matching the bracket
            ' pattern of the other methods.
            Dim alignTarget2 As Object = App.MemberInvoker2.InvokeSheetMember(App.SheetRowGetter.GetRow(App.SpreadsheetSheetGetter.GetActiveSheet(AxSpreadsheet1), rowIndex), Nothing, App.ManifestDataHolder.GetString2(295712), New Object(App.EnumLookup.GetInt(333532) - 1) {}, Nothing, Nothing, Nothing)
            Dim alignMember2 As String = App.ManifestDataHolder.GetString2(295733)
            Dim alignArgs2 As Object() = New Object(App.EnumLookup.GetInt(333536) - 1) {}
            alignArgs2(App.EnumLookup.GetInt(333540)) = App.EnumLookup.GetInt(333544) <> 0
            App.LateComplexSetter.SetMember(alignTarget2, Nothing, alignMember2, alignArgs2, Nothing, Nothing, App.EnumLookup.GetInt(333548) <> 0, App.EnumLookup.GetInt(333552) <> 0)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Applies the same row, range and font steps as WriteNoteCells but without the unsigned bound
    ''' check. Any parsed numbers, including zero or negative ones, go straight to the spreadsheet
    ''' calls, and the Catch swallows any failure.
    ''' </summary>
    Private Sub WriteNoteRow(ByVal e As String)
        Try
            Dim rowIndex As Integer = ParseNumberAfterMarker(e)
            Dim startCol As Integer = ParseNumberBeforeMarker(e)
            Dim endCol As Integer = ParseNumberBetweenMarkers(e)

            ' The row is looked up directly with the parsed index; its first late-bound call is
            ' the first point where a bad index can fail.
            Dim alignTarget As Object = App.MemberInvoker2.InvokeSheetMember(App.SheetRowGetter.GetRow(App.SpreadsheetSheetGetter.GetActiveSheet(AxSpreadsheet1), rowIndex), Nothing, App.ManifestDataHolder.GetString2(295712), New Object(App.EnumLookup.GetInt(333556) - 1) {}, Nothing, Nothing, Nothing)
            Dim alignMember As String = App.ManifestDataHolder.GetString2(295733)
            Dim alignArgs As Object() = New Object(App.EnumLookup.GetInt(333560) - 1) {}
            alignArgs(App.EnumLookup.GetInt(333564)) = App.EnumLookup.GetInt(333568) <> 0
            App.LateComplexSetter.SetMember(alignTarget, Nothing, alignMember, alignArgs, Nothing, Nothing, App.EnumLookup.GetInt(333572) <> 0, App.EnumLookup.GetInt(333576) <> 0)

            Dim sheetRow As Object = App.SheetRowGetter.GetRow(App.SpreadsheetSheetGetter.GetActiveSheet(AxSpreadsheet1), rowIndex)
            Dim cellsMember As String = App.ManifestDataHolder.GetString2(295701)
            Dim cellArgs As Object() = New Object(App.EnumLookup.GetInt(333580) - 1) {}
            cellArgs(App.EnumLookup.GetInt(333584)) = startCol
            cellArgs(App.EnumLookup.GetInt(333588)) = endCol
            Dim copyBack As Boolean() = New Boolean(App.EnumLookup.GetInt(333592) - 1) {}
            copyBack(App.EnumLookup.GetInt(333596)) = App.EnumLookup.GetInt(333600) <> 0
            copyBack(App.EnumLookup.GetInt(333604)) = App.EnumLookup.GetInt(333608) <> 0
            ' The range is resolved with the parsed columns. As in the other methods, write-back
            ' may replace startCol and endCol.
            Dim range As Object = App.MemberInvoker2.InvokeSheetMember(sheetRow, Nothing, cellsMember, cellArgs, Nothing, Nothing, copyBack)
            If copyBack(App.EnumLookup.GetInt(333612)) Then
                startCol = CInt(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(cellArgs(App.EnumLookup.GetInt(333616))), App.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
            End If
            If copyBack(App.EnumLookup.GetInt(333620)) Then
                endCol = CInt(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(cellArgs(App.EnumLookup.GetInt(333624))), App.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
            End If

            ' The font member and integer value match those used by WriteNoteCells and
            ' FormatSpreadsheetRow.
            Dim font As Object = App.MemberInvoker2.InvokeSheetMember(range, Nothing, App.ManifestDataHolder.GetString2(297320), New Object(App.EnumLookup.GetInt(333628) - 1) {}, Nothing, Nothing, Nothing)
            Dim fontMember As String = App.ManifestDataHolder.GetString2(297337)
            Dim fontArgs As Object() = New Object(App.EnumLookup.GetInt(333632) - 1) {}
            fontArgs(App.EnumLookup.GetInt(333636)) = App.EnumLookup.GetInt(333640)
            App.LateComplexSetter.SetMember(font, Nothing, fontMember, fontArgs, Nothing, Nothing, App.EnumLookup.GetInt(333644) <> 0, App.EnumLookup.GetInt(333648) <> 0)

            ' A second row Boolean assignment closes the sequence, after the font change.
            Dim alignTarget2 As Object = App.MemberInvoker2.InvokeSheetMember(App.SheetRowGetter.GetRow(App.SpreadsheetSheetGetter.GetActiveSheet(AxSpreadsheet1), rowIndex), Nothing, App.ManifestDataHolder.GetString2(295712), New Object(App.EnumLookup.GetInt(333652) - 1) {}, Nothing, Nothing, Nothing)
            Dim alignMember2 As String = App.ManifestDataHolder.GetString2(295733)
            Dim alignArgs2 As Object() = New Object(App.EnumLookup.GetInt(333656) - 1) {}
            alignArgs2(App.EnumLookup.GetInt(333660)) = App.EnumLookup.GetInt(333664) <> 0
            App.LateComplexSetter.SetMember(alignTarget2, Nothing, alignMember2, alignArgs2, Nothing, Nothing, App.EnumLookup.GetInt(333668) <> 0, App.EnumLookup.GetInt(333672) <> 0)
        Catch ex As Exception
        End Try

    End Sub
End Class
