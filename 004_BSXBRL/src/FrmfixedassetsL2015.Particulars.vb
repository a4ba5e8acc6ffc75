' Runs the fixed-assets spreadsheet form, shown here as one part of FrmfixedassetsL2015.
' RunAssetReport opens frm_Particulars, then checks the name left in AppSettings.SelectedName
' against the sheet rows and the AssetDataSet tables. If no check stops it, the name goes into the
' active cell and that cell's row is coloured by FieldLabel rules, the same rules
' ApplyStateFormatting applies to every filled row. setCellStateCode parses the active cell
' address into _matchedIndex. Spreadsheet command and end-edit events reformat values through
' ParseAssetValue and then call FillAssetSheets, while mouse events on ExcelObj are passed to
' OnExcelKeyDown.
Imports App

Partial Public Class FrmfixedassetsL2015
    Inherits Form

    ''' <summary>
    ''' The whole body is in a Try, so any failure, including an out-of-range DataRow index below,
    ''' is logged and recovered, and the caller sees a normal return. A name already in the scanned
    ''' rows ends the method without writing anything. A conflict found in AssetDataSet against
    ''' another filled row shows a message and also ends it. Only when every row passes is the name
    ''' written, the row coloured and SelectedName cleared.
    ''' </summary>
    Private Sub RunAssetReport()
        Try
            ' These are declared outside the loops, so values from one row's checks are still in
            ' place when the next row's checks begin, until they are reassigned.
            Dim assetAmount As Decimal = 0
            Dim firstText As String = ""
            Dim secondText As String = ""
            Dim i As Integer = ManifestKeyHolder.GetInt(58460)

            ' The dialog result is never tested. The dialog affects this method only through
            ' AppSettings.SelectedName, which is read next. The form is disposed when the Using
            ' block ends.
            Using particularsForm As New frm_Particulars()
                Dim particularsResult As DialogResult = DialogRunner.Run(particularsForm)
            End Using
            ' An empty SelectedName returns before the sheet or data set is touched, so nothing is
            ' written, coloured or cleared.
            If App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.SelectedName), "", ManifestKeyHolder.GetInt(58464) <> 0) = 0 Then
                Exit Sub
            End If


            ' This starting list is replaced by GetAssetList for each data row checked below,
            ' before any item is read from it.
            Dim assetList As ArrayList = ListFactory.CreateStyle()

            ' The loop start, end and step all come from ManifestKeyHolder. Each row's cell is
            ' addressed by joining a fixed column string with the text of i through
            ' FilterBuilder.BuildFilter.
            For i = ManifestKeyHolder.GetInt(58468) To ManifestKeyHolder.GetInt(58668) Step ManifestKeyHolder.GetInt(58664)
                ' A row is skipped unless its cleaned, normalized text is longer than the
                ' ManifestKeyHolder threshold, so empty cells never reach the comparisons.
                If CountChecker.GetLength(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(i)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))))) > ManifestKeyHolder.GetInt(58472) Then
                    ' Both sides pass through NormalizeCellText and TextNormalizer.Normalize. Cell
                    ' text that differs from the chosen name only in ways those helpers remove
                    ' still counts as a match.
                    If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(i)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))))), TextNormalizer.Normalize(StringConverter2.AsString(NormalizeCellText(AppSettings.SelectedName))), ManifestKeyHolder.GetInt(58476) <> 0) = 0 Then
                        ' A matching row always ends the method at the Exit Sub below. The message
                        ' box is shown only when the active cell's value equals that row's value.
                        If RangeEquality.AreEqual(RangeContentReader.GetValue(ActiveRangeGetter.GetActiveRange(ExcelObj)), RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(i)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), ManifestKeyHolder.GetInt(58480) <> 0) Then
                            Dim dlr2 As DialogResult = MessageBoxPresenter.Show(ManifestDataHolder.GetString2(58822), ManifestDataHolder.GetString2(49885), ManifestKeyHolder.GetInt(58484), ManifestKeyHolder.GetInt(58488))
                        End If
                        Exit Sub

                    Else
                        ' This branch runs for each filled row whose text is not the chosen name.
                        ' It takes the AssetDataSet table rows selected by SelectedCode on one
                        ' column. An empty selection skips the first loop and goes straight to the
                        ' second check.
                        Dim Global_Ds_Table1() As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49043), AppSettings.SelectedCode) & "")
                        For j As Integer = ManifestKeyHolder.GetInt(58492) To Global_Ds_Table1.Length - 1 Step ManifestKeyHolder.GetInt(58556)
                            Dim dsr As DataRow
                            dsr = Global_Ds_Table1(j)
                            ' The list depends only on the sheet row i, not on j. Every pass of
                            ' this loop rebuilds the same list from that cell's text.
                            assetList = GetAssetList(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(i)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))
                            ' The list item is converted to Double and formatted into a filter
                            ' key. The first selected row's amount column is then cleaned and
                            ' converted with CDec. If the filter selects no rows, indexing the
                            ' empty array throws and control goes to the Catch.
                            assetAmount = CDec(NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.Format(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(assetList, ManifestKeyHolder.GetInt(58496)))))) & "")(ManifestKeyHolder.GetInt(58500)), ManifestDataHolder.GetString2(49073))))))
                            ' firstText joins two columns of the row keyed by SelectedCode, with a
                            ' fixed separator string between them. secondText, on the next line,
                            ' joins the same two columns from the row keyed by the list item.
                            firstText = FilterBuilder3.BuildFilter(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), AppSettings.SelectedCode) & "")(ManifestKeyHolder.GetInt(58504)), ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(4552), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), AppSettings.SelectedCode) & "")(ManifestKeyHolder.GetInt(58508)), ManifestDataHolder.GetString2(45859)))))
                            secondText = FilterBuilder3.BuildFilter(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.Format(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(assetList, ManifestKeyHolder.GetInt(58512)))))) & "")(ManifestKeyHolder.GetInt(58516)), ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(4552), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.Format(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(assetList, ManifestKeyHolder.GetInt(58520)))))) & "")(ManifestKeyHolder.GetInt(58524)), ManifestDataHolder.GetString2(45859)))))
                            ' A conflict is reported when either the list item or the looked-up
                            ' amount equals this data row's compared column. Or evaluates both
                            ' sides, so both lookups run even when the first side is already true.
                            If DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(assetList, ManifestKeyHolder.GetInt(58528)))) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dsr, ManifestDataHolder.GetString2(49090))))) Or
                                DecimalAccessor.ToDouble(assetAmount) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dsr, ManifestDataHolder.GetString2(49090))))) Then

                                ' Visual Basic sizes arrays by upper bound. Subtracting one makes
                                ' the ManifestKeyHolder value the number of elements.
                                Dim dailyentdata(ManifestKeyHolder.GetInt(58532) - 1) As String

                                ' Fixed strings and the two joined texts fill slots whose indices
                                ' come from ManifestKeyHolder. Their order in the message depends
                                ' on those indices, not on the order of these assignments.
                                dailyentdata(ManifestKeyHolder.GetInt(58536)) = ManifestDataHolder.GetString2(49099)
                                dailyentdata(ManifestKeyHolder.GetInt(58540)) = secondText
                                dailyentdata(ManifestKeyHolder.GetInt(58544)) = ManifestDataHolder.GetString2(49180)
                                dailyentdata(ManifestKeyHolder.GetInt(58548)) = firstText
                                dailyentdata(ManifestKeyHolder.GetInt(58552)) = ManifestDataHolder.GetString2(43345)

                                ' After the message the method returns. The name is not written,
                                ' no row is coloured and SelectedName stays set.
                                Dim re As DialogResult = MessageDisplayer.Show(ArrayJoiner.JoinValues(dailyentdata))
                                Exit Sub

                            End If
                        Next

                        ' This second pass selects by the column that the lookups above use as
                        ' their key, not the column used for Global_Ds_Table1.
                        Dim Global_Ds_Tablef1() As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), AppSettings.SelectedCode) & "")
                        For j As Integer = ManifestKeyHolder.GetInt(58560) To Global_Ds_Tablef1.Length - 1 Step ManifestKeyHolder.GetInt(58660)
                            Dim dsr As DataRow
                            dsr = Global_Ds_Tablef1(j)
                            assetList = GetAssetList(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(i)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))
                            assetAmount = CDec(NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.Format(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(assetList, ManifestKeyHolder.GetInt(58564)))))) & "")(ManifestKeyHolder.GetInt(58568)), ManifestDataHolder.GetString2(49073))))))
                            ' The roles are swapped from the first pass. Here secondText comes
                            ' from the SelectedCode row and firstText from the list-item row.
                            secondText = FilterBuilder3.BuildFilter(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), AppSettings.SelectedCode) & "")(ManifestKeyHolder.GetInt(58572)), ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(4552), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), AppSettings.SelectedCode) & "")(ManifestKeyHolder.GetInt(58576)), ManifestDataHolder.GetString2(45859)))))
                            firstText = FilterBuilder3.BuildFilter(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.Format(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(assetList, ManifestKeyHolder.GetInt(58580)))))) & "")(ManifestKeyHolder.GetInt(58584)), ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(4552), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.Format(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(assetList, ManifestKeyHolder.GetInt(58588)))))) & "")(ManifestKeyHolder.GetInt(58592)), ManifestDataHolder.GetString2(45859)))))
                            Dim thirdText As String = FilterBuilder3.BuildFilter(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.Format(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(assetList, ManifestKeyHolder.GetInt(58596)))))) & "")(ManifestKeyHolder.GetInt(58600)), ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(4552), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.Format(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(assetList, ManifestKeyHolder.GetInt(58604)))))) & "")(ManifestKeyHolder.GetInt(58608)), ManifestDataHolder.GetString2(45859)))))
                            ' A non-zero looked-up amount replaces firstText with the row keyed by
                            ' that amount's text. A zero amount keeps the list-item row's text.
                            If DecimalCompare.Compare(assetAmount, Decimal.Zero) <> 0 Then
                                firstText = FilterBuilder3.BuildFilter(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), TextValueConverter.ToText(assetAmount)) & "")(ManifestKeyHolder.GetInt(58612)), ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(4552), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AssetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), TextValueConverter.ToText(assetAmount)) & "")(ManifestKeyHolder.GetInt(58616)), ManifestDataHolder.GetString2(45859)))))
                            End If
                            ' This compares the list item with the same column that supplied
                            ' assetAmount, so a data row whose amount equals the sheet row's item
                            ' triggers the second message.
                            If DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(assetList, ManifestKeyHolder.GetInt(58620)))) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dsr, ManifestDataHolder.GetString2(49073))))) Then
                                ' This message has its own fixed strings, and firstText is placed
                                ' before secondText, unlike the first message.
                                Dim dailyentdata(ManifestKeyHolder.GetInt(58624) - 1) As String
                                dailyentdata(ManifestKeyHolder.GetInt(58628)) = ManifestDataHolder.GetString2(49332)
                                dailyentdata(ManifestKeyHolder.GetInt(58632)) = firstText
                                dailyentdata(ManifestKeyHolder.GetInt(58636)) = ManifestDataHolder.GetString2(49415)
                                dailyentdata(ManifestKeyHolder.GetInt(58640)) = secondText
                                dailyentdata(ManifestKeyHolder.GetInt(58644)) = ManifestDataHolder.GetString2(43345)
                                Dim re As DialogResult = MessageDisplayer.Show(ArrayJoiner.JoinValues(dailyentdata))
                                Exit Sub

                            End If
                        Next
                    End If
                End If
            Next

            ' The sheet flag is switched through SheetProtectionToggler only when
            ' EnabledFlagReader reports it set, before the value write and the colouring that
            ' follow.
            If EnabledFlagReader.IsSet(ComObjectAccess.GetTarget(SheetAccessor.GetWorksheet(ExcelObj))) Then
                SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetTarget(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(58672) <> 0)
            End If
            ' Only this success path writes the chosen name into the active cell.
            RangeWriter.SetCellValue(ActiveRangeGetter.GetActiveRange(ExcelObj), ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppSettings.SelectedName)

            Dim activeAddress As String = RangeAddressReader.GetAddress(ActiveRangeGetter.GetActiveRange(ExcelObj), ValueUnwrapper.GetObject(System.Reflection.Missing.Value), ValueUnwrapper.GetObject(System.Reflection.Missing.Value), ManifestKeyHolder.GetInt(58676), ValueUnwrapper.GetObject(System.Reflection.Missing.Value), ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
            ' The address is read with a ManifestKeyHolder format flag and then sliced at a fixed
            ' offset. The text after the first separator string, shifted by another offset, is
            ' parsed as rowNumber for the colouring below.
            Dim cellAddress As String = StringSlicer.Substring(RangeAddressReader.GetAddress(ActiveRangeGetter.GetActiveRange(ExcelObj), ValueUnwrapper.GetObject(System.Reflection.Missing.Value), ValueUnwrapper.GetObject(System.Reflection.Missing.Value), ManifestKeyHolder.GetInt(58680), ValueUnwrapper.GetObject(System.Reflection.Missing.Value), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), ManifestKeyHolder.GetInt(58684))
            Dim rowNumber As Integer = CodeConverter.ToInt(StringSlicer.Substring(cellAddress, CharIndexFinder.Find(cellAddress, ManifestDataHolder.GetString2(58819)) + ManifestKeyHolder.GetInt(58688)))
            cellAddress = SubstringExtractor.Extract(cellAddress, ManifestKeyHolder.GetInt(58692), IndexFinder.IndexOf(cellAddress, ManifestDataHolder.GetString2(58819)))

            ' FieldLabel picks one of two rule sets. When it matches neither, the row keeps its
            ' colour.
            If App.StringComparer.CompareString(TextNormalizer.Normalize(FieldLabel), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(42074)), ManifestKeyHolder.GetInt(58696) <> 0) = 0 Then
                ' And evaluates all three comparisons without short-circuiting.
                ' ColorCodeProvider's colour is used only when all three tests pass, and
                ' ColorProvider's colour otherwise. The same three keys are used in
                ' ApplyStateFormatting, so changing them here without changing them there makes
                ' the two disagree.
                If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(AppSettings.SelectedName)), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(62287))), ManifestKeyHolder.GetInt(58700) <> 0) <> ManifestKeyHolder.GetInt(58704) And
                    App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(AppSettings.SelectedName)), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(62378))), ManifestKeyHolder.GetInt(58708) <> 0) <> ManifestKeyHolder.GetInt(58712) And
                    App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(AppSettings.SelectedName)), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(62449))), ManifestKeyHolder.GetInt(58716) <> 0) <> ManifestKeyHolder.GetInt(58720) Then

                    ' The coloured range is named by a fixed prefix joined with rowNumber, so it
                    ' follows the active cell's row, not the sheet row i from the scan.
                    InteriorStyleSetter.SetColor(InteriorGetter.GetInterior(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44560), IndexBoxer.Box(rowNumber)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), ColorCodeProvider.GetColor())
                Else

                    InteriorStyleSetter.SetColor(InteriorGetter.GetInterior(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44560), IndexBoxer.Box(rowNumber)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), ColorProvider.GetColor())
                End If
            ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(FieldLabel), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(42126)), ManifestKeyHolder.GetInt(58724) <> 0) = 0 Then
                ' This second rule set tests two keys, with the same all-must-pass And logic. They
                ' match the keys in the same branch of ApplyStateFormatting.
                If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(AppSettings.SelectedName)), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(44563))), ManifestKeyHolder.GetInt(58728) <> 0) <> ManifestKeyHolder.GetInt(58732) And
                    App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(AppSettings.SelectedName)), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(44668))), ManifestKeyHolder.GetInt(58736) <> 0) <> ManifestKeyHolder.GetInt(58740) Then

                    InteriorStyleSetter.SetColor(InteriorGetter.GetInterior(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44560), IndexBoxer.Box(rowNumber)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), ColorCodeProvider.GetColor())
                Else

                    InteriorStyleSetter.SetColor(InteriorGetter.GetInterior(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44560), IndexBoxer.Box(rowNumber)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), ColorProvider.GetColor())
                End If
            End If
            ' SelectedName is cleared only here. The Exit Sub paths above and any exception leave
            ' the previous choice in place for the next run.
            AppSettings.SelectedName = ""

        Catch ex As Exception
            ' Exceptions are logged and passed to ErrorHandler.Recover, not rethrown.
            ErrorLogger.LogException(ex)
            Dim msg As Exception = ex
            ErrorHandler.Recover()

        End Try

    End Sub
    ''' <summary>
    ''' Recolours every filled row in a fixed span with the same FieldLabel rules as RunAssetReport.
    ''' Here each row's own cell text is tested instead of SelectedName, and KeyConverter.ToKey is
    ''' used instead of NormalizeCellText. There is no Try, so a failure here reaches the caller.
    ''' </summary>
    Private Sub ApplyStateFormatting()

        ' The span has its own ManifestKeyHolder bounds, separate from the ones in RunAssetReport,
        ' so changing one does not change the other.
        For row As Integer = ManifestKeyHolder.GetInt(58744) To ManifestKeyHolder.GetInt(58804) Step ManifestKeyHolder.GetInt(58800)

            ' Rows at or below the length threshold are left uncoloured.
            If CountChecker.GetLength(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))) > ManifestKeyHolder.GetInt(58748) Then
                ' When FieldLabel matches neither rule set, the loop leaves every row unchanged.
                If App.StringComparer.CompareString(TextNormalizer.Normalize(FieldLabel), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(42074)), ManifestKeyHolder.GetInt(58752) <> 0) = 0 Then
                    ' All three comparisons run, because And does not short-circuit. The cell is
                    ' read from the sheet again for each comparison.
                    If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(62287))), ManifestKeyHolder.GetInt(58756) <> 0) <> ManifestKeyHolder.GetInt(58760) And
                        App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(62378))), ManifestKeyHolder.GetInt(58764) <> 0) <> ManifestKeyHolder.GetInt(58768) And
                        App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(62449))), ManifestKeyHolder.GetInt(58772) <> 0) <> ManifestKeyHolder.GetInt(58776) Then


                        ' The range is built from the loop's row, so each row colours itself.
                        InteriorStyleSetter.SetColor(InteriorGetter.GetInterior(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44560), IndexBoxer.Box(row)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), ColorCodeProvider.GetColor())
                    Else

                        InteriorStyleSetter.SetColor(InteriorGetter.GetInterior(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44560), IndexBoxer.Box(row)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), ColorProvider.GetColor())
                    End If

                ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(FieldLabel), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(42126)), ManifestKeyHolder.GetInt(58780) <> 0) = 0 Then

                    ' These are the same two keys as the second rule set in RunAssetReport.
                    If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(44563))), ManifestKeyHolder.GetInt(58784) <> 0) <> ManifestKeyHolder.GetInt(58788) And
                        App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(44668))), ManifestKeyHolder.GetInt(58792) <> 0) <> ManifestKeyHolder.GetInt(58796) Then

                        InteriorStyleSetter.SetColor(InteriorGetter.GetInterior(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44560), IndexBoxer.Box(row)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), ColorCodeProvider.GetColor())
                    Else

                        InteriorStyleSetter.SetColor(InteriorGetter.GetInterior(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44560), IndexBoxer.Box(row)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), ColorProvider.GetColor())
                    End If

                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Scans the active cell address from a ManifestKeyHolder start position for the first slice
    ''' that the class's own IsNumeric accepts. It parses everything from that position to the end
    ''' into _matchedIndex and returns. If no slice is accepted, or parsing fails, _matchedIndex
    ''' keeps its earlier value.
    ''' </summary>
    Public Sub setCellStateCode()
        Try
            Dim address As String
            Dim position As Integer
            address = RangeAddressReader.GetAddress(ActiveRangeGetter.GetActiveRange(ExcelObj), ValueUnwrapper.GetObject(System.Reflection.Missing.Value), ValueUnwrapper.GetObject(System.Reflection.Missing.Value), ManifestKeyHolder.GetInt(58808), ValueUnwrapper.GetObject(System.Reflection.Missing.Value), ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
            position = ManifestKeyHolder.GetInt(58812)
            ' The upper bound is the address length minus a ManifestKeyHolder amount, so the last
            ' positions of the address are not tested.
            For position = ManifestKeyHolder.GetInt(58820) To CountChecker.GetLength(address) - ManifestKeyHolder.GetInt(58816) Step ManifestKeyHolder.GetInt(58828)
                ' The slice length comes from ManifestKeyHolder. This IsNumeric is the private
                ' method below, not the runtime function.
                Dim part As String = StringConverter.ToText(SubstringExtractor.Extract(address, position, ManifestKeyHolder.GetInt(58824)))
                If IsNumeric(part) Then
                    ' The tail length is the address length minus the start position, so the tail
                    ' runs to the end of the address.
                    Dim tail As String = SubstringExtractor.Extract(address, position, CountChecker.GetLength(address) - position)
                    ' A tail that CodeConverter.ToInt rejects throws to the Catch, leaving
                    ' _matchedIndex unchanged.
                    _matchedIndex = CodeConverter.ToInt(tail)
                    Exit Sub
                End If

            Next

        Catch ex As Exception
            ErrorLogger.LogException(ex)
            Dim msg As Exception = ex
            ErrorHandler.Recover()

        End Try
    End Sub
    ''' <summary>
    ''' Calls to IsNumeric inside this class bind to this method, not to the Visual Basic runtime
    ''' function. The result depends only on whether IntConverter.ToInteger throws. Each failed
    ''' test is written to the error log, so scanning an address logs one entry for every character
    ''' tested before the first match.
    ''' </summary>
    Private Function IsNumeric(ByVal value As Object) As Boolean
        Dim result As Boolean
        Try

            Dim parentKey As Integer = IntConverter.ToInteger(value)
            result = ManifestKeyHolder.GetInt(58832) <> 0

        Catch ex As Exception
            ErrorLogger.LogException(ex)
            Dim msg As Exception = ex
            result = ManifestKeyHolder.GetInt(58836) <> 0
            ErrorHandler.Recover()

        End Try
        Return result

    End Function
    ''' <summary>
    ''' Form.Shown fires when the form is first displayed, so label layout runs after the window and
    ''' its controls are visible.
    ''' </summary>
    Private Sub OnRefreshRequested(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        LayoutLabels()
    End Sub
    ''' <summary>
    ''' MouseDown and MouseUp both call OnExcelKeyDown, so one click runs it twice. Both pass
    ''' Nothing for the event arguments, and this handler passes the sender through
    ''' ValueUnwrapper.GetObject first.
    ''' </summary>
    Private Sub OnMouseClickCell(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles ExcelObj.MouseDown
        OnExcelKeyDown(ValueUnwrapper.GetObject(sender), Nothing)
    End Sub
    Private Sub OnMouseDoubleClickCell(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles ExcelObj.MouseUp
        OnExcelKeyDown(ValueUnwrapper.GetObject(sender), Nothing)
    End Sub
    Private Sub OnFormResized(sender As System.Object, e As System.EventArgs)


    End Sub
    ''' <summary>
    ''' Runs after each spreadsheet command. It reformats the value cells in a fixed row across a
    ''' run of columns. FillAssetSheets is called after the Try, so it runs even when the loop
    ''' throws.
    ''' </summary>
    Private Sub OnCommandExecuted(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_CommandExecuteEvent) Handles AxSpreadsheet1.CommandExecute
        Try
            ' The sheet flag is switched before the loop writes any cells, using the same test as
            ' RunAssetReport but on AxSpreadsheet1.
            If EnabledFlagReader.IsSet(ComObjectAccess.GetTarget(SheetAccessor.GetWorksheet(AxSpreadsheet1))) Then
                SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetTarget(SheetAccessor.GetWorksheet(AxSpreadsheet1)), ManifestKeyHolder.GetInt(58840) <> 0)
            End If
            Dim counter As Integer
            ' columnIndex advances separately from counter, and each cell address joins its column
            ' letter with a fixed row string.
            Dim columnIndex As Integer = ManifestKeyHolder.GetInt(58844)

            For counter = ManifestKeyHolder.GetInt(58848) To ManifestKeyHolder.GetInt(58876) Step ManifestKeyHolder.GetInt(58872)
                ' Empty cells are skipped, but still move columnIndex on at the end of the pass.
                If App.StringComparer.CompareString(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(columnIndex)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), "", ManifestKeyHolder.GetInt(58852) <> 0) <> 0 Then
                    ' A cell holding the fixed marker string is cleared instead of reformatted.
                    If App.StringComparer.CompareString(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(columnIndex)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), ManifestDataHolder.GetString2(6934), ManifestKeyHolder.GetInt(58856) <> 0) = 0 Then

                        RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(columnIndex)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value), "")
                        ' Continue For skips the increment at the bottom of the loop. Without this
                        ' line, columnIndex would fall one step behind counter and later columns
                        ' would be misread.
                        columnIndex += ManifestKeyHolder.GetInt(58868)
                        Continue For

                    End If

                    ' Two EditMode values choose one format string, and every other mode uses the
                    ' second. The same string is applied as the cell's number format and passed to
                    ' NumberFormatter, so the stored text and the cell format agree.
                    If EditMode = ManifestKeyHolder.GetInt(58860) Or EditMode = ManifestKeyHolder.GetInt(58864) Then
                        NumberFormatSetter.ApplyFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(columnIndex)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), ManifestDataHolder.GetString2(58269))
                        ' The displayed text is parsed by ParseAssetValue and then written back as
                        ' formatted text into the same cell.
                        RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(columnIndex)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value), NumberFormatter.Format(ParseAssetValue(StringConverter.ToText(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(columnIndex)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))), ManifestDataHolder.GetString2(58269)))

                    Else
                        NumberFormatSetter.ApplyFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(columnIndex)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), ManifestDataHolder.GetString2(58274))
                        RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(columnIndex)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value), NumberFormatter.Format(ParseAssetValue(StringConverter.ToText(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(columnIndex)), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))), ManifestDataHolder.GetString2(58274)))

                    End If


                End If
                columnIndex += ManifestKeyHolder.GetInt(58868)
            Next

        Catch ex As Exception
            ErrorLogger.LogException(ex)
            Dim msg As Exception = ex
            ErrorHandler.Recover()

        End Try
        ' This runs after the Try with its own ManifestKeyHolder argument, so a refill happens
        ' after every command, even one that failed.
        FillAssetSheets(ManifestKeyHolder.GetInt(58880))
    End Sub
    ''' <summary>
    ''' Replaces the edited value, through the ByRef final value, with the ParseAssetValue result
    ''' boxed as a Double. The control then keeps the parsed number instead of the typed text.
    ''' </summary>
    Private Sub OnCellEndEdit(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_EndEditEvent) Handles AxSpreadsheet1.EndEdit
        Try
            ' Both branches do the same conversion, so EditMode does not change the stored value
            ' here.
            If EditMode = ManifestKeyHolder.GetInt(58884) Or EditMode = ManifestKeyHolder.GetInt(58888) Then
                ByRefSetter.SetValue(e.finalValue, DoubleBoxer.Box(ParseAssetValue(StringConverter.ToText(EditValueCopier.GetValue(e.finalValue)))))

            Else
                ByRefSetter.SetValue(e.finalValue, DoubleBoxer.Box(ParseAssetValue(StringConverter.ToText(EditValueCopier.GetValue(e.finalValue)))))
            End If
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            Dim msg As Exception = ex
            ErrorHandler.Recover()

        End Try
        ' FillAssetSheets runs after every edit, including one whose conversion threw and was
        ' logged.
        FillAssetSheets(ManifestKeyHolder.GetInt(58892))
    End Sub

End Class
