' Checks the values in the ReoGridControl1 selection and colours the cells that pass. Cells whose
' content matches an allowed list from AppSettings.FilterMap, or a key column of a table in
' AppSettings.ArchiveData, get a new background. Non-empty cells that match nothing have their
' address added to the shared _collectedItems list. A late-bound chain then runs on each of those
' addresses. IsDuplicateCell compares a cell with the sum of the entries held in its tag list.
' MapReportType sets ReferenceCode, _decimalPlaces and _roundValue from _reportCode;
' ValidateColumns reads _viewMode, _selectedRange and _autoColour, which are set outside this
' file.
Imports System.Text.RegularExpressions
Imports unvell.ReoGrid
Imports App

Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

#Region "数据验证"

    ''' <summary>
    ''' Every regex match in value is appended in order to one string, which is then converted to an
    ''' integer. For example, matches "12" and "3" give "123" before conversion. Characters between
    ''' matches are dropped, so the digits of separate runs merge into one number.
    ''' </summary>
    Private Shared Function ParseMatchedNumber(value As String) As Integer
        Dim text As String = String.Empty
        ' Matches runs left to right, so the order of text in value sets the order of digits in
        ' the result.
        Dim matches As MatchCollection = RegexMatchFinder.Matches(value, ManifestDataHolder.GetString2(329481))
        For Each item As Match In matches
            text = FilterBuilder.BuildFilter(text, MatchValueReader.GetValue(item))
        Next
        ' App.Converter.ToInteger decides what happens when nothing matched and text is still
        ' empty.
        Return App.Converter.ToInteger(text)
    End Function

    ''' <summary>
    ''' Runs a single regex match against value and returns one capture group chosen by index. If
    ''' the match fails, the converted empty string is returned instead.
    ''' </summary>
    Private Shared Function ExtractFirstGroup(value As String) As String
        Dim text As String = String.Empty
        Dim found As Match = PatternMatchFinder.Match(value, ManifestDataHolder.GetString2(501530))
        ' The group is read only after the success check, so a failed match never reaches the
        ' group lookup.
        If BoolParser.IsSuccess(found) Then
            text = GroupValueReader.GetValue(MatchGroupReader.GetItem(GroupAccessor.GetGroups(found), ManifestKeyHolder.GetInt(413072)))
        End If
        Return MatchTextConverter.ToText(text)
    End Function

    ''' <summary>
    ''' Walks the selection in one of three _viewMode layouts and tests each non-empty cell whose
    ''' background differs from _autoColour. A cell that matches an allowed value is recoloured; one
    ''' that matches nothing is queued in _collectedItems. The return value is the last assignment
    ''' to result, which is shared across every cell and column rather than reset per cell.
    ''' </summary>
    Private Function ValidateColumns() As Boolean
        Dim result As Boolean
        Dim columnName As String
        Dim lastRow As Integer
        Dim formulaTable As DataTable
        Dim position As CellPosition
        Dim node As ElementNode
        Dim dataType As String
        Dim allowedValues As List(Of String)
        Dim letter As Char
        Dim multiColumn As Integer
        Dim lastColumn As Integer
        Dim lastColumnName As String
        Dim columnIndex As Integer
        Try
            ' _collectedItems is cleared first so that the marking pass at the end sees only this
            ' run's addresses.
            ListClearer.Clear(_collectedItems)
            result = ManifestKeyHolder.GetInt(413076) <> 0
            columnName = ""
            ' This default is overwritten in each branch before it is used as a loop bound.
            lastRow = ManifestKeyHolder.GetInt(413080)
            ' The table is looked up once, and its rows are reused for every cell tested against
            ' the display-name rule.
            formulaTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ArchiveData), ManifestDataHolder.GetString2(119540))
            ' Both view-mode comparisons are evaluated, because Or does not short-circuit. The
            ' first two modes scan column by column, while the third, handled further down, scans
            ' a single row.
            If _viewMode = ManifestKeyHolder.GetInt(413084) Or _viewMode = ManifestKeyHolder.GetInt(413088) Then
                position = RangeStartPositionReader.GetStartPosition(_selectedRange)
                Dim startColumn As Integer = GridPositionReader.GetColumn(position) + ManifestKeyHolder.GetInt(413092)
                position = RangeCornerReader.GetEndPosition(_selectedRange)
                ' The loop runs from the selection's start column, shifted by a constant, to its
                ' end column.
                For col As Integer = startColumn To GridPositionReader.GetColumn(position) Step ManifestKeyHolder.GetInt(413172)
                    ' Each column's ElementNode comes from the tag of a cell in a fixed row. CType
                    ' throws if that tag holds another type, and the Catch below then handles it.
                    node = CType(CellDataAccessor.GetTag(IndexedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), ManifestKeyHolder.GetInt(413096), col)), ElementNode)
                    ' The column label is found by adding col to a fixed character code, and
                    ' continues past the last letter as two or more letters.
                    letter = CharConverter.ToChar(ManifestKeyHolder.GetInt(413100) + col)
                    ' When the code falls below "A", the character itself is the label. Otherwise
                    ' ToColumnName receives a 1-based offset: a code equal to AscW("A") + 2 passes
                    ' 3.
                    columnName = If(AscW(letter) < AscW("A"c), CharToString.Convert(letter), ToColumnName(AscW(letter) - AscW("A"c) + 1))
                    If node IsNot Nothing Then
                        ' The normalized DataType is the key into AppSettings.FilterMap. A type
                        ' with no entry falls through to the display-name rule.
                        dataType = StringConverter2.AsString(TextNormalizer.Normalize(node.DataType))
                        allowedValues = CType(HashLookup.GetValue(AppSettings.FilterMap, dataType), List(Of String))
                        If allowedValues IsNot Nothing Then
                            ' Filter-map columns always scan down to this fixed row, whatever the
                            ' size of the selection.
                            lastRow = ManifestKeyHolder.GetInt(413104)
                            position = RangeStartPositionReader.GetStartPosition(_selectedRange)
                            Dim startRow As Integer = PositionRowReader.GetRow(position) + ManifestKeyHolder.GetInt(413108)
                            For rowIndex As Integer = startRow To lastRow Step ManifestKeyHolder.GetInt(413140)
                                ' Cells already painted with _autoColour are skipped, so only the
                                ' other cells are validated.
                                If Not BackColorMatcher.AreEqual(CellStyleColorReader.GetBackColor(CellStyleReader.GetStyle(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnName, IndexFormatter.ToText(rowIndex))))), SolidColorConverter.ToStyleColor(ArgbColorFactory.GetColor(_autoColour))) Then
                                    ' Only cells with non-empty cleaned content are checked, so
                                    ' blank cells are never queued.
                                    If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnName, IndexFormatter.ToText(rowIndex)))))), "", ManifestKeyHolder.GetInt(413112) <> 0) <> 0 Then
                                        ' Scans the allowed values in list order and stops at the
                                        ' first match.
                                        For itemIndex As Integer = ManifestKeyHolder.GetInt(413120) To KeyListCounter.Count(allowedValues) - ManifestKeyHolder.GetInt(413116) Step ManifestKeyHolder.GetInt(413136)
                                            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnName, IndexFormatter.ToText(rowIndex)))))), StringConverter2.AsString(ListAccess.GetItem(allowedValues, itemIndex)), ManifestKeyHolder.GetInt(413124) <> 0) = 0 Then
                                                ' A matching cell is repainted with ColorFactory3's
                                                ' colour. That replaces the background the test
                                                ' above compared against.
                                                StyleBackColorSetter.SetBackColor(CellStyleReader.GetStyle(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnName, IndexFormatter.ToText(rowIndex)))), GridSolidColorMaker.FromColor(ColorFactory3.GetColor()))
                                                result = ManifestKeyHolder.GetInt(413128) <> 0
                                                Exit For
                                            End If
                                            ' Each non-matching value overwrites result. After the
                                            ' loop, result holds the match-branch value if a match
                                            ' caused the exit, otherwise the value from the last
                                            ' non-match. If the loop body never runs, result
                                            ' carries over from the previous cell.
                                            result = ManifestKeyHolder.GetInt(413132) <> 0
                                        Next
                                        If Not result Then
                                            ' The address is built as column label plus row text,
                                            ' the same form used to fetch the cell.
                                            ListIndexer.Add(_collectedItems, FilterBuilder.BuildFilter(columnName, IndexFormatter.ToText(rowIndex)))
                                        End If
                                    End If
                                End If
                            Next
                        ElseIf StringMatcher.Contains(node.DisplayName, ManifestDataHolder.GetString2(501567)) Then
                            ' In view mode 0 the scan stops at the selection's last row; any other
                            ' mode uses a fixed last row.
                            If _viewMode = 0 Then
                                position = RangeCornerReader.GetEndPosition(_selectedRange)
                                lastRow = PositionRowReader.GetRow(position)
                            Else
                                lastRow = ManifestKeyHolder.GetInt(413144)
                            End If
                            position = RangeStartPositionReader.GetStartPosition(_selectedRange)
                            Dim firstRow As Integer = PositionRowReader.GetRow(position) + ManifestKeyHolder.GetInt(413148)
                            For rowIndex As Integer = firstRow To lastRow Step ManifestKeyHolder.GetInt(413168)
                                If Not BackColorMatcher.AreEqual(CellStyleColorReader.GetBackColor(CellStyleReader.GetStyle(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnName, IndexFormatter.ToText(rowIndex))))), SolidColorConverter.ToStyleColor(ArgbColorFactory.GetColor(_autoColour))) Then
                                    If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnName, IndexFormatter.ToText(rowIndex)))))), "", ManifestKeyHolder.GetInt(413152) <> 0) <> 0 Then
                                        ' Every row of formulaTable is tried, and the cell must
                                        ' equal the named field after KeyConverter.ToKey.
                                        For Each row As DataRow In RowCollectionProvider.GetRows(formulaTable)
                                            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnName, IndexFormatter.ToText(rowIndex)))))), StringConverter2.AsString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(102132)))), ManifestKeyHolder.GetInt(413156) <> 0) = 0 Then
                                                StyleBackColorSetter.SetBackColor(CellStyleReader.GetStyle(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnName, IndexFormatter.ToText(rowIndex)))), GridSolidColorMaker.FromColor(ColorFactory3.GetColor()))
                                                result = ManifestKeyHolder.GetInt(413160) <> 0
                                                Exit For
                                            End If
                                            ' result follows the same last-assignment rule as the
                                            ' allowed-value loop above.
                                            result = ManifestKeyHolder.GetInt(413164) <> 0
                                        Next
                                        If Not result Then
                                            ListIndexer.Add(_collectedItems, FilterBuilder.BuildFilter(columnName, IndexFormatter.ToText(rowIndex)))
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            ElseIf _viewMode = ManifestKeyHolder.GetInt(413176) Then
                ' The third layout first locates a single row and then scans across the columns of
                ' that row.
                position = RangeCornerReader.GetEndPosition(_selectedRange)
                lastColumn = GridPositionReader.GetColumn(position) - ManifestKeyHolder.GetInt(413180)
                ' lastColumnName is computed with ToColumnName while the scan labels come from
                ' ToColumnLabel, so the stop test at the end compares the outputs of the two
                ' functions.
                lastColumnName = ToColumnName(RangeEndColumnReader.GetEndColumn(_selectedRange) + ManifestKeyHolder.GetInt(413184))
                position = RangeStartPositionReader.GetStartPosition(_selectedRange)
                Dim startRow As Integer = PositionRowReader.GetRow(position) + ManifestKeyHolder.GetInt(413188)
                position = RangeCornerReader.GetEndPosition(_selectedRange)
                ' multiColumn ends as the last scanned row whose cell in a fixed column contains
                ' the marker. If no row matches, it keeps the VB default of 0 or its earlier
                ' value.
                For rowIndex As Integer = startRow To PositionRowReader.GetRow(position) + ManifestKeyHolder.GetInt(413192) Step ManifestKeyHolder.GetInt(413196)
                    If StringMatcher.Contains(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(rowIndex)))), ManifestDataHolder.GetString2(501567)) Then
                        multiColumn = rowIndex
                    End If
                Next
                ' The column scan runs only when a marker row was found beyond this threshold.
                If multiColumn > ManifestKeyHolder.GetInt(413200) Then
                    For columnIndex = ManifestKeyHolder.GetInt(413204) To lastColumn Step ManifestKeyHolder.GetInt(413228)
                        columnName = ToColumnLabel(columnIndex)
                        ' Every test in this branch reads the cell at columnName and multiColumn,
                        ' so only one row is validated.
                        If Not BackColorMatcher.AreEqual(CellStyleColorReader.GetBackColor(CellStyleReader.GetStyle(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnName, IndexFormatter.ToText(multiColumn))))), SolidColorConverter.ToStyleColor(ArgbColorFactory.GetColor(_autoColour))) Then
                            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnName, IndexFormatter.ToText(multiColumn)))))), "", ManifestKeyHolder.GetInt(413208) <> 0) <> 0 Then
                                For Each row As DataRow In RowCollectionProvider.GetRows(formulaTable)
                                    If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnName, IndexFormatter.ToText(multiColumn)))))), StringConverter2.AsString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(102132)))), ManifestKeyHolder.GetInt(413212) <> 0) = 0 Then
                                        StyleBackColorSetter.SetBackColor(CellStyleReader.GetStyle(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnName, IndexFormatter.ToText(multiColumn)))), GridSolidColorMaker.FromColor(ColorFactory3.GetColor()))
                                        result = ManifestKeyHolder.GetInt(413216) <> 0
                                        Exit For
                                    End If
                                    result = ManifestKeyHolder.GetInt(413220) <> 0
                                Next
                                If Not result Then
                                    ListIndexer.Add(_collectedItems, FilterBuilder.BuildFilter(columnName, IndexFormatter.ToText(multiColumn)))
                                End If
                            End If
                            ' The stop test sits inside the colour check, so it runs only for
                            ' cells not already in _autoColour. If the last column is never
                            ' reached here, the loop runs on to lastColumn.
                            If App.StringComparer.CompareString(StringConverter2.AsString(columnName), StringConverter2.AsString(lastColumnName), ManifestKeyHolder.GetInt(413224) <> 0) = 0 Then
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If
            ' The marking pass runs only when at least one address was collected beyond this
            ' threshold.
            If ListCounter.Count(_collectedItems) > ManifestKeyHolder.GetInt(413232) Then
                For index As Integer = ManifestKeyHolder.GetInt(413240) To ListCounter.Count(_collectedItems) - ManifestKeyHolder.GetInt(413236) Step ManifestKeyHolder.GetInt(413292)
                    Dim cells As Worksheet.CellCollection = SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1))
                    Dim memberName As String = ManifestDataHolder.GetString2(334167)
                    Dim arguments As Object() = New Object(ManifestKeyHolder.GetInt(413244) - 1) {}
                    ' items refers to _collectedItems itself, so a by-ref write-back below updates
                    ' the shared list in place.
                    Dim items As ArrayList = _collectedItems
                    Dim itemIndex As Integer = index
                    arguments(ManifestKeyHolder.GetInt(413248)) = IndexedItemReader.GetItem(items, itemIndex)
                    Dim copyBack As Boolean() = New Boolean(ManifestKeyHolder.GetInt(413252) - 1) {}
                    copyBack(ManifestKeyHolder.GetInt(413256)) = ManifestKeyHolder.GetInt(413260) <> 0
                    ' Invokes the named member on the cell collection by late binding, passing the
                    ' queued address. The copyBack flag lets that member write a new value back
                    ' into arguments.
                    Dim target As Object = MemberInvoker2.InvokeSheetMember(cells, Nothing, memberName, arguments, Nothing, Nothing, copyBack)
                    ' If the argument was written back, its unwrapped value replaces the queued
                    ' entry at the same index.
                    If copyBack(ManifestKeyHolder.GetInt(413264)) Then
                        IndexedItemWriter.SetItem(items, itemIndex, ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(arguments(ManifestKeyHolder.GetInt(413268)))))
                    End If
                    ' A second late-bound member is read from the object returned above.
                    Dim style As Object = MemberInvoker2.InvokeSheetMember(target, Nothing, ManifestDataHolder.GetString2(377285), New Object(ManifestKeyHolder.GetInt(413272) - 1) {}, Nothing, Nothing, Nothing)
                    Dim methodName As String = ManifestDataHolder.GetString2(497473)
                    Dim styleArguments As Object() = New Object(ManifestKeyHolder.GetInt(413276) - 1) {}
                    styleArguments(ManifestKeyHolder.GetInt(413280)) = AlertStyle.Create()
                    ' Applies a new AlertStyle through a late-bound set on that object. Each
                    ' address therefore takes three dynamic calls, and any failure jumps to the
                    ' Catch and stops the pass.
                    LateComplexSetter.Invoke(style, Nothing, methodName, styleArguments, Nothing, Nothing, ManifestKeyHolder.GetInt(413284) <> 0, ManifestKeyHolder.GetInt(413288) <> 0)
                Next
                ' Once any address has been marked, this value replaces whatever the per-cell
                ' checks left in result.
                result = ManifestKeyHolder.GetInt(413296) <> 0
            End If
        Catch ex As Exception
            ' Errors are reported instead of thrown. The function then returns whatever result
            ' held when the failure happened.
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(501616), ExceptionFormatter.FormatMessage(ex)))
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Decides the outcome by comparing the cell's displayed number with the sum of selected
    ''' entries in its tag list. The tag must be an ArrayList whose items are CellDetails.
    ''' columnIndex is not read.
    ''' </summary>
    Private Function IsDuplicateCell(cell As Cell, Optional columnIndex As Integer = 0) As Boolean
        Dim result As Boolean
        ' A cell without a tag returns a fixed value before any cast is tried.
        If CellDataAccessor.GetTag(cell) Is Nothing Then
            result = ManifestKeyHolder.GetInt(413300) <> 0
        Else
            Dim total As String = ""
            Dim node As ElementNode
            Dim startIndex As Integer = ManifestKeyHolder.GetInt(413304)
            ' The view mode decides where the list's data entries begin and how the ElementNode is
            ' found.
            If _viewMode = ManifestKeyHolder.GetInt(413308) Then
                startIndex = ManifestKeyHolder.GetInt(413312)
                node = ResolveElementNode(cell)
            Else
                startIndex = ManifestKeyHolder.GetInt(413316)
                Dim tag As Object = CellDataAccessor.GetTag(cell)
                Dim firstArguments As Object() = New Object(ManifestKeyHolder.GetInt(413320) - 1) {}
                firstArguments(ManifestKeyHolder.GetInt(413324)) = ManifestKeyHolder.GetInt(413328)
                ' Outside that mode, the node is taken by late-bound double indexing into the tag:
                ' an item of the list, then an item of that item.
                Dim firstItem As Object = App.LateIndexReader.InvokeGet(tag, firstArguments, Nothing)
                Dim secondArguments As Object() = New Object(ManifestKeyHolder.GetInt(413332) - 1) {}
                secondArguments(ManifestKeyHolder.GetInt(413336)) = ManifestKeyHolder.GetInt(413340)
                node = CType(App.LateIndexReader.InvokeGet(firstItem, secondArguments, Nothing), ElementNode)
            End If
            ' A list with exactly startIndex items has nothing to add up, so it returns a fixed
            ' value.
            If ListCounter.Count(CType(CellDataAccessor.GetTag(cell), ArrayList)) = startIndex Then
                result = ManifestKeyHolder.GetInt(413344) <> 0
            Else
                ' Only these four data types are summed; any other type returns the fixed value in
                ' the Else branch.
                If App.StringComparer.CompareString(node.DataType, ManifestDataHolder.GetString2(134871), ManifestKeyHolder.GetInt(413348) <> 0) = ManifestKeyHolder.GetInt(413352) Or App.StringComparer.CompareString(node.DataType, ManifestDataHolder.GetString2(133761), ManifestKeyHolder.GetInt(413356) <> 0) = ManifestKeyHolder.GetInt(413360) Or App.StringComparer.CompareString(node.DataType, ManifestDataHolder.GetString2(135176), ManifestKeyHolder.GetInt(413364) <> 0) = ManifestKeyHolder.GetInt(413368) Or App.StringComparer.CompareString(node.DataType, ManifestDataHolder.GetString2(135336), ManifestKeyHolder.GetInt(413372) <> 0) = ManifestKeyHolder.GetInt(413376) Then
                    Dim firstIndex As Integer = startIndex
                    ' Scans the list from startIndex to the end and adds only the entries whose
                    ' key text contains the marker.
                    For index As Integer = firstIndex To ListCounter.Count(CType(CellDataAccessor.GetTag(cell), ArrayList)) - ManifestKeyHolder.GetInt(413380) Step ManifestKeyHolder.GetInt(413392)
                        Dim tag As Object = CellDataAccessor.GetTag(cell)
                        Dim arguments As Object() = New Object(ManifestKeyHolder.GetInt(413384) - 1) {}
                        arguments(ManifestKeyHolder.GetInt(413388)) = index
                        If StringMatcher.Contains(KeyConverter.ToKey(App.LateIndexReader.InvokeGet(tag, arguments, Nothing)), ManifestDataHolder.GetString2(498974)) Then
                            ' The running total is kept as text and re-parsed on each pass. For
                            ' example, entries 10 and 5.5 leave total as the text of 15.5.
                            Dim amount As Double = NumberConverter.Format(total) + NumberConverter.Format(SessionState.Clean(CType(IndexedItemReader.GetItem(CType(CellDataAccessor.GetTag(cell), ArrayList), index), CellDetails).CellData))
                            total = DoubleBoxer.ToText(amount)
                        End If
                    Next
                    ' Both sides go through NumberConverter.Format, so a cell showing "15.5"
                    ' equals the total above, and the first branch's value is returned.
                    If NumberConverter.Format(total) = NumberConverter.Format(SessionState.Clean(CellDataReader.ReadContent(cell))) Then
                        result = ManifestKeyHolder.GetInt(413404) <> 0
                    Else
                        result = ManifestKeyHolder.GetInt(413396) <> 0
                    End If
                Else
                    result = ManifestKeyHolder.GetInt(413400) <> 0
                End If
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Resets the rounding settings, then sets ReferenceCode from the first key that matches the
    ''' normalized _reportCode. Later keys are not tested once one matches.
    ''' </summary>
    Private Sub MapReportType()
        ' The reset comes first, so branches that do not set the rounding fields leave these
        ' defaults.
        _decimalPlaces = ManifestKeyHolder.GetInt(413408)
        _roundValue = ""
        If App.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(29074)), ManifestKeyHolder.GetInt(413412) <> 0) = 0 Then
            ReferenceCode = ManifestDataHolder.GetString2(501667)
        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(30132)), ManifestKeyHolder.GetInt(413416) <> 0) = 0 Then
            ReferenceCode = ManifestDataHolder.GetString2(502039)
        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(29596)), ManifestKeyHolder.GetInt(413420) <> 0) = 0 Then
            ReferenceCode = ManifestDataHolder.GetString2(502389)
        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(29392)), ManifestKeyHolder.GetInt(413424) <> 0) = 0 Then
            ReferenceCode = ManifestDataHolder.GetString2(502641)
        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(29232)), ManifestKeyHolder.GetInt(413428) <> 0) = 0 Then
            ' This branch and the next three also set _decimalPlaces, and set _roundValue to a key
            ' tested by an earlier branch.
            ReferenceCode = ManifestDataHolder.GetString2(502901)
            _decimalPlaces = ManifestKeyHolder.GetInt(413432)
            _roundValue = ManifestDataHolder.GetString2(29074)
        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(30278)), ManifestKeyHolder.GetInt(413436) <> 0) = 0 Then
            ReferenceCode = ManifestDataHolder.GetString2(503279)
            _decimalPlaces = ManifestKeyHolder.GetInt(413440)
            _roundValue = ManifestDataHolder.GetString2(30132)
        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(29671)), ManifestKeyHolder.GetInt(413444) <> 0) = 0 Then
            ReferenceCode = ManifestDataHolder.GetString2(503637)
            _decimalPlaces = ManifestKeyHolder.GetInt(413448)
            _roundValue = ManifestDataHolder.GetString2(29596)
        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(29471)), ManifestKeyHolder.GetInt(413452) <> 0) = 0 Then
            ReferenceCode = ManifestDataHolder.GetString2(503939)
            _decimalPlaces = ManifestKeyHolder.GetInt(413456)
            _roundValue = ManifestDataHolder.GetString2(29392)
        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(30716)), ManifestKeyHolder.GetInt(413460) <> 0) = 0 Then
            ReferenceCode = ManifestDataHolder.GetString2(504249)
        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(30817)), ManifestKeyHolder.GetInt(413464) <> 0) = 0 Then
            ReferenceCode = ManifestDataHolder.GetString2(504553)
            ' This branch changes _decimalPlaces but leaves _roundValue empty.
            _decimalPlaces = ManifestKeyHolder.GetInt(413468)
        Else
            ' An unknown code is wrapped between fixed text before and after to form
            ' ReferenceCode, and the rounding fields stay at their defaults.
            ReferenceCode = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(75898), SessionState.ToStr(_reportCode), ManifestDataHolder.GetString2(12688))
        End If
    End Sub

#End Region

End Class
