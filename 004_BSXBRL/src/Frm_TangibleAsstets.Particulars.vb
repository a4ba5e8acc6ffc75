' Places a name picked in a dialog into the active cell of an OWC11 spreadsheet, then tints the
' cell's row according to the report type. Before writing, ProcessParticulars checks the pick
' against the names already in rows 9 to 100 and against related entries in the AssetData tables,
' and stops with a message on any conflict. AppSettings.SelectedName and SelectedCode carry the
' dialog's choice into ProcessParticulars, which clears SelectedName only after a successful
' write. ApplyCellStyles repaints rows 9 to 26 using the same tint rule. setCellStateCode turns
' the active cell's address into _resultRow, and the AxSpreadsheet1 handlers pass figures through
' ComputeAdjustedValue and then call FillReportHeaders.
Imports App

Partial Public Class Frm_TangibleAsstets
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole pick-and-place sequence: the dialog, an empty-choice exit, the duplicate and
    ''' conflict scans, the write into the active cell, and the row tint. Every early Exit Sub
    ''' returns before SelectedName is cleared, so a rejected choice stays in AppSettings until the
    ''' next dialog replaces it.
    ''' </summary>
    Private Sub ProcessParticulars()
        Try
            Dim CalcAmt As Decimal = 0
            Dim n1 As String = ""
            Dim n2 As String = ""

            Dim RowIdx1 As Integer = 9
            Dim res2 As DialogResult

            ' The dialog returns its choice through AppSettings.SelectedName and SelectedCode, not
            ' through this DialogResult, so those settings must be filled before it closes.
            res2 = DialogRunner.Run(New frm_Particulars())

            ' An empty SelectedName ends the method before any sheet access, so a dialog closed
            ' without a choice writes nothing.
            If App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.SelectedName), "", ManifestKeyHolder.GetInt(45924) <> 0) = 0 Then
                Exit Sub
            End If

            ' bsColl is replaced by LoadCategories on every inner pass, so it always describes the
            ' sheet row currently being scanned.
            Dim bsColl As ArrayList = ListFactory.CreateStyle()
            ' Scans 100 − 9 + 1 = 92 rows of the list column. Each row is read fresh through
            ' RangeAccessor on every use, so the scan sees edits made earlier in the same call.
            For RowIdx1 = 9 To 100

                ' Rows whose cleaned text is not longer than the stored threshold are skipped, so
                ' blank rows between entries don't stop the scan.
                If CountChecker.Length(TextConverter.Normalize(SessionState.Clean(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(RowIdx1)), Reflection.Missing.Value))))) > ManifestKeyHolder.GetInt(45932) Then
                    ' Two entries clash when the account derived from this row's text matches the
                    ' account derived from the chosen name. For example, if the row 14 entry and
                    ' the new choice resolve to the same account, nothing is written and the
                    ' method returns.
                    If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(GetAccountOfCell(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(RowIdx1)), Reflection.Missing.Value)))))), TextNormalizer.Normalize(StringConverter2.AsString(GetAccountOfCell(AppSettings.SelectedName))), ManifestKeyHolder.GetInt(45936) <> 0) = 0 Then
                        ' The message appears only when the active cell already holds this row's
                        ' value. The Exit Sub below runs on either outcome, so a second entry for
                        ' the same account is always refused.
                        If RangeEquality.AreEqual(RangeContentReader.GetValue(ActiveRangeGetter.GetActive(ExcelObj)), RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(RowIdx1)), Reflection.Missing.Value)), ManifestKeyHolder.GetInt(45940) <> 0) Then
                            Dim res As DialogResult = MessageBoxPresenter.Show(ManifestDataHolder.GetString2(67131), ManifestDataHolder.GetString2(49885), CType(ManifestKeyHolder.GetInt(45944), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(45948), MessageBoxIcon))
                        End If
                        Exit Sub
                    End If

                    ' First conflict pass over the table rows whose 49043 column equals
                    ' SelectedCode. A Nothing filter is replaced by an empty string before it is
                    ' passed to RowSelector2.
                    For Each row As DataRow In RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetData), ManifestDataHolder.GetString2(45816)), If(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49043), AppSettings.SelectedCode), ""))
                        bsColl = LoadCategories(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(RowIdx1)), Reflection.Missing.Value))))

                        ' CalcAmt comes from the 49073 column of the row that matches one bsColl
                        ' item. If no row matches, indexing the empty result throws, and the outer
                        ' Catch shows the error instead of writing.
                        CalcAmt = CDec(NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetData), ManifestDataHolder.GetString2(45816)), If(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(IndexedItemReader.GetItem(bsColl, ManifestKeyHolder.GetInt(45956))))), ""))(ManifestKeyHolder.GetInt(45960)), ManifestDataHolder.GetString2(49073)))))
                        ' n1 labels the selected code and n2 labels the bsColl-linked row. Each
                        ' label joins two columns of the looked-up row with the 4552 separator.
                        n1 = FilterBuilder3.BuildFilter(SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetData), ManifestDataHolder.GetString2(45816)), If(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), AppSettings.SelectedCode), ""))(ManifestKeyHolder.GetInt(45964)), ManifestDataHolder.GetString2(45964))), ManifestDataHolder.GetString2(4552), SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetData), ManifestDataHolder.GetString2(45816)), If(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), AppSettings.SelectedCode), ""))(ManifestKeyHolder.GetInt(45968)), ManifestDataHolder.GetString2(45859))))
                        n2 = FilterBuilder3.BuildFilter(SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetData), ManifestDataHolder.GetString2(45816)), If(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(IndexedItemReader.GetItem(bsColl, ManifestKeyHolder.GetInt(45972))))), ""))(ManifestKeyHolder.GetInt(45976)), ManifestDataHolder.GetString2(45964))), ManifestDataHolder.GetString2(4552), SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetData), ManifestDataHolder.GetString2(45816)), If(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(IndexedItemReader.GetItem(bsColl, ManifestKeyHolder.GetInt(45980))))), ""))(ManifestKeyHolder.GetInt(45984)), ManifestDataHolder.GetString2(45859))))

                        ' A clash here means either the bsColl item or CalcAmt equals this row's
                        ' 49090 value. VB's Or evaluates both sides, so both conversions run even
                        ' when the first comparison already matches.
                        If DoubleConverter.ToDouble(IndexedItemReader.GetItem(bsColl, ManifestKeyHolder.GetInt(45988))) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(49090)))) Or
                            DecimalAccessor.GetValue(CalcAmt) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(49090)))) Then
                            ' The joined message puts n2 before n1 and returns before anything is
                            ' written to the sheet.
                            Dim res As DialogResult = MessageDisplayer.Show(ArrayJoiner.JoinValues(New String() {ManifestDataHolder.GetString2(49099), n2, ManifestDataHolder.GetString2(49180), n1, ManifestDataHolder.GetString2(43345)}))
                            Exit Sub
                        End If
                    Next

                    ' Second conflict pass filters on the 49062 column instead of 49043. The 49062
                    ' column is also the key used to build every label in both passes.
                    For Each row2 As DataRow In RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetData), ManifestDataHolder.GetString2(45816)), If(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), AppSettings.SelectedCode), ""))
                        bsColl = LoadCategories(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(RowIdx1)), Reflection.Missing.Value))))
                        CalcAmt = CDec(NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetData), ManifestDataHolder.GetString2(45816)), If(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(IndexedItemReader.GetItem(bsColl, ManifestKeyHolder.GetInt(46024))))), ""))(ManifestKeyHolder.GetInt(46028)), ManifestDataHolder.GetString2(49073)))))
                        n2 = FilterBuilder3.BuildFilter(SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetData), ManifestDataHolder.GetString2(45816)), If(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), AppSettings.SelectedCode), ""))(ManifestKeyHolder.GetInt(46032)), ManifestDataHolder.GetString2(45964))), ManifestDataHolder.GetString2(4552), SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetData), ManifestDataHolder.GetString2(45816)), If(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), AppSettings.SelectedCode), ""))(ManifestKeyHolder.GetInt(46036)), ManifestDataHolder.GetString2(45859))))
                        n1 = FilterBuilder3.BuildFilter(SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetData), ManifestDataHolder.GetString2(45816)), If(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(IndexedItemReader.GetItem(bsColl, ManifestKeyHolder.GetInt(46040))))), ""))(ManifestKeyHolder.GetInt(46044)), ManifestDataHolder.GetString2(45964))), ManifestDataHolder.GetString2(4552), SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetData), ManifestDataHolder.GetString2(45816)), If(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(IndexedItemReader.GetItem(bsColl, ManifestKeyHolder.GetInt(46048))))), ""))(ManifestKeyHolder.GetInt(46052)), ManifestDataHolder.GetString2(45859))))
                        Dim n3 As String = FilterBuilder3.BuildFilter(SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetData), ManifestDataHolder.GetString2(45816)), If(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(IndexedItemReader.GetItem(bsColl, ManifestKeyHolder.GetInt(46056))))), ""))(ManifestKeyHolder.GetInt(46060)), ManifestDataHolder.GetString2(45964))), ManifestDataHolder.GetString2(4552), SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetData), ManifestDataHolder.GetString2(45816)), If(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(IndexedItemReader.GetItem(bsColl, ManifestKeyHolder.GetInt(46064))))), ""))(ManifestKeyHolder.GetInt(46068)), ManifestDataHolder.GetString2(45859))))

                        ' A zero CalcAmt keeps the n1 label built from the bsColl item. A non-zero
                        ' CalcAmt relabels n1 from the row whose 49062 column equals CalcAmt's
                        ' text.
                        If DecimalCompare.Compare(CalcAmt, Decimal.Zero) <> 0 Then
                            n1 = FilterBuilder3.BuildFilter(SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetData), ManifestDataHolder.GetString2(45816)), If(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), TextValueConverter.ToText(CalcAmt)), ""))(ManifestKeyHolder.GetInt(46072)), ManifestDataHolder.GetString2(45964))), ManifestDataHolder.GetString2(4552), SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetData), ManifestDataHolder.GetString2(45816)), If(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), TextValueConverter.ToText(CalcAmt)), ""))(ManifestKeyHolder.GetInt(46076)), ManifestDataHolder.GetString2(45859))))
                        End If

                        ' This pass compares the bsColl item with row2's 49073 column, the same
                        ' column CalcAmt is read from. The message below lists n1 before n2, the
                        ' reverse of the first pass.
                        If DoubleConverter.ToDouble(IndexedItemReader.GetItem(bsColl, ManifestKeyHolder.GetInt(46080))) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(row2, ManifestDataHolder.GetString2(49073)))) Then
                            Dim res As DialogResult = MessageDisplayer.Show(ArrayJoiner.JoinValues(New String() {ManifestDataHolder.GetString2(49332), n1, ManifestDataHolder.GetString2(49415), n2, ManifestDataHolder.GetString2(43345)}))
                            Exit Sub
                        End If
                    Next
                End If
            Next

            ' The sheet-protection check and SetSheetFlag call run here, before the cell write, in
            ' the same way as in OnSheetRefresh and OnCommandExecute.
            If EnabledFlagReader.isWorkSheetProtect(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj))) Then
                SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj)), True)
            End If

            ' The name goes into whatever cell is active at this moment. The colouring below
            ' derives its row from this same active cell.
            RangeWriter.SetCellValue(ActiveRangeGetter.GetActive(ExcelObj), Reflection.Missing.Value, AppSettings.SelectedName)

            Dim rngAddress As String = RangeAddressReader.GetAddress(ActiveRangeGetter.GetActive(ExcelObj), Reflection.Missing.Value, Reflection.Missing.Value, CType(ManifestKeyHolder.GetInt(46136), OWC11.XlReferenceStyle), Reflection.Missing.Value, Reflection.Missing.Value)
            ' ColName is cut from the address starting at a stored offset. RowIdx is parsed from
            ' the text after the 58819 separator, and ColName is then trimmed to the text before
            ' that separator.
            Dim ColName As String = StringSlicer.Substring(RangeAddressReader.GetAddress(ActiveRangeGetter.GetActive(ExcelObj), Reflection.Missing.Value, Reflection.Missing.Value, CType(ManifestKeyHolder.GetInt(46140), OWC11.XlReferenceStyle), Reflection.Missing.Value, Reflection.Missing.Value), ManifestKeyHolder.GetInt(46144))
            Dim RowIdx As Integer = CodeConverter.ToInt(StringSlicer.Substring(ColName, CharIndexFinder.Find(ColName, ManifestDataHolder.GetString2(58819)) + ManifestKeyHolder.GetInt(46148)))
            ColName = SubstringExtractor.Slice(ColName, ManifestKeyHolder.GetInt(46152), IndexFinder.IndexOf(ColName, ManifestDataHolder.GetString2(58819)))

            ' Only the two report names 42074 and 42126 get a tint. For any other ReportName the
            ' row keeps its current colour.
            If App.StringComparer.CompareString(TextNormalizer.Normalize(ReportName), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(42074)), ManifestKeyHolder.GetInt(46156) <> 0) = 0 Then
                ' ColorCodeProvider's colour is used only when all three comparisons differ from
                ' their stored values. Otherwise ColorProvider's colour is used. The tinted cell
                ' is in column 43833 at RowIdx.
                If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(AppSettings.SelectedName)), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(62287))), ManifestKeyHolder.GetInt(46160) <> 0) <> ManifestKeyHolder.GetInt(46164) And
                    App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(AppSettings.SelectedName)), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(62378))), ManifestKeyHolder.GetInt(46168) <> 0) <> ManifestKeyHolder.GetInt(46172) And
                    App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(AppSettings.SelectedName)), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(62449))), ManifestKeyHolder.GetInt(46176) <> 0) <> ManifestKeyHolder.GetInt(46180) Then
                    InteriorStyleSetter.SetColor(InteriorGetter.GetInterior(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43833), IndexBoxer.ToText(RowIdx)), Reflection.Missing.Value)), ColorCodeProvider.GetColor())
                Else
                    InteriorStyleSetter.SetColor(InteriorGetter.GetInterior(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43833), IndexBoxer.ToText(RowIdx)), Reflection.Missing.Value)), ColorProvider.GetColor())
                End If
            ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(ReportName), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(42126)), ManifestKeyHolder.GetInt(46184) <> 0) = 0 Then
                ' Same rule for the second report type, but with two comparison keys and the 44560
                ' column.
                If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(AppSettings.SelectedName)), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(44563))), ManifestKeyHolder.GetInt(46188) <> 0) <> ManifestKeyHolder.GetInt(46192) And
                    App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(AppSettings.SelectedName)), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(44668))), ManifestKeyHolder.GetInt(46196) <> 0) <> ManifestKeyHolder.GetInt(46200) Then
                    InteriorStyleSetter.SetColor(InteriorGetter.GetInterior(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44560), IndexBoxer.ToText(RowIdx)), Reflection.Missing.Value)), ColorCodeProvider.GetColor())
                Else
                    InteriorStyleSetter.SetColor(InteriorGetter.GetInterior(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44560), IndexBoxer.ToText(RowIdx)), Reflection.Missing.Value)), ColorProvider.GetColor())
                End If
            End If

            ' This line is reached only after a successful write, so the next call starts from
            ' whatever the dialog sets.
            AppSettings.SelectedName = ""

        Catch ex As Exception
            ' Any failure in the scans, the lookups or the address parsing lands here, and
            ' SelectedName is left set.
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Repaints rows 9 to 26 (26 − 9 + 1 = 18 rows) using the same colour rule as the end of
    ''' ProcessParticulars. Each row's own list-column text decides its colour, rather than
    ''' SelectedName.
    ''' </summary>
    Private Sub ApplyCellStyles()
        Dim I2 As Integer = 9
        Do While I2 <= 26
            ' Rows whose key text is not longer than the threshold are not touched at all, so an
            ' emptied row keeps whatever colour it had before.
            If CountChecker.Length(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(I2)), Reflection.Missing.Value)))) > ManifestKeyHolder.GetInt(46208) Then
                ' The report-name branches and colour columns match the ones in
                ' ProcessParticulars. A ReportName that matches neither leaves the row unchanged.
                If App.StringComparer.CompareString(TextNormalizer.Normalize(ReportName), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(42074)), ManifestKeyHolder.GetInt(46212) <> 0) = 0 Then
                    If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(I2)), Reflection.Missing.Value))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(62287))), ManifestKeyHolder.GetInt(46216) <> 0) <> ManifestKeyHolder.GetInt(46220) And
                        App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(I2)), Reflection.Missing.Value))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(62378))), ManifestKeyHolder.GetInt(46224) <> 0) <> ManifestKeyHolder.GetInt(46228) And
                        App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(I2)), Reflection.Missing.Value))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(62449))), ManifestKeyHolder.GetInt(46232) <> 0) <> ManifestKeyHolder.GetInt(46236) Then
                        InteriorStyleSetter.SetColor(InteriorGetter.GetInterior(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43833), IndexBoxer.ToText(I2)), Reflection.Missing.Value)), ColorCodeProvider.GetColor())
                    Else
                        InteriorStyleSetter.SetColor(InteriorGetter.GetInterior(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43833), IndexBoxer.ToText(I2)), Reflection.Missing.Value)), ColorProvider.GetColor())
                    End If
                ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(ReportName), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(42126)), ManifestKeyHolder.GetInt(46240) <> 0) = 0 Then
                    If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(I2)), Reflection.Missing.Value))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(44563))), ManifestKeyHolder.GetInt(46244) <> 0) <> ManifestKeyHolder.GetInt(46248) And
                        App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(I2)), Reflection.Missing.Value))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(44668))), ManifestKeyHolder.GetInt(46252) <> 0) <> ManifestKeyHolder.GetInt(46256) Then
                        InteriorStyleSetter.SetColor(InteriorGetter.GetInterior(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44560), IndexBoxer.ToText(I2)), Reflection.Missing.Value)), ColorCodeProvider.GetColor())
                    Else
                        InteriorStyleSetter.SetColor(InteriorGetter.GetInterior(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44560), IndexBoxer.ToText(I2)), Reflection.Missing.Value)), ColorProvider.GetColor())
                    End If
                End If
            End If
            ' The counter is advanced by hand because this is a Do While loop. Removing this line
            ' would make the loop repeat row 9 forever.
            I2 += 1
        Loop
    End Sub

    ''' <summary>
    ''' Sets _resultRow to the numeric row part of the active cell's address. It finds the first
    ''' character that converts to an integer and parses everything from that character to the end.
    ''' </summary>
    Public Sub setCellStateCode()
        Try
            Dim CellAddr As String
            Dim idx As Integer
            ' The reference style passed here comes from a stored number, so the address text
            ' format depends on that setting.
            CellAddr = RangeAddressReader.GetAddress(ActiveRangeGetter.GetActive(ExcelObj), Reflection.Missing.Value, Reflection.Missing.Value, CType(ManifestKeyHolder.GetInt(46268), OWC11.XlReferenceStyle), Reflection.Missing.Value, Reflection.Missing.Value)
            idx = ManifestKeyHolder.GetInt(46272)
            ' Start, end margin and step all come from stored numbers. For a text like AB27
            ' scanned one character at a time from index 0, the first digit is at index 2.
            For idx = ManifestKeyHolder.GetInt(46280) To CountChecker.Length(CellAddr) - ManifestKeyHolder.GetInt(46276) Step ManifestKeyHolder.GetInt(46288)
                Dim Ch As String = StringConverter.ToText(SubstringExtractor.Slice(CellAddr, idx, ManifestKeyHolder.GetInt(46284)))
                If IsValidValue(Ch) Then
                    ' Slice takes a start and a length, so length minus idx keeps the rest of the
                    ' string. In the AB27 example that is 27, and _resultRow becomes 27.
                    Dim RowPart As String = SubstringExtractor.Slice(CellAddr, idx, CountChecker.Length(CellAddr) - idx)
                    ' The first digit found ends the method. If no character passes IsValidValue,
                    ' _resultRow keeps its previous value.
                    _resultRow = CodeConverter.ToInt(RowPart)
                    Exit Sub
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only whether IntConverter.ToInteger throws matters here. Success returns the flag stored
    ''' under 46292 and failure returns the flag under 46296, and the converted number is discarded.
    ''' </summary>
    Private Function IsValidValue(ByVal value As Object) As Boolean
        Try
            Dim num As Integer = IntConverter.ToInteger(value)
            Return ManifestKeyHolder.GetInt(46292) <> 0
        Catch ex As Exception
            Return ManifestKeyHolder.GetInt(46296) <> 0
        End Try
    End Function

    ''' <summary>
    ''' Shown fires after the form is first displayed, so LayoutLabels runs once the controls have
    ''' their displayed sizes.
    ''' </summary>
    Private Sub OnFormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        LayoutLabels()
    End Sub

    ''' <summary>
    ''' Both mouse buttons' down and up events reuse HandleKeyDown and pass Nothing as its event
    ''' argument, so no key data is available on this path.
    ''' </summary>
    Private Sub OnCellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ExcelObj.MouseDown
        HandleKeyDown(sender, Nothing)
    End Sub

    Private Sub OnCellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ExcelObj.MouseUp
        HandleKeyDown(sender, Nothing)
    End Sub

    ''' <summary>
    ''' There is no Handles clause, so this runs only where it is attached with AddHandler.
    ''' </summary>
    Private Sub OnSheetRefresh(ByVal sender As Object, ByVal e As System.EventArgs)
        If EnabledFlagReader.isWorkSheetProtect(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj))) Then
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj)), True)
        End If
        ' After the protection step, any shapes selected on ExcelObj are deselected.
        SpreadsheetActionRunner.unSelectShapes(ExcelObj)
    End Sub

    ''' <summary>
    ''' Reformats one row of AxSpreadsheet1 across 92 consecutive columns after every spreadsheet
    ''' command, then refreshes the report headers.
    ''' </summary>
    Private Sub OnCommandExecute(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_CommandExecuteEvent) Handles AxSpreadsheet1.CommandExecute

        Try
            If EnabledFlagReader.isWorkSheetProtect(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(AxSpreadsheet1))) Then
                SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(AxSpreadsheet1)), True)
            End If
            ' ColIdx sets the first column, and each pass moves it by the stored step.
            Dim ColIdx As Integer = ManifestKeyHolder.GetInt(46308)
            ' RowIdx2 only counts passes and never appears in an address. The loop walks one fixed
            ' row across columns, with ColIdx moving on each pass. 100 − 9 + 1 gives 92 passes.
            For RowIdx2 As Integer = 9 To 100
                ' Empty cells are left alone but still advance ColIdx at the bottom of the loop.
                If App.StringComparer.CompareString(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(ColIdx)), ManifestDataHolder.GetString2(12221)), Reflection.Missing.Value)))), "", ManifestKeyHolder.GetInt(46316) <> 0) <> 0 Then
                    ' A cell that holds exactly the 6934 text is cleared instead of being
                    ' reformatted.
                    If App.StringComparer.CompareString(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(ColIdx)), ManifestDataHolder.GetString2(12221)), Reflection.Missing.Value)))), ManifestDataHolder.GetString2(6934), ManifestKeyHolder.GetInt(46320) <> 0) = 0 Then
                        RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(ColIdx)), ManifestDataHolder.GetString2(12221)), Reflection.Missing.Value), Reflection.Missing.Value, "")
                        ' Continue For skips the column advance at the bottom of the loop, so the
                        ' column is advanced here.
                        ColIdx += ManifestKeyHolder.GetInt(46336)
                        Continue For
                    End If
                    ' The 58269 format is applied only when DefaultDateFormat matches 42025 and
                    ' _currentYear is one of the two stored values. Every other combination falls
                    ' to the 58274 format.
                    If App.StringComparer.CompareString(AppSettings.DefaultDateFormat, ManifestDataHolder.GetString2(42025), ManifestKeyHolder.GetInt(46324) <> 0) = 0 Then
                        If _currentYear = ManifestKeyHolder.GetInt(46328) Or _currentYear = ManifestKeyHolder.GetInt(46332) Then
                            NumberFormatSetter.SetNumberFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(ColIdx)), ManifestDataHolder.GetString2(12221)), Reflection.Missing.Value), ManifestDataHolder.GetString2(58269))
                            ' The cell's current value is read, passed through
                            ' ComputeAdjustedValue, formatted, and written back to the same cell.
                            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(ColIdx)), ManifestDataHolder.GetString2(12221)), Reflection.Missing.Value), Reflection.Missing.Value, NumberFormatter.Format(ComputeAdjustedValue(StringConverter.ToText(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(ColIdx)), ManifestDataHolder.GetString2(12221)), Reflection.Missing.Value), Reflection.Missing.Value))), ManifestDataHolder.GetString2(58269)))
                        Else
                            NumberFormatSetter.SetNumberFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(ColIdx)), ManifestDataHolder.GetString2(12221)), Reflection.Missing.Value), ManifestDataHolder.GetString2(58274))
                            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(ColIdx)), ManifestDataHolder.GetString2(12221)), Reflection.Missing.Value), Reflection.Missing.Value, NumberFormatter.Format(ComputeAdjustedValue(StringConverter.ToText(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(ColIdx)), ManifestDataHolder.GetString2(12221)), Reflection.Missing.Value), Reflection.Missing.Value))), ManifestDataHolder.GetString2(58274)))
                        End If
                    Else
                        NumberFormatSetter.SetNumberFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(ColIdx)), ManifestDataHolder.GetString2(12221)), Reflection.Missing.Value), ManifestDataHolder.GetString2(58274))
                        RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(ColIdx)), ManifestDataHolder.GetString2(12221)), Reflection.Missing.Value), Reflection.Missing.Value, NumberFormatter.Format(ComputeAdjustedValue(StringConverter.ToText(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(ColIdx)), ManifestDataHolder.GetString2(12221)), Reflection.Missing.Value), Reflection.Missing.Value))), ManifestDataHolder.GetString2(58274)))
                    End If
                End If
                ' This is the normal column advance for non-matching and empty cells. The
                ' cleared-cell path advances earlier, at its own Continue For.
                ColIdx += ManifestKeyHolder.GetInt(46336)
            Next
        Catch ex As Exception
            ' An error stops the column walk partway, so only the columns before the failing cell
            ' are reformatted.
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' This call is outside the Try, so the headers are refreshed even after an error has been
        ' shown.
        FillReportHeaders(ManifestKeyHolder.GetInt(46348))
    End Sub

    ''' <summary>
    ''' Replaces the value the user just typed with its ComputeAdjustedValue result before the cell
    ''' accepts it, then refreshes the report headers.
    ''' </summary>
    Private Sub OnEndEdit(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_EndEditEvent) Handles AxSpreadsheet1.EndEdit
        Try
            ' Both branches make the same call, so _currentYear has no effect on the result here.
            If _currentYear = ManifestKeyHolder.GetInt(46352) Or _currentYear = ManifestKeyHolder.GetInt(46356) Then
                ' finalValue is passed by reference, so ByRefSetter's assignment changes the value
                ' the cell will keep. If the conversion throws, the empty Catch leaves the typed
                ' value as it was.
                ByRefSetter.SetValue(e.finalValue, DoubleBoxer.ToText(ComputeAdjustedValue(StringConverter.ToText(EditValueCopier.GetValue(e.finalValue)))))
            Else
                ByRefSetter.SetValue(e.finalValue, DoubleBoxer.ToText(ComputeAdjustedValue(StringConverter.ToText(EditValueCopier.GetValue(e.finalValue)))))
            End If
        Catch ex As Exception

        End Try
        ' Runs after every edit, whether the adjustment succeeded or not.
        FillReportHeaders(ManifestKeyHolder.GetInt(46360))
    End Sub

End Class
