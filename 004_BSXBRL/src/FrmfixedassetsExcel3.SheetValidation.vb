' Checks the fixed-asset form's spreadsheets (ExcelObj, AxSpreadsheet1 and, when AdditionsCheckBox
' is checked, Excel_AI) and returns a Boolean. The checks run as one function in a fixed order.
' First, dropdown selections are compared pairwise against a table in _reportData. Next, three
' stages stop at the first missing cell, show a message, then select and format that cell. Last,
' three stages recolor fonts and add each failure to errorCount. _assetMode picks the validator
' for each column. Bounds, indexes, colors and texts come from EnumLookup.GetInt and
' ManifestDataHolder.GetString2, and any exception ends in the outer Catch.
Imports System.Reflection
Imports App

Partial Public Class FrmfixedassetsExcel3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns result, which starts as False and gets a value only directly before a Return, except
    ''' for the final assignment. A conflict in the first stage returns the still unassigned False.
    ''' The three required-cell stages return a lookup-derived Boolean after marking the offending
    ''' cell. The coloring stages never return early; their combined errorCount decides the outcome
    ''' after all of them have run. Callers therefore get one of three paths: an early stop at the
    ''' first structural problem, a stop driven by the error count, or the plain final value.
    ''' </summary>
    Private Function ApplyFixedAssetFormatting() As Boolean
        Dim result As Boolean
        Dim col, cellRow As Integer
        ' errorCount starts from a lookup value and grows only in the three coloring stages, each
        ' failed cell adding a lookup-supplied increment. It is never reset between stages, so
        ' failures in ExcelObj, AxSpreadsheet1 and Excel_AI add up to one total. The method
        ' compares that total with a lookup threshold once, at the end.
        Dim errorCount As Integer = EnumLookup.GetInt(65712)
        Dim row As Integer = EnumLookup.GetInt(65716)
        Try
            Dim currentItems, otherItems As ArrayList
            Dim nextRow, linkedId As Integer
            Dim assetName, linkedName As String
            Dim assetId As Integer
            ' cellItem and cellRef are reused by every late-bound cell fetch below. Each fetch
            ' overwrites both, so a value read from cellRef must be used before the next fetch
            ' replaces it.
            Dim cellItem, cellRef As Object
            ' args and copyBack are rebuilt before every InvokeSheetMember call. args carries the
            ' row number, and copyBack says whether the callee may hand a changed argument back.
            ' Reusing one pair across calls would let a flag left by an earlier call affect the
            ' next.
            Dim args As Object()
            Dim copyBack As Boolean()
            Dim sheet As OWC11.Worksheet
            Dim cellFont As OWC11.Font
            ' fontColor is an Object because it receives three kinds of values: the string from
            ' GetString2(43797), lookup integers used for failures, and ColorFactory4.FromRgb
            ' results. FontApplier.SetColor receives each of them unchanged.
            Dim fontColor As Object

            ' First stage. For each row in the lookup range whose key-column cell holds text, the
            ' row's dropdown selection is compared with that of each later row that also holds
            ' text. Both are checked against the table named by GetString2(45816). The work grows
            ' with the square of the filled rows. The first conflict found shows a message and
            ' ends the method.
            For row = EnumLookup.GetInt(65720) To EnumLookup.GetInt(65924) Step EnumLookup.GetInt(65920)
                ' The address is the fixed column string from GetString2(43469) joined with the
                ' row number as text. The length is measured after SessionState.Clean and
                ' TextConverter.Normalize, so the threshold applies to the processed text rather
                ' than the raw cell value.
                If CountChecker.GetLength(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))) > EnumLookup.GetInt(65724) Then
                    Dim cellText As String = SessionState.Clean(ValueUnwrapper.GetObject(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)))))
                    ' LoadDropdownItems turns the cell's raw text into an ArrayList; the item at a
                    ' lookup index supplies assetId below. The same cell is fetched from the
                    ' worksheet again for this call instead of reusing the text read just above.
                    currentItems = LoadDropdownItems(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)))))
                    ' AssetId passes through ToDouble, RoundValue and CInt. It is then matched
                    ' against the table by its text form through IndexFormatter.ToText.
                    assetId = CInt(IntegerConverter.RoundValue(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(currentItems, EnumLookup.GetInt(65728))))))
                    ' The current row is paired with the rows from row plus a lookup offset up to
                    ' a separate lookup bound. Which rows count as later therefore depends on that
                    ' offset and bound, not on the outer loop's end.
                    For nextRow = row + EnumLookup.GetInt(65732) To EnumLookup.GetInt(65916) Step EnumLookup.GetInt(65912)
                        ' A later row takes part only if its key-column cell passes the same
                        ' processed-length test. Rows that fail it are skipped without any table
                        ' access.
                        If CountChecker.GetLength(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(nextRow)), ValueUnwrapper.GetObject(Missing.Value))))))) > EnumLookup.GetInt(65736) Then
                            ' Iterates the table rows whose column named by GetString2(49043)
                            ' matches assetId as text. For each match, otherItems is reloaded from
                            ' the later row's cell, so that load repeats once per matching table
                            ' row.
                            For Each assetRow As DataRow In RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_reportData), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49043), IndexFormatter.ToText(assetId)))
                                otherItems = LoadDropdownItems(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(nextRow)), ValueUnwrapper.GetObject(Missing.Value)))))
                                linkedId = CInt(IntegerConverter.RoundValue(NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_reportData), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(otherItems, EnumLookup.GetInt(65744)))))))(EnumLookup.GetInt(65748)), ManifestDataHolder.GetString2(49073)))))))
                                ' linkedName joins two fields of the current row's record
                                ' (GetString2(45964) and GetString2(45859)) with the separator
                                ' from GetString2(4552), using FilterBuilder3.BuildFilter. The
                                ' same select with the assetId filter runs twice, once for each
                                ' field.
                                linkedName = FilterBuilder3.BuildFilter(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_reportData), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), IndexFormatter.ToText(assetId)))(EnumLookup.GetInt(65752)), ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(4552), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_reportData), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), IndexFormatter.ToText(assetId)))(EnumLookup.GetInt(65756)), ManifestDataHolder.GetString2(45859)))))
                                ' assetName is built the same way for the record chosen in the
                                ' later row, again selecting twice with the id from otherItems. In
                                ' this loop assetName therefore describes the later row and
                                ' linkedName the current row.
                                assetName = FilterBuilder3.BuildFilter(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_reportData), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(otherItems, EnumLookup.GetInt(65760)))))))(EnumLookup.GetInt(65764)), ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(4552), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_reportData), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(otherItems, EnumLookup.GetInt(65768)))))))(EnumLookup.GetInt(65772)), ManifestDataHolder.GetString2(45859)))))
                                ' A conflict exists when either the later row's selected id or its
                                ' linkedId equals the field GetString2(49090) of the matched table
                                ' row. VB's Or evaluates both operands, so both reads run even
                                ' when the first comparison already holds. Example: the table row
                                ' holds 12 in that field and the later row's selection converts to
                                ' 12. The first comparison is then true and the message is shown,
                                ' whatever linkedId is.
                                If DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(otherItems, EnumLookup.GetInt(65776)))) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(49090))))) Or linkedId = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(49090))))) Then
                                    ' The array size comes from a lookup. Five assignments at
                                    ' lookup indices place fixed texts around assetName and
                                    ' linkedName, and ArrayJoiner.JoinValues combines the array
                                    ' into the single string that MessageDisplayer.Show displays.
                                    Dim message As String() = New String(EnumLookup.GetInt(65780) - 1) {}
                                    message(EnumLookup.GetInt(65784)) = ManifestDataHolder.GetString2(49099)
                                    message(EnumLookup.GetInt(65788)) = assetName
                                    message(EnumLookup.GetInt(65792)) = ManifestDataHolder.GetString2(49180)
                                    message(EnumLookup.GetInt(65796)) = linkedName
                                    message(EnumLookup.GetInt(65800)) = ManifestDataHolder.GetString2(43345)
                                    Dim dr As DialogResult = MessageDisplayer.Show(ArrayJoiner.JoinValues(message))
                                    ' result has not been assigned on this path, so the method
                                    ' returns False once the message is dismissed. None of the
                                    ' later stages run for this call.
                                    Return result
                                End If
                            Next
                            ' Second check for the same pair of rows. It iterates the table rows
                            ' selected by column GetString2(49062) equal to assetId, the same
                            ' filter used to build the current row's names.
                            For Each checkRow As DataRow In RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_reportData), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), IndexFormatter.ToText(assetId)))
                                otherItems = LoadDropdownItems(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(nextRow)), ValueUnwrapper.GetObject(Missing.Value)))))
                                ' linkedId is recomputed from the later row's selection in the
                                ' same way as in the first loop. It reads the field named by
                                ' GetString2(49073) from the record that selection picks.
                                linkedId = CInt(IntegerConverter.RoundValue(NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_reportData), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(otherItems, EnumLookup.GetInt(65812)))))))(EnumLookup.GetInt(65816)), ManifestDataHolder.GetString2(49073)))))))
                                ' Here assetName names the current row's record, selected by
                                ' assetId through IndexFormatter.ToText. That is the reverse of
                                ' its role in the loop above.
                                assetName = FilterBuilder3.BuildFilter(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_reportData), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), IndexFormatter.ToText(assetId)))(EnumLookup.GetInt(65820)), ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(4552), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_reportData), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), IndexFormatter.ToText(assetId)))(EnumLookup.GetInt(65824)), ManifestDataHolder.GetString2(45859)))))
                                linkedName = FilterBuilder3.BuildFilter(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_reportData), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(otherItems, EnumLookup.GetInt(65828)))))))(EnumLookup.GetInt(65832)), ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(4552), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_reportData), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(currentItems, EnumLookup.GetInt(65836)))))))(EnumLookup.GetInt(65840)), ManifestDataHolder.GetString2(45859)))))
                                Dim otherName As String = FilterBuilder3.BuildFilter(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_reportData), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(otherItems, EnumLookup.GetInt(65844)))))))(EnumLookup.GetInt(65848)), ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(4552), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_reportData), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(otherItems, EnumLookup.GetInt(65852)))))))(EnumLookup.GetInt(65856)), ManifestDataHolder.GetString2(45859)))))
                                ' A zero linkedId leaves linkedName as built just above. Any other
                                ' value replaces it with the two joined fields of the record that
                                ' linkedId selects. Zero is the only value that skips this lookup.
                                If linkedId <> 0 Then
                                    linkedName = FilterBuilder3.BuildFilter(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_reportData), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), IndexFormatter.ToText(linkedId)))(EnumLookup.GetInt(65860)), ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(4552), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_reportData), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), IndexFormatter.ToText(linkedId)))(EnumLookup.GetInt(65864)), ManifestDataHolder.GetString2(45859)))))
                                End If
                                ' A conflict here is when the later row's selected id equals the
                                ' field GetString2(49073) of checkRow, the current row's record.
                                ' This is the same field that supplies linkedId. Unlike the first
                                ' loop's test, only this one comparison is made.
                                If DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(otherItems, EnumLookup.GetInt(65868)))) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(checkRow, ManifestDataHolder.GetString2(49073))))) Then
                                    ' Five slots are filled again, with different fixed texts from
                                    ' the first loop. linkedName comes before assetName, so the
                                    ' order of the two names in the message is set here, not by
                                    ' the joiner.
                                    Dim message As String() = New String(EnumLookup.GetInt(65872) - 1) {}
                                    message(EnumLookup.GetInt(65876)) = ManifestDataHolder.GetString2(49332)
                                    message(EnumLookup.GetInt(65880)) = linkedName
                                    message(EnumLookup.GetInt(65884)) = ManifestDataHolder.GetString2(49415)
                                    message(EnumLookup.GetInt(65888)) = assetName
                                    message(EnumLookup.GetInt(65892)) = ManifestDataHolder.GetString2(43345)
                                    Dim dr As DialogResult = MessageDisplayer.Show(ArrayJoiner.JoinValues(message))
                                    ' Same early exit as the first loop: result is still False, so
                                    ' the caller sees a failure and the remaining stages are
                                    ' skipped.
                                    Return result
                                End If
                            Next
                        End If
                    Next
                End If
            Next

            ' Second stage, over a new lookup row range. A row counts as filled when any of four
            ' lookup-given columns returns a non-Nothing cell value. Such a row must also have a
            ' non-Nothing value in a fifth column, otherwise the method stops at that row.
            For row = EnumLookup.GetInt(65928) To EnumLookup.GetInt(66188) Step EnumLookup.GetInt(66184)
                ' Cells are fetched late-bound. First the worksheet's Cells item for a fixed
                ' lookup column is taken. Then the member named by GetString2(49567) is invoked on
                ' it with row placed in args, and the returned object becomes cellRef.
                cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), EnumLookup.GetInt(65932), ValueUnwrapper.GetObject(Missing.Value))
                args = New Object(EnumLookup.GetInt(65936) - 1) {}
                args(EnumLookup.GetInt(65940)) = row
                copyBack = New Boolean(EnumLookup.GetInt(65944) - 1) {}
                ' The copy-back flag is set from a lookup value. After InvokeSheetMember returns,
                ' the same slot tells the code whether the argument was handed back.
                copyBack(EnumLookup.GetInt(65948)) = EnumLookup.GetInt(65952) <> 0
                cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                ' When the flag is still set, the argument is read back, converted to Integer
                ' through ValueTypeChanger and stored in row. Because row is the For variable, a
                ' changed value moves the loop position; an unchanged one leaves the loop where it
                ' was.
                If copyBack(EnumLookup.GetInt(65956)) Then
                    row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(65960))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                End If
                ' hasValue is true when the member named by GetString2(33016) on the cell returns
                ' anything but Nothing. A new argument array sized by a lookup is passed each
                ' time.
                Dim hasValue As Boolean = MemberInvoker2.InvokeSheetMember(cellRef, Nothing, ManifestDataHolder.GetString2(33016), New Object(EnumLookup.GetInt(65964) - 1) {}, Nothing, Nothing, Nothing) IsNot Nothing
                ' The second, third and fourth columns repeat the same fetch. Since any copy-back
                ' may rewrite row, each fetch uses the row value left by the one before it.
                cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), EnumLookup.GetInt(65968), ValueUnwrapper.GetObject(Missing.Value))
                args = New Object(EnumLookup.GetInt(65972) - 1) {}
                args(EnumLookup.GetInt(65976)) = row
                copyBack = New Boolean(EnumLookup.GetInt(65980) - 1) {}
                copyBack(EnumLookup.GetInt(65984)) = EnumLookup.GetInt(65988) <> 0
                cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                If copyBack(EnumLookup.GetInt(65992)) Then
                    row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(65996))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                End If
                ' VB's Or does not short-circuit, so all four cells are read on every row even
                ' after one has already set hasValue.
                hasValue = hasValue Or MemberInvoker2.InvokeSheetMember(cellRef, Nothing, ManifestDataHolder.GetString2(33016), New Object(EnumLookup.GetInt(66000) - 1) {}, Nothing, Nothing, Nothing) IsNot Nothing
                cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), EnumLookup.GetInt(66004), ValueUnwrapper.GetObject(Missing.Value))
                args = New Object(EnumLookup.GetInt(66008) - 1) {}
                args(EnumLookup.GetInt(66012)) = row
                copyBack = New Boolean(EnumLookup.GetInt(66016) - 1) {}
                copyBack(EnumLookup.GetInt(66020)) = EnumLookup.GetInt(66024) <> 0
                cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                If copyBack(EnumLookup.GetInt(66028)) Then
                    row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66032))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                End If
                hasValue = hasValue Or MemberInvoker2.InvokeSheetMember(cellRef, Nothing, ManifestDataHolder.GetString2(33016), New Object(EnumLookup.GetInt(66036) - 1) {}, Nothing, Nothing, Nothing) IsNot Nothing
                cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), EnumLookup.GetInt(66040), ValueUnwrapper.GetObject(Missing.Value))
                args = New Object(EnumLookup.GetInt(66044) - 1) {}
                args(EnumLookup.GetInt(66048)) = row
                copyBack = New Boolean(EnumLookup.GetInt(66052) - 1) {}
                copyBack(EnumLookup.GetInt(66056)) = EnumLookup.GetInt(66060) <> 0
                cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                If copyBack(EnumLookup.GetInt(66064)) Then
                    row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66068))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                End If
                ' The fourth cell's test is folded directly into the condition. Only when at least
                ' one of the four columns is filled is the fifth column fetched and tested.
                If hasValue Or MemberInvoker2.InvokeSheetMember(cellRef, Nothing, ManifestDataHolder.GetString2(33016), New Object(EnumLookup.GetInt(66072) - 1) {}, Nothing, Nothing, Nothing) IsNot Nothing Then
                    cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), EnumLookup.GetInt(66076), ValueUnwrapper.GetObject(Missing.Value))
                    args = New Object(EnumLookup.GetInt(66080) - 1) {}
                    args(EnumLookup.GetInt(66084)) = row
                    copyBack = New Boolean(EnumLookup.GetInt(66088) - 1) {}
                    copyBack(EnumLookup.GetInt(66092)) = EnumLookup.GetInt(66096) <> 0
                    cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                    If copyBack(EnumLookup.GetInt(66100)) Then
                        row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66104))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                    End If
                    ' Nothing in the fifth column of a filled row is the failure case. A fifth
                    ' cell holding any value, even one that is blank as text, passes this stage.
                    If MemberInvoker2.InvokeSheetMember(cellRef, Nothing, ManifestDataHolder.GetString2(33016), New Object(EnumLookup.GetInt(66108) - 1) {}, Nothing, Nothing, Nothing) Is Nothing Then
                        ' The message puts the row number minus a lookup offset between two fixed
                        ' texts via FilterBuilder3.BuildFilter. For instance, if the offset were
                        ' 2, worksheet row 12 would be shown as 10.
                        Dim dr As DialogResult = MessageDisplayer.Show(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(49578), IndexFormatter.ToText(row - EnumLookup.GetInt(66112)), ManifestDataHolder.GetString2(49643)))
                        ' sheet is captured before the cell is resolved again. The range handed to
                        ' ComRangeSelector.SelectRange is then built from this sheet, with cellRef
                        ' as its address argument.
                        sheet = SheetAccessor.GetWorksheet(ExcelObj)
                        cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), EnumLookup.GetInt(66116), ValueUnwrapper.GetObject(Missing.Value))
                        args = New Object(EnumLookup.GetInt(66120) - 1) {}
                        args(EnumLookup.GetInt(66124)) = row
                        copyBack = New Boolean(EnumLookup.GetInt(66128) - 1) {}
                        copyBack(EnumLookup.GetInt(66132)) = EnumLookup.GetInt(66136) <> 0
                        cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                        If copyBack(EnumLookup.GetInt(66140)) Then
                            row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66144))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                        End If
                        ' The same cell address is resolved twice, once for
                        ' ComRangeSelector.SelectRange and once for RangeFormatter.Run. Both
                        ' lookups go through copy-back, so row can change between them.
                        ComRangeSelector.SelectRange(RangeAccessor.GetRange(sheet, ValueUnwrapper.GetObject(cellRef), ValueUnwrapper.GetObject(Missing.Value)))
                        sheet = SheetAccessor.GetWorksheet(ExcelObj)
                        cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), EnumLookup.GetInt(66148), ValueUnwrapper.GetObject(Missing.Value))
                        args = New Object(EnumLookup.GetInt(66152) - 1) {}
                        args(EnumLookup.GetInt(66156)) = row
                        copyBack = New Boolean(EnumLookup.GetInt(66160) - 1) {}
                        copyBack(EnumLookup.GetInt(66164)) = EnumLookup.GetInt(66168) <> 0
                        cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                        If copyBack(EnumLookup.GetInt(66172)) Then
                            row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66176))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                        End If
                        ' After the cell is selected, RangeFormatter.Run is applied to the same
                        ' address. The method then returns a lookup-derived value, so only the
                        ' first failing row of this stage is reported and marked.
                        RangeFormatter.Run(RangeAccessor.GetRange(sheet, ValueUnwrapper.GetObject(cellRef), ValueUnwrapper.GetObject(Missing.Value)))
                        result = EnumLookup.GetInt(66180) <> 0
                        Return result
                    End If
                End If
            Next

            ' Third stage. For each row whose cell in one lookup column returns a non-Nothing
            ' value, the cell in a second lookup column must contain text. The presence test alone
            ' is not enough here: the required cell is judged by its length after Clean, Normalize
            ' and AsString.
            For row = EnumLookup.GetInt(66192) To EnumLookup.GetInt(66344) Step EnumLookup.GetInt(66340)
                cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), EnumLookup.GetInt(66196), ValueUnwrapper.GetObject(Missing.Value))
                args = New Object(EnumLookup.GetInt(66200) - 1) {}
                args(EnumLookup.GetInt(66204)) = row
                copyBack = New Boolean(EnumLookup.GetInt(66208) - 1) {}
                copyBack(EnumLookup.GetInt(66212)) = EnumLookup.GetInt(66216) <> 0
                cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                If copyBack(EnumLookup.GetInt(66220)) Then
                    row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66224))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                End If
                ' Rows whose trigger cell returns Nothing are skipped without reading the required
                ' column.
                If MemberInvoker2.InvokeSheetMember(cellRef, Nothing, ManifestDataHolder.GetString2(33016), New Object(EnumLookup.GetInt(66228) - 1) {}, Nothing, Nothing, Nothing) IsNot Nothing Then
                    cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), EnumLookup.GetInt(66232), ValueUnwrapper.GetObject(Missing.Value))
                    args = New Object(EnumLookup.GetInt(66236) - 1) {}
                    args(EnumLookup.GetInt(66240)) = row
                    copyBack = New Boolean(EnumLookup.GetInt(66244) - 1) {}
                    copyBack(EnumLookup.GetInt(66248)) = EnumLookup.GetInt(66252) <> 0
                    cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                    If copyBack(EnumLookup.GetInt(66256)) Then
                        row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66260))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                    End If
                    ' A length of 0 after processing is the failure. So a cell that holds a value
                    ' which those steps reduce to empty text fails here, even though it would pass
                    ' the second stage's Nothing test.
                    If CountChecker.GetLength(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(cellRef, Nothing, ManifestDataHolder.GetString2(33016), New Object(EnumLookup.GetInt(66264) - 1) {}, Nothing, Nothing, Nothing)))))) = 0 Then
                        ' Same report, select and format sequence as the second stage, with its
                        ' own leading text from GetString2(49648). The shown row is again row
                        ' minus a lookup offset.
                        Dim dr As DialogResult = MessageDisplayer.Show(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(49648), IndexFormatter.ToText(row - EnumLookup.GetInt(66268)), ManifestDataHolder.GetString2(49643)))
                        sheet = SheetAccessor.GetWorksheet(ExcelObj)
                        cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), EnumLookup.GetInt(66272), ValueUnwrapper.GetObject(Missing.Value))
                        args = New Object(EnumLookup.GetInt(66276) - 1) {}
                        args(EnumLookup.GetInt(66280)) = row
                        copyBack = New Boolean(EnumLookup.GetInt(66284) - 1) {}
                        copyBack(EnumLookup.GetInt(66288)) = EnumLookup.GetInt(66292) <> 0
                        cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                        If copyBack(EnumLookup.GetInt(66296)) Then
                            row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66300))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                        End If
                        ComRangeSelector.SelectRange(RangeAccessor.GetRange(sheet, ValueUnwrapper.GetObject(cellRef), ValueUnwrapper.GetObject(Missing.Value)))
                        sheet = SheetAccessor.GetWorksheet(ExcelObj)
                        cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), EnumLookup.GetInt(66304), ValueUnwrapper.GetObject(Missing.Value))
                        args = New Object(EnumLookup.GetInt(66308) - 1) {}
                        args(EnumLookup.GetInt(66312)) = row
                        copyBack = New Boolean(EnumLookup.GetInt(66316) - 1) {}
                        copyBack(EnumLookup.GetInt(66320)) = EnumLookup.GetInt(66324) <> 0
                        cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                        If copyBack(EnumLookup.GetInt(66328)) Then
                            row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66332))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                        End If
                        RangeFormatter.Run(RangeAccessor.GetRange(sheet, ValueUnwrapper.GetObject(cellRef), ValueUnwrapper.GetObject(Missing.Value)))
                        result = EnumLookup.GetInt(66336) <> 0
                        ' Returns at the first failing row, so later rows and all coloring stages
                        ' are skipped.
                        Return result
                    End If
                End If
            Next

            ' Fourth stage, following the third stage's rule: its own lookups give the row range
            ' and the trigger and required columns, and GetString2(49719) gives the message text.
            ' Address lookups and copy-back handling are unchanged.
            For row = EnumLookup.GetInt(66348) To EnumLookup.GetInt(66500) Step EnumLookup.GetInt(66496)
                cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), EnumLookup.GetInt(66352), ValueUnwrapper.GetObject(Missing.Value))
                args = New Object(EnumLookup.GetInt(66356) - 1) {}
                args(EnumLookup.GetInt(66360)) = row
                copyBack = New Boolean(EnumLookup.GetInt(66364) - 1) {}
                copyBack(EnumLookup.GetInt(66368)) = EnumLookup.GetInt(66372) <> 0
                cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                If copyBack(EnumLookup.GetInt(66376)) Then
                    row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66380))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                End If
                If MemberInvoker2.InvokeSheetMember(cellRef, Nothing, ManifestDataHolder.GetString2(33016), New Object(EnumLookup.GetInt(66384) - 1) {}, Nothing, Nothing, Nothing) IsNot Nothing Then
                    cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), EnumLookup.GetInt(66388), ValueUnwrapper.GetObject(Missing.Value))
                    args = New Object(EnumLookup.GetInt(66392) - 1) {}
                    args(EnumLookup.GetInt(66396)) = row
                    copyBack = New Boolean(EnumLookup.GetInt(66400) - 1) {}
                    copyBack(EnumLookup.GetInt(66404)) = EnumLookup.GetInt(66408) <> 0
                    cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                    If copyBack(EnumLookup.GetInt(66412)) Then
                        row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66416))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                    End If
                    ' Both the presence test and this length test fetch the cell afresh through
                    ' the Cells item and InvokeSheetMember, using the row value current at that
                    ' moment.
                    If CountChecker.GetLength(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(cellRef, Nothing, ManifestDataHolder.GetString2(33016), New Object(EnumLookup.GetInt(66420) - 1) {}, Nothing, Nothing, Nothing)))))) = 0 Then
                        Dim dr As DialogResult = MessageDisplayer.Show(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(49719), IndexFormatter.ToText(row - EnumLookup.GetInt(66424)), ManifestDataHolder.GetString2(49643)))
                        sheet = SheetAccessor.GetWorksheet(ExcelObj)
                        cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), EnumLookup.GetInt(66428), ValueUnwrapper.GetObject(Missing.Value))
                        args = New Object(EnumLookup.GetInt(66432) - 1) {}
                        args(EnumLookup.GetInt(66436)) = row
                        copyBack = New Boolean(EnumLookup.GetInt(66440) - 1) {}
                        copyBack(EnumLookup.GetInt(66444)) = EnumLookup.GetInt(66448) <> 0
                        cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                        If copyBack(EnumLookup.GetInt(66452)) Then
                            row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66456))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                        End If
                        ComRangeSelector.SelectRange(RangeAccessor.GetRange(sheet, ValueUnwrapper.GetObject(cellRef), ValueUnwrapper.GetObject(Missing.Value)))
                        sheet = SheetAccessor.GetWorksheet(ExcelObj)
                        cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), EnumLookup.GetInt(66460), ValueUnwrapper.GetObject(Missing.Value))
                        args = New Object(EnumLookup.GetInt(66464) - 1) {}
                        args(EnumLookup.GetInt(66468)) = row
                        copyBack = New Boolean(EnumLookup.GetInt(66472) - 1) {}
                        copyBack(EnumLookup.GetInt(66476)) = EnumLookup.GetInt(66480) <> 0
                        cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                        If copyBack(EnumLookup.GetInt(66484)) Then
                            row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66488))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                        End If
                        RangeFormatter.Run(RangeAccessor.GetRange(sheet, ValueUnwrapper.GetObject(cellRef), ValueUnwrapper.GetObject(Missing.Value)))
                        result = EnumLookup.GetInt(66492) <> 0
                        Return result
                    End If
                End If
            Next

            ' Fifth stage, on ExcelObj. It colors cells instead of stopping. Every cell in the
            ' column and row ranges that AreEqual does not match with Nothing is validated. Each
            ' failure gives the font a lookup color and adds to errorCount. Columns form the outer
            ' loop, so cells are visited column by column.
            For col = EnumLookup.GetInt(66504) To EnumLookup.GetInt(67168) Step EnumLookup.GetInt(67164)
                For cellRow = EnumLookup.GetInt(66508) To EnumLookup.GetInt(67160) Step EnumLookup.GetInt(67156)
                    ' Here the column is the loop variable col and the row travels through args. A
                    ' copy-back can therefore change cellRow and with it the inner loop position.
                    cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(Missing.Value))
                    args = New Object(EnumLookup.GetInt(66512) - 1) {}
                    args(EnumLookup.GetInt(66516)) = cellRow
                    copyBack = New Boolean(EnumLookup.GetInt(66520) - 1) {}
                    copyBack(EnumLookup.GetInt(66524)) = EnumLookup.GetInt(66528) <> 0
                    cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                    If copyBack(EnumLookup.GetInt(66532)) Then
                        cellRow = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66536))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                    End If
                    ' ConditionalEqualityChecker.AreEqual is called with Nothing and a lookup
                    ' flag. Only cells it reports as not equal to Nothing are checked; the others
                    ' keep their font untouched.
                    If Not ConditionalEqualityChecker.AreEqual(MemberInvoker2.InvokeSheetMember(cellRef, Nothing, ManifestDataHolder.GetString2(33016), New Object(EnumLookup.GetInt(66540) - 1) {}, Nothing, Nothing, Nothing), Nothing, EnumLookup.GetInt(66544) <> 0) Then
                        ' _assetMode picks the rule set. Two lookup mode values use IsValidIdList
                        ' on the main columns, and every other mode uses IsClassCodeMatch. In both
                        ' groups, a separate set of four columns is checked with IsLocationMatch.
                        If _assetMode = EnumLookup.GetInt(66548) Or _assetMode = EnumLookup.GetInt(66552) Then
                            ' In this mode, three columns first get the base color from
                            ' GetString2(43797). The failure color below replaces it only when
                            ' IsValidIdList rejects the cell, so each run recolors these cells
                            ' from scratch.
                            If col = EnumLookup.GetInt(66556) Or col = EnumLookup.GetInt(66560) Or col = EnumLookup.GetInt(66564) Then
                                sheet = SheetAccessor.GetWorksheet(ExcelObj)
                                cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(Missing.Value))
                                args = New Object(EnumLookup.GetInt(66568) - 1) {}
                                args(EnumLookup.GetInt(66572)) = cellRow
                                copyBack = New Boolean(EnumLookup.GetInt(66576) - 1) {}
                                copyBack(EnumLookup.GetInt(66580)) = EnumLookup.GetInt(66584) <> 0
                                cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                                If copyBack(EnumLookup.GetInt(66588)) Then
                                    cellRow = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66592))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                ' The font is reached by turning cellRef into a Range of sheet
                                ' with RangeAccessor.GetRange and reading its Font through
                                ' FontAccessor.GetFont.
                                cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(sheet, ValueUnwrapper.GetObject(cellRef), ValueUnwrapper.GetObject(Missing.Value)))
                                fontColor = ManifestDataHolder.GetString2(43797)
                                FontApplier.SetColor(cellFont, fontColor)
                                cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(Missing.Value))
                                args = New Object(EnumLookup.GetInt(66596) - 1) {}
                                args(EnumLookup.GetInt(66600)) = cellRow
                                copyBack = New Boolean(EnumLookup.GetInt(66604) - 1) {}
                                copyBack(EnumLookup.GetInt(66608)) = EnumLookup.GetInt(66612) <> 0
                                cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                                If copyBack(EnumLookup.GetInt(66616)) Then
                                    cellRow = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66620))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                ' The cell is fetched again after its font was set. Its value
                                ' passes through Clean, Normalize and AsString before
                                ' IsValidIdList sees it.
                                If Not IsValidIdList(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(cellRef, Nothing, ManifestDataHolder.GetString2(33016), New Object(EnumLookup.GetInt(66624) - 1) {}, Nothing, Nothing, Nothing)))))) Then
                                    sheet = SheetAccessor.GetWorksheet(ExcelObj)
                                    cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(Missing.Value))
                                    args = New Object(EnumLookup.GetInt(66628) - 1) {}
                                    args(EnumLookup.GetInt(66632)) = cellRow
                                    copyBack = New Boolean(EnumLookup.GetInt(66636) - 1) {}
                                    copyBack(EnumLookup.GetInt(66640)) = EnumLookup.GetInt(66644) <> 0
                                    cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                                    If copyBack(EnumLookup.GetInt(66648)) Then
                                        cellRow = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66652))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    End If
                                    cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(sheet, ValueUnwrapper.GetObject(cellRef), ValueUnwrapper.GetObject(Missing.Value)))
                                    fontColor = EnumLookup.GetInt(66656)
                                    FontApplier.SetColor(cellFont, fontColor)
                                    ' The failure is only counted; the loop moves on to the next
                                    ' cell. The total is judged once, after all coloring stages
                                    ' have run.
                                    errorCount = errorCount + EnumLookup.GetInt(66660)
                                End If
                            ElseIf col = EnumLookup.GetInt(66664) Or col = EnumLookup.GetInt(66668) Or col = EnumLookup.GetInt(66672) Or col = EnumLookup.GetInt(66676) Then
                                ' Four other columns in this mode are checked with IsLocationMatch
                                ' only. Their font is written only on failure, so a cell that
                                ' passes keeps whatever color it already had.
                                cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(Missing.Value))
                                args = New Object(EnumLookup.GetInt(66680) - 1) {}
                                args(EnumLookup.GetInt(66684)) = cellRow
                                copyBack = New Boolean(EnumLookup.GetInt(66688) - 1) {}
                                copyBack(EnumLookup.GetInt(66692)) = EnumLookup.GetInt(66696) <> 0
                                cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                                If copyBack(EnumLookup.GetInt(66700)) Then
                                    cellRow = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66704))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                If Not IsLocationMatch(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(cellRef, Nothing, ManifestDataHolder.GetString2(33016), New Object(EnumLookup.GetInt(66708) - 1) {}, Nothing, Nothing, Nothing)))))) Then
                                    sheet = SheetAccessor.GetWorksheet(ExcelObj)
                                    cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(Missing.Value))
                                    args = New Object(EnumLookup.GetInt(66712) - 1) {}
                                    args(EnumLookup.GetInt(66716)) = cellRow
                                    copyBack = New Boolean(EnumLookup.GetInt(66720) - 1) {}
                                    copyBack(EnumLookup.GetInt(66724)) = EnumLookup.GetInt(66728) <> 0
                                    cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                                    If copyBack(EnumLookup.GetInt(66732)) Then
                                        cellRow = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66736))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    End If
                                    cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(sheet, ValueUnwrapper.GetObject(cellRef), ValueUnwrapper.GetObject(Missing.Value)))
                                    fontColor = EnumLookup.GetInt(66740)
                                    FontApplier.SetColor(cellFont, fontColor)
                                    errorCount = errorCount + EnumLookup.GetInt(66744)
                                End If
                            Else
                                ' All remaining columns in this mode first get an RGB color from
                                ' three lookups via ColorFactory4.FromRgb, then face the same
                                ' IsValidIdList test as the first column group.
                                sheet = SheetAccessor.GetWorksheet(ExcelObj)
                                cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(Missing.Value))
                                args = New Object(EnumLookup.GetInt(66748) - 1) {}
                                args(EnumLookup.GetInt(66752)) = cellRow
                                copyBack = New Boolean(EnumLookup.GetInt(66756) - 1) {}
                                copyBack(EnumLookup.GetInt(66760)) = EnumLookup.GetInt(66764) <> 0
                                cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                                If copyBack(EnumLookup.GetInt(66768)) Then
                                    cellRow = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66772))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(sheet, ValueUnwrapper.GetObject(cellRef), ValueUnwrapper.GetObject(Missing.Value)))
                                fontColor = ColorFactory4.FromRgb(EnumLookup.GetInt(66776), EnumLookup.GetInt(66780), EnumLookup.GetInt(66784))
                                FontApplier.SetColor(cellFont, fontColor)
                                cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(Missing.Value))
                                args = New Object(EnumLookup.GetInt(66788) - 1) {}
                                args(EnumLookup.GetInt(66792)) = cellRow
                                copyBack = New Boolean(EnumLookup.GetInt(66796) - 1) {}
                                copyBack(EnumLookup.GetInt(66800)) = EnumLookup.GetInt(66804) <> 0
                                cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                                If copyBack(EnumLookup.GetInt(66808)) Then
                                    cellRow = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66812))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                If Not IsValidIdList(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(cellRef, Nothing, ManifestDataHolder.GetString2(33016), New Object(EnumLookup.GetInt(66816) - 1) {}, Nothing, Nothing, Nothing)))))) Then
                                    sheet = SheetAccessor.GetWorksheet(ExcelObj)
                                    cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(Missing.Value))
                                    args = New Object(EnumLookup.GetInt(66820) - 1) {}
                                    args(EnumLookup.GetInt(66824)) = cellRow
                                    copyBack = New Boolean(EnumLookup.GetInt(66828) - 1) {}
                                    copyBack(EnumLookup.GetInt(66832)) = EnumLookup.GetInt(66836) <> 0
                                    cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                                    If copyBack(EnumLookup.GetInt(66840)) Then
                                        cellRow = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66844))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    End If
                                    cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(sheet, ValueUnwrapper.GetObject(cellRef), ValueUnwrapper.GetObject(Missing.Value)))
                                    fontColor = EnumLookup.GetInt(66848)
                                    FontApplier.SetColor(cellFont, fontColor)
                                    errorCount = errorCount + EnumLookup.GetInt(66852)
                                End If
                            End If
                        ElseIf col = EnumLookup.GetInt(66856) Or col = EnumLookup.GetInt(66860) Or col = EnumLookup.GetInt(66864) Then
                            ' In the other modes, three columns take the GetString2(43797) base
                            ' color and must pass IsClassCodeMatch instead of IsValidIdList.
                            sheet = SheetAccessor.GetWorksheet(ExcelObj)
                            cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(Missing.Value))
                            args = New Object(EnumLookup.GetInt(66868) - 1) {}
                            args(EnumLookup.GetInt(66872)) = cellRow
                            copyBack = New Boolean(EnumLookup.GetInt(66876) - 1) {}
                            copyBack(EnumLookup.GetInt(66880)) = EnumLookup.GetInt(66884) <> 0
                            cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                            If copyBack(EnumLookup.GetInt(66888)) Then
                                cellRow = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66892))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                            End If
                            cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(sheet, ValueUnwrapper.GetObject(cellRef), ValueUnwrapper.GetObject(Missing.Value)))
                            fontColor = ManifestDataHolder.GetString2(43797)
                            FontApplier.SetColor(cellFont, fontColor)
                            cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(Missing.Value))
                            args = New Object(EnumLookup.GetInt(66896) - 1) {}
                            args(EnumLookup.GetInt(66900)) = cellRow
                            copyBack = New Boolean(EnumLookup.GetInt(66904) - 1) {}
                            copyBack(EnumLookup.GetInt(66908)) = EnumLookup.GetInt(66912) <> 0
                            cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                            If copyBack(EnumLookup.GetInt(66916)) Then
                                cellRow = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66920))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                            End If
                            If Not IsClassCodeMatch(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(cellRef, Nothing, ManifestDataHolder.GetString2(33016), New Object(EnumLookup.GetInt(66924) - 1) {}, Nothing, Nothing, Nothing)))))) Then
                                sheet = SheetAccessor.GetWorksheet(ExcelObj)
                                cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(Missing.Value))
                                args = New Object(EnumLookup.GetInt(66928) - 1) {}
                                args(EnumLookup.GetInt(66932)) = cellRow
                                copyBack = New Boolean(EnumLookup.GetInt(66936) - 1) {}
                                copyBack(EnumLookup.GetInt(66940)) = EnumLookup.GetInt(66944) <> 0
                                cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                                If copyBack(EnumLookup.GetInt(66948)) Then
                                    cellRow = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(66952))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(sheet, ValueUnwrapper.GetObject(cellRef), ValueUnwrapper.GetObject(Missing.Value)))
                                fontColor = EnumLookup.GetInt(66956)
                                FontApplier.SetColor(cellFont, fontColor)
                                errorCount = errorCount + EnumLookup.GetInt(66960)
                            End If
                        ElseIf col = EnumLookup.GetInt(66964) Or col = EnumLookup.GetInt(66968) Or col = EnumLookup.GetInt(66972) Or col = EnumLookup.GetInt(66976) Then
                            ' Four columns here use IsLocationMatch with the same failure-only
                            ' coloring as in the first mode group.
                            cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(Missing.Value))
                            args = New Object(EnumLookup.GetInt(66980) - 1) {}
                            args(EnumLookup.GetInt(66984)) = cellRow
                            copyBack = New Boolean(EnumLookup.GetInt(66988) - 1) {}
                            copyBack(EnumLookup.GetInt(66992)) = EnumLookup.GetInt(66996) <> 0
                            cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                            If copyBack(EnumLookup.GetInt(67000)) Then
                                cellRow = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(67004))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                            End If
                            If Not IsLocationMatch(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(cellRef, Nothing, ManifestDataHolder.GetString2(33016), New Object(EnumLookup.GetInt(67008) - 1) {}, Nothing, Nothing, Nothing)))))) Then
                                sheet = SheetAccessor.GetWorksheet(ExcelObj)
                                cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(Missing.Value))
                                args = New Object(EnumLookup.GetInt(67012) - 1) {}
                                args(EnumLookup.GetInt(67016)) = cellRow
                                copyBack = New Boolean(EnumLookup.GetInt(67020) - 1) {}
                                copyBack(EnumLookup.GetInt(67024)) = EnumLookup.GetInt(67028) <> 0
                                cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                                If copyBack(EnumLookup.GetInt(67032)) Then
                                    cellRow = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(67036))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(sheet, ValueUnwrapper.GetObject(cellRef), ValueUnwrapper.GetObject(Missing.Value)))
                                fontColor = EnumLookup.GetInt(67040)
                                FontApplier.SetColor(cellFont, fontColor)
                                errorCount = errorCount + EnumLookup.GetInt(67044)
                            End If
                        Else
                            ' Default branch for these modes: the RGB base color from three
                            ' lookups, then IsClassCodeMatch. A failure overwrites the base color
                            ' and is counted.
                            sheet = SheetAccessor.GetWorksheet(ExcelObj)
                            cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(Missing.Value))
                            args = New Object(EnumLookup.GetInt(67048) - 1) {}
                            args(EnumLookup.GetInt(67052)) = cellRow
                            copyBack = New Boolean(EnumLookup.GetInt(67056) - 1) {}
                            copyBack(EnumLookup.GetInt(67060)) = EnumLookup.GetInt(67064) <> 0
                            cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                            If copyBack(EnumLookup.GetInt(67068)) Then
                                cellRow = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(67072))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                            End If
                            cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(sheet, ValueUnwrapper.GetObject(cellRef), ValueUnwrapper.GetObject(Missing.Value)))
                            fontColor = ColorFactory4.FromRgb(EnumLookup.GetInt(67076), EnumLookup.GetInt(67080), EnumLookup.GetInt(67084))
                            FontApplier.SetColor(cellFont, fontColor)
                            cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(Missing.Value))
                            args = New Object(EnumLookup.GetInt(67088) - 1) {}
                            args(EnumLookup.GetInt(67092)) = cellRow
                            copyBack = New Boolean(EnumLookup.GetInt(67096) - 1) {}
                            copyBack(EnumLookup.GetInt(67100)) = EnumLookup.GetInt(67104) <> 0
                            cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                            If copyBack(EnumLookup.GetInt(67108)) Then
                                cellRow = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(67112))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                            End If
                            If Not IsClassCodeMatch(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(cellRef, Nothing, ManifestDataHolder.GetString2(33016), New Object(EnumLookup.GetInt(67116) - 1) {}, Nothing, Nothing, Nothing)))))) Then
                                sheet = SheetAccessor.GetWorksheet(ExcelObj)
                                cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(Missing.Value))
                                args = New Object(EnumLookup.GetInt(67120) - 1) {}
                                args(EnumLookup.GetInt(67124)) = cellRow
                                copyBack = New Boolean(EnumLookup.GetInt(67128) - 1) {}
                                copyBack(EnumLookup.GetInt(67132)) = EnumLookup.GetInt(67136) <> 0
                                cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                                If copyBack(EnumLookup.GetInt(67140)) Then
                                    cellRow = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(67144))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(sheet, ValueUnwrapper.GetObject(cellRef), ValueUnwrapper.GetObject(Missing.Value)))
                                fontColor = EnumLookup.GetInt(67148)
                                FontApplier.SetColor(cellFont, fontColor)
                                errorCount = errorCount + EnumLookup.GetInt(67152)
                            End If
                        End If
                    End If
                Next
            Next

            ' Sixth stage, on AxSpreadsheet1. Each cell is addressed as a column letter plus the
            ' fixed row text from GetString2(12221), so one row is checked across the column
            ' range. ColumnIndexConverter.ToColumn and ColumnLetterConverter.ToLetter turn col
            ' into that letter.
            For col = EnumLookup.GetInt(67172) To EnumLookup.GetInt(67456) Step EnumLookup.GetInt(67452)
                ' Each column has its own Try with an empty Catch. An exception in one column
                ' drops the rest of that column's steps, keeps any color already set, and moves on
                ' to the next column. The column's errorCount increment is lost only if the
                ' exception comes before it.
                Try
                    ' The lettered cell is checked only when its value, read through
                    ' RangeValueReader, is not equal to Nothing according to AreEqual. Empty cells
                    ' in the row keep their current font.
                    If Not ConditionalEqualityChecker.AreEqual(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)), Nothing, EnumLookup.GetInt(67176) <> 0) Then
                        If _assetMode = EnumLookup.GetInt(67180) Or _assetMode = EnumLookup.GetInt(67184) Then
                            ' Columns are picked by comparing the letter text with fixed strings
                            ' through StringComparer.CompareString, not by index as in the
                            ' ExcelObj stage. Each result is compared with a lookup value, and the
                            ' compare flag also comes from a lookup.
                            If AppHelpers.StringComparer.CompareString(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(3179), EnumLookup.GetInt(67188) <> 0) = EnumLookup.GetInt(67192) Or AppHelpers.StringComparer.CompareString(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(44551), EnumLookup.GetInt(67196) <> 0) = EnumLookup.GetInt(67200) Or AppHelpers.StringComparer.CompareString(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(3173), EnumLookup.GetInt(67204) <> 0) = EnumLookup.GetInt(67208) Then
                                cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value)))
                                fontColor = ManifestDataHolder.GetString2(43797)
                                FontApplier.SetColor(cellFont, fontColor)
                                cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(AxSpreadsheet1)), col, ValueUnwrapper.GetObject(Missing.Value))
                                args = New Object(EnumLookup.GetInt(67212) - 1) {}
                                args(EnumLookup.GetInt(67216)) = cellRow
                                copyBack = New Boolean(EnumLookup.GetInt(67220) - 1) {}
                                copyBack(EnumLookup.GetInt(67224)) = EnumLookup.GetInt(67228) <> 0
                                cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                                If copyBack(EnumLookup.GetInt(67232)) Then
                                    cellRow = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(67236))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                If Not IsValidIdList(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(cellRef, Nothing, ManifestDataHolder.GetString2(33016), New Object(EnumLookup.GetInt(67240) - 1) {}, Nothing, Nothing, Nothing)))))) Then
                                    cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value)))
                                    fontColor = EnumLookup.GetInt(67244)
                                    FontApplier.SetColor(cellFont, fontColor)
                                    errorCount = errorCount + EnumLookup.GetInt(67248)
                                End If
                            ElseIf AppHelpers.StringComparer.CompareString(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(44539), EnumLookup.GetInt(67252) <> 0) = EnumLookup.GetInt(67256) Or AppHelpers.StringComparer.CompareString(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(3176), EnumLookup.GetInt(67260) <> 0) = EnumLookup.GetInt(67264) Or AppHelpers.StringComparer.CompareString(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(44530), EnumLookup.GetInt(67268) <> 0) = EnumLookup.GetInt(67272) Then
                                ' Three other letters in this mode are checked with
                                ' IsValidAmountList, the only use of that validator here. As with
                                ' the location columns, their font changes only on failure.
                                cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(AxSpreadsheet1)), col, ValueUnwrapper.GetObject(Missing.Value))
                                args = New Object(EnumLookup.GetInt(67276) - 1) {}
                                args(EnumLookup.GetInt(67280)) = cellRow
                                copyBack = New Boolean(EnumLookup.GetInt(67284) - 1) {}
                                copyBack(EnumLookup.GetInt(67288)) = EnumLookup.GetInt(67292) <> 0
                                cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                                If copyBack(EnumLookup.GetInt(67296)) Then
                                    cellRow = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(67300))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                If Not IsValidAmountList(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(cellRef, Nothing, ManifestDataHolder.GetString2(33016), New Object(EnumLookup.GetInt(67304) - 1) {}, Nothing, Nothing, Nothing)))))) Then
                                    cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value)))
                                    fontColor = EnumLookup.GetInt(67308)
                                    FontApplier.SetColor(cellFont, fontColor)
                                    errorCount = errorCount + EnumLookup.GetInt(67312)
                                End If
                            Else
                                ' Remaining letters in this mode get the RGB base color from three
                                ' lookups. Then the value returned through the Cells item and
                                ' InvokeSheetMember is tested with IsValidIdList.
                                cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value)))
                                fontColor = ColorFactory4.FromRgb(EnumLookup.GetInt(67316), EnumLookup.GetInt(67320), EnumLookup.GetInt(67324))
                                FontApplier.SetColor(cellFont, fontColor)
                                cellItem = ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(AxSpreadsheet1)), col, ValueUnwrapper.GetObject(Missing.Value))
                                args = New Object(EnumLookup.GetInt(67328) - 1) {}
                                args(EnumLookup.GetInt(67332)) = cellRow
                                copyBack = New Boolean(EnumLookup.GetInt(67336) - 1) {}
                                copyBack(EnumLookup.GetInt(67340)) = EnumLookup.GetInt(67344) <> 0
                                cellRef = MemberInvoker2.InvokeSheetMember(cellItem, Nothing, ManifestDataHolder.GetString2(49567), args, Nothing, Nothing, copyBack)
                                If copyBack(EnumLookup.GetInt(67348)) Then
                                    cellRow = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(EnumLookup.GetInt(67352))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                If Not IsValidIdList(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(cellRef, Nothing, ManifestDataHolder.GetString2(33016), New Object(EnumLookup.GetInt(67356) - 1) {}, Nothing, Nothing, Nothing)))))) Then
                                    cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value)))
                                    fontColor = EnumLookup.GetInt(67360)
                                    FontApplier.SetColor(cellFont, fontColor)
                                    errorCount = errorCount + EnumLookup.GetInt(67364)
                                End If
                            End If
                        ElseIf AppHelpers.StringComparer.CompareString(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(3179), EnumLookup.GetInt(67368) <> 0) = EnumLookup.GetInt(67372) Or AppHelpers.StringComparer.CompareString(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(44533), EnumLookup.GetInt(67376) <> 0) = EnumLookup.GetInt(67380) Or AppHelpers.StringComparer.CompareString(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(3173), EnumLookup.GetInt(67384) <> 0) = EnumLookup.GetInt(67388) Then
                            ' For the other modes, the value is read straight from the lettered
                            ' range with RangeValueReader.GetValue and handed to IsClassCodeMatch
                            ' after the base color is set.
                            cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value)))
                            fontColor = ManifestDataHolder.GetString2(43797)
                            FontApplier.SetColor(cellFont, fontColor)
                            If Not IsClassCodeMatch(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))))) Then
                                cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value)))
                                fontColor = EnumLookup.GetInt(67392)
                                FontApplier.SetColor(cellFont, fontColor)
                                errorCount = errorCount + EnumLookup.GetInt(67396)
                            End If
                        ElseIf AppHelpers.StringComparer.CompareString(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(44539), EnumLookup.GetInt(67400) <> 0) = EnumLookup.GetInt(67404) Or AppHelpers.StringComparer.CompareString(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(3176), EnumLookup.GetInt(67408) <> 0) = EnumLookup.GetInt(67412) Or AppHelpers.StringComparer.CompareString(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(44530), EnumLookup.GetInt(67416) <> 0) = EnumLookup.GetInt(67420) Then
                            ' These three letters use IsLocationMatch on the range value and color
                            ' the font only on failure.
                            If Not IsLocationMatch(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))))) Then
                                cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value)))
                                fontColor = EnumLookup.GetInt(67424)
                                FontApplier.SetColor(cellFont, fontColor)
                                errorCount = errorCount + EnumLookup.GetInt(67428)
                            End If
                        Else
                            ' Default letters in the other modes: the RGB base color from their
                            ' own three lookups, then IsClassCodeMatch, with failures recolored
                            ' and counted.
                            cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value)))
                            fontColor = ColorFactory4.FromRgb(EnumLookup.GetInt(67432), EnumLookup.GetInt(67436), EnumLookup.GetInt(67440))
                            FontApplier.SetColor(cellFont, fontColor)
                            If Not IsClassCodeMatch(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))))) Then
                                cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value)))
                                fontColor = EnumLookup.GetInt(67444)
                                FontApplier.SetColor(cellFont, fontColor)
                                errorCount = errorCount + EnumLookup.GetInt(67448)
                            End If
                        End If
                    End If
                Catch cellError As Exception
                End Try
            Next

            ' Seventh stage, run only when AdditionsCheckBox is checked. It scans Excel_AI column
            ' by column and row by row, validating each cell until it meets a row whose key-column
            ' cell is empty.
            If CheckBoxStateReader.IsChecked(AdditionsCheckBox) Then
                For col = EnumLookup.GetInt(67460) To EnumLookup.GetInt(67532) Step EnumLookup.GetInt(67528)
                    For cellRow = EnumLookup.GetInt(67464) To EnumLookup.GetInt(67524) Step EnumLookup.GetInt(67520)
                        ' An empty key cell (CompareString equal to 0 against the empty string)
                        ' ends the row loop for the current column only; the next column starts
                        ' again from the first row. The key cell always uses the fixed column
                        ' string from GetString2(43469), not col.
                        If AppHelpers.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(cellRow)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), "", EnumLookup.GetInt(67468) <> 0) = 0 Then
                            Exit For
                        End If
                        ' Unlike the ExcelObj and AxSpreadsheet1 stages, this text skips
                        ' TextConverter.Normalize and there is no column grouping. Every column in
                        ' the range uses IsValidIdList in the two lookup modes and
                        ' IsClassCodeMatch in all others.
                        If _assetMode = EnumLookup.GetInt(67472) Or _assetMode = EnumLookup.GetInt(67476) Then
                            If Not IsValidIdList(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), IndexFormatter.ToText(cellRow)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))))) Then
                                cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), IndexFormatter.ToText(cellRow)), ValueUnwrapper.GetObject(Missing.Value)))
                                fontColor = EnumLookup.GetInt(67480)
                                FontApplier.SetColor(cellFont, fontColor)
                                errorCount = errorCount + EnumLookup.GetInt(67484)
                            Else
                                ' A passing cell is set explicitly to the RGB color. A cell that
                                ' was marked on an earlier call therefore loses the failure color
                                ' once it is valid.
                                cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), IndexFormatter.ToText(cellRow)), ValueUnwrapper.GetObject(Missing.Value)))
                                fontColor = ColorFactory4.FromRgb(EnumLookup.GetInt(67488), EnumLookup.GetInt(67492), EnumLookup.GetInt(67496))
                                FontApplier.SetColor(cellFont, fontColor)
                            End If
                        ElseIf Not IsClassCodeMatch(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), IndexFormatter.ToText(cellRow)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))))) Then
                            cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), IndexFormatter.ToText(cellRow)), ValueUnwrapper.GetObject(Missing.Value)))
                            fontColor = EnumLookup.GetInt(67500)
                            FontApplier.SetColor(cellFont, fontColor)
                            errorCount = errorCount + EnumLookup.GetInt(67504)
                        Else
                            ' Valid class codes likewise get the RGB color from their own three
                            ' lookups, so this stage rewrites every font it visits.
                            cellFont = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), IndexFormatter.ToText(cellRow)), ValueUnwrapper.GetObject(Missing.Value)))
                            fontColor = ColorFactory4.FromRgb(EnumLookup.GetInt(67508), EnumLookup.GetInt(67512), EnumLookup.GetInt(67516))
                            FontApplier.SetColor(cellFont, fontColor)
                        End If
                    Next
                Next
            End If

            ' Final decision. The total from all three coloring stages is compared with a lookup
            ' threshold. Above it, a message box with lookup-defined buttons and icon is shown,
            ' and a lookup-derived result is returned whatever button is pressed.
            If errorCount > EnumLookup.GetInt(67536) Then
                Dim dr As DialogResult = MessageBoxPresenter.Show(ManifestDataHolder.GetString2(49810), ManifestDataHolder.GetString2(49885), CType(EnumLookup.GetInt(67540), MessageBoxButtons), CType(EnumLookup.GetInt(67544), MessageBoxIcon))
                result = EnumLookup.GetInt(67548) <> 0
                Return result
            End If
            ' Reached only when every early check passed and errorCount stayed at or below the
            ' threshold.
            result = EnumLookup.GetInt(67552) <> 0
        Catch ex As Exception
        End Try
        ' Also reached after any exception caught above. Every earlier assignment to result is
        ' followed directly by Return, so result is then still False.
        Return result
    End Function
End Class
