' Handles three jobs for the fixed-asset sheets: entering a chosen name into the active sheet,
' shading rows by report type, and reacting to events on the three spreadsheet controls.
' ImportAssetRows runs frm_Particulars and then reads App.AppSettings.SelectedName and
' SelectedCode. It checks that name against the scanned column of ExcelObj and against the
' ImportData table, writes it into the active cell, shades that row and clears SelectedName.
' ShadeCells applies the same report-type shading rule to every filled row, so the two sets of
' excluded keys must stay in step. Commands and edits on AxSpreadsheet1 run cell values through
' ComputeAdjustedValue and then call WriteHeaders. Most handlers catch failures and print them to
' Debug output instead of raising them.
Imports System.Reflection

Partial Public Class frm_FixedAssetsExcel2
    Inherits Form

    ''' <summary>
    ''' Stops at the first sign of a clash: a name already in the scanned column, or an ImportData
    ''' row whose value matches a value derived from the sheet text. Each of those paths returns
    ''' before anything is written to the sheet. Only a name that passes every check reaches the
    ''' write at the active cell.
    ''' </summary>
    Private Sub ImportAssetRows()
        Try
            ' THISBQ, CODE and CONTENT are rebuilt on each pass of the inner loops. They are read
            ' only to compare or to build a message, so these starting values matter only when no
            ' ImportData row is visited.
            Dim THISBQ As Decimal = 0
            Dim CODE = ""
            Dim CONTENT = ""
            Dim i As Integer = App.ManifestKeyHolder.GetInt(302964)
            ' The dialog result is never inspected. Whether the import goes on depends only on
            ' SelectedName after the dialog closes, so a cancelled dialog must leave that name
            ' empty to stop the import.
            Dim KQReturn As DialogResult = App.DialogRunner.Run(New frm_Particulars())
            ' An empty name ends the method before any sheet access. Nothing is written, and
            ' SelectedName is not reset on this path.
            If App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.SelectedName), "", App.ManifestKeyHolder.GetInt(302968) <> 0) = 0 Then
                Return
            End If
            ' Each ImportData row visited below replaces this list with the result of
            ' LoadFilterList, so the empty list is only a starting value.
            Dim findRowsResult As ArrayList = App.ListFactory.CreateStyle()
            ' The bounds and step come from ManifestKeyHolder. Each row number i is turned into a
            ' cell address by joining the fixed column string with i.
            For i = App.ManifestKeyHolder.GetInt(302972) To App.ManifestKeyHolder.GetInt(303172) Step App.ManifestKeyHolder.GetInt(303168)
                ' Rows whose cleaned text is no longer than the threshold count as blank. They are
                ' skipped entirely, including both ImportData passes below.
                If App.CountChecker.GetLength(App.TextConverter.Normalize(App.SessionState.Clean(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(i)), Missing.Value))))) > App.ManifestKeyHolder.GetInt(302976) Then
                    ' Both sides go through NormalizeCellText and TextNormalizer before the
                    ' compare. A name that differs from a sheet entry only in what those steps
                    ' remove therefore still counts as already present.
                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(NormalizeCellText(App.StringConverter.ToText(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(i)), Missing.Value)))))), App.TextNormalizer.Normalize(App.StringConverter2.AsString(NormalizeCellText(App.AppSettings.SelectedName))), App.ManifestKeyHolder.GetInt(302980) <> 0) = 0 Then
                        ' A message is shown only when the matching entry is the active cell's own
                        ' text.
                        If App.RangeEquality.AreEqual(App.RangeContentReader.GetText(App.ActiveRangeGetter.GetActiveRange(ExcelObj)), App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(i)), Missing.Value)), App.ManifestKeyHolder.GetInt(302984) <> 0) Then
                            Dim result As DialogResult = App.MessageBoxPresenter.Show(App.ManifestDataHolder.GetString2(58822), App.ManifestDataHolder.GetString2(49885), CType(App.ManifestKeyHolder.GetInt(302988), MessageBoxButtons), CType(App.ManifestKeyHolder.GetInt(302992), MessageBoxIcon))
                        End If
                        ' This return runs whether or not the message was shown, so a name found
                        ' anywhere in the scanned column is never written a second time.
                        Return
                    End If
                    ' The first pass selects ImportData rows whose first key field equals
                    ' SelectedCode. For each one, the current sheet cell's text is split by
                    ' LoadFilterList, and items of that list are used as keys back into the same
                    ' table.
                    For Each oRow As DataRow In App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ImportData), App.ManifestDataHolder.GetString2(45816)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49043), App.AppSettings.SelectedCode))
                        ' The list is rebuilt from the same cell on every iteration, so it holds
                        ' the same items for each oRow.
                        findRowsResult = LoadFilterList(App.StringConverter.ToText(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(i)), Missing.Value))))
                        ' THISBQ comes from a row selected by a list item converted to Double and
                        ' then back to text, so the key matches the filter's number format. If the
                        ' filter selects no row, indexing the empty result throws, and the catch
                        ' ends the import with nothing written.
                        THISBQ = CDec(App.NumberConverter.Format(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ImportData), App.ManifestDataHolder.GetString2(45816)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.IndexedItemReader.GetItem(findRowsResult, App.ManifestKeyHolder.GetInt(303000))))))(App.ManifestKeyHolder.GetInt(303004)), App.ManifestDataHolder.GetString2(49073)))))
                        ' CODE joins two fields of the SelectedCode row with a fixed separator. It
                        ' is used only in the message text.
                        CODE = App.FilterBuilder3.BuildFilter(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ImportData), App.ManifestDataHolder.GetString2(45816)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.AppSettings.SelectedCode))(App.ManifestKeyHolder.GetInt(303008)), App.ManifestDataHolder.GetString2(45964))), App.ManifestDataHolder.GetString2(4552), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ImportData), App.ManifestDataHolder.GetString2(45816)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.AppSettings.SelectedCode))(App.ManifestKeyHolder.GetInt(303012)), App.ManifestDataHolder.GetString2(45859))))
                        ' CONTENT takes the same two fields from the row keyed by a list item. The
                        ' message can then name both the selected entry and the entry it clashes
                        ' with.
                        CONTENT = App.FilterBuilder3.BuildFilter(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ImportData), App.ManifestDataHolder.GetString2(45816)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.IndexedItemReader.GetItem(findRowsResult, App.ManifestKeyHolder.GetInt(303016))))))(App.ManifestKeyHolder.GetInt(303020)), App.ManifestDataHolder.GetString2(45964))), App.ManifestDataHolder.GetString2(4552), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ImportData), App.ManifestDataHolder.GetString2(45816)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.IndexedItemReader.GetItem(findRowsResult, App.ManifestKeyHolder.GetInt(303024))))))(App.ManifestKeyHolder.GetInt(303028)), App.ManifestDataHolder.GetString2(45859))))
                        ' VB's Or evaluates both operands. The test fires when either the list
                        ' item or THISBQ equals oRow's field after numeric formatting, so a clash
                        ' can be found through either path.
                        If App.DoubleConverter.ToDouble(App.IndexedItemReader.GetItem(findRowsResult, App.ManifestKeyHolder.GetInt(303032))) = App.NumberConverter.Format(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(oRow, App.ManifestDataHolder.GetString2(49090)))) Or App.DecimalAccessor.ToDouble(THISBQ) = App.NumberConverter.Format(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(oRow, App.ManifestDataHolder.GetString2(49090)))) Then
                            ' The message is fixed text around CONTENT and CODE. The return then
                            ' leaves the sheet unchanged and SelectedName still set.
                            Dim result As DialogResult = App.MessageDisplayer.Show(App.ArrayJoiner.JoinValues(New String() {App.ManifestDataHolder.GetString2(49099), CONTENT, App.ManifestDataHolder.GetString2(49180), CODE, App.ManifestDataHolder.GetString2(43345)}))
                            Return
                        End If
                    Next
                    ' The second pass selects by a different key field than the first. Its rows
                    ' are those whose second key field equals SelectedCode.
                    For Each dr1 As DataRow In App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ImportData), App.ManifestDataHolder.GetString2(45816)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.AppSettings.SelectedCode))
                        findRowsResult = LoadFilterList(App.StringConverter.ToText(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(i)), Missing.Value))))
                        THISBQ = CDec(App.NumberConverter.Format(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ImportData), App.ManifestDataHolder.GetString2(45816)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.IndexedItemReader.GetItem(findRowsResult, App.ManifestKeyHolder.GetInt(303068))))))(App.ManifestKeyHolder.GetInt(303072)), App.ManifestDataHolder.GetString2(49073)))))
                        ' Here CONTENT and CODE swap roles compared with the first pass. CONTENT
                        ' now comes from the SelectedCode row.
                        CONTENT = App.FilterBuilder3.BuildFilter(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ImportData), App.ManifestDataHolder.GetString2(45816)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.AppSettings.SelectedCode))(App.ManifestKeyHolder.GetInt(303076)), App.ManifestDataHolder.GetString2(45964))), App.ManifestDataHolder.GetString2(4552), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ImportData), App.ManifestDataHolder.GetString2(45816)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.AppSettings.SelectedCode))(App.ManifestKeyHolder.GetInt(303080)), App.ManifestDataHolder.GetString2(45859))))
                        ' CODE comes from the row keyed by a list item, unless the THISBQ branch
                        ' below replaces it.
                        CODE = App.FilterBuilder3.BuildFilter(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ImportData), App.ManifestDataHolder.GetString2(45816)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.IndexedItemReader.GetItem(findRowsResult, App.ManifestKeyHolder.GetInt(303084))))))(App.ManifestKeyHolder.GetInt(303088)), App.ManifestDataHolder.GetString2(45964))), App.ManifestDataHolder.GetString2(4552), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ImportData), App.ManifestDataHolder.GetString2(45816)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.IndexedItemReader.GetItem(findRowsResult, App.ManifestKeyHolder.GetInt(303092))))))(App.ManifestKeyHolder.GetInt(303096)), App.ManifestDataHolder.GetString2(45859))))
                        Dim otherText As String = App.FilterBuilder3.BuildFilter(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ImportData), App.ManifestDataHolder.GetString2(45816)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.IndexedItemReader.GetItem(findRowsResult, App.ManifestKeyHolder.GetInt(303100))))))(App.ManifestKeyHolder.GetInt(303104)), App.ManifestDataHolder.GetString2(45964))), App.ManifestDataHolder.GetString2(4552), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ImportData), App.ManifestDataHolder.GetString2(45816)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.IndexedItemReader.GetItem(findRowsResult, App.ManifestKeyHolder.GetInt(303108))))))(App.ManifestKeyHolder.GetInt(303112)), App.ManifestDataHolder.GetString2(45859))))
                        ' A zero THISBQ keeps CODE from the list-keyed row. Any other value
                        ' re-keys CODE on THISBQ's own text. For example, with THISBQ equal to 5,
                        ' CODE is taken from the row whose key field matches the text form of 5.
                        If App.DecimalCompare.Compare(THISBQ, Decimal.Zero) <> 0 Then
                            CODE = App.FilterBuilder3.BuildFilter(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ImportData), App.ManifestDataHolder.GetString2(45816)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.TextValueConverter.ToText(THISBQ)))(App.ManifestKeyHolder.GetInt(303116)), App.ManifestDataHolder.GetString2(45964))), App.ManifestDataHolder.GetString2(4552), App.SessionState.Clean(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ImportData), App.ManifestDataHolder.GetString2(45816)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.TextValueConverter.ToText(THISBQ)))(App.ManifestKeyHolder.GetInt(303120)), App.ManifestDataHolder.GetString2(45859))))
                        End If
                        ' Only the list item is compared here, against dr1's field that THISBQ was
                        ' also read from. THISBQ itself is not part of this test.
                        If App.DoubleConverter.ToDouble(App.IndexedItemReader.GetItem(findRowsResult, App.ManifestKeyHolder.GetInt(303124))) = App.NumberConverter.Format(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(49073)))) Then
                            ' This message reverses the order of CODE and CONTENT, matching their
                            ' swapped roles in this pass.
                            Dim result As DialogResult = App.MessageDisplayer.Show(App.ArrayJoiner.JoinValues(New String() {App.ManifestDataHolder.GetString2(49332), CODE, App.ManifestDataHolder.GetString2(49415), CONTENT, App.ManifestDataHolder.GetString2(43345)}))
                            Return
                        ElseIf App.DecimalCompare.Compare(THISBQ, Decimal.Zero) = App.ManifestKeyHolder.GetInt(303152) And App.NumberConverter.Format(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(49073)))) = App.ManifestKeyHolder.GetConstant(303156) Then
                        End If
                    Next
                End If
            Next
            ' The sheet flag on ExcelObj is changed only when it currently reads as set. A sheet
            ' with the flag already clear is left as it is before the write.
            If App.EnabledFlagReader.GetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj))) Then
                App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(303176) <> 0)
            End If
            ' The name is written to the active cell, not to a row found by the scan, so the
            ' user's current selection decides where the entry lands.
            App.RangeWriter.SetCellValue(App.ActiveRangeGetter.GetActiveRange(ExcelObj), Missing.Value, App.AppSettings.SelectedName)
            Dim cellRef1 As String = App.RangeAddressReader.GetAddress(App.ActiveRangeGetter.GetActiveRange(ExcelObj), Missing.Value, Missing.Value, CType(App.ManifestKeyHolder.GetInt(303180), OWC11.XlReferenceStyle), Missing.Value, Missing.Value)
            ' The active cell's address is read in the configured reference style and trimmed from
            ' the front by a fixed count before it is parsed.
            Dim cellRef2 As String = App.StringSlicer.Substring(App.RangeAddressReader.GetAddress(App.ActiveRangeGetter.GetActiveRange(ExcelObj), Missing.Value, Missing.Value, CType(App.ManifestKeyHolder.GetInt(303184), OWC11.XlReferenceStyle), Missing.Value, Missing.Value), App.ManifestKeyHolder.GetInt(303188))
            ' The row number is the text after the marker string, shifted by a configured offset.
            ' It becomes the row used for shading below.
            Dim rowNumber As Integer = App.CodeConverter.ToInt(App.StringSlicer.Substring(cellRef2, App.CharIndexFinder.Find(cellRef2, App.ManifestDataHolder.GetString2(58819)) + App.ManifestKeyHolder.GetInt(303192)))
            ' cellRef2 is cut down to the text before the marker. The name has already been
            ' written at this point, so any exception from here on leaves it in the cell but skips
            ' both the shading and the reset of SelectedName.
            cellRef2 = App.SubstringExtractor.Extract(cellRef2, App.ManifestKeyHolder.GetInt(303196), App.IndexFinder.IndexOf(cellRef2, App.ManifestDataHolder.GetString2(58819)))
            ' Shading depends on ReportType. Under the first type, the row is coloured only when
            ' the selected name passes all three comparisons against the listed keys.
            If App.StringComparer.CompareString(App.TextNormalizer.Normalize(ReportType), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(13338)), App.ManifestKeyHolder.GetInt(303200) <> 0) = 0 Then
                ' ShadeCells tests the same three keys for this report type. A key added or
                ' removed here must be changed there too, or the two methods shade different rows.
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.AppSettings.SelectedName)), App.StringConverter2.AsString(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(62287))), App.ManifestKeyHolder.GetInt(303204) <> 0) <> App.ManifestKeyHolder.GetInt(303208) And App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.AppSettings.SelectedName)), App.StringConverter2.AsString(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(62378))), App.ManifestKeyHolder.GetInt(303212) <> 0) <> App.ManifestKeyHolder.GetInt(303216) And App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.AppSettings.SelectedName)), App.StringConverter2.AsString(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(62449))), App.ManifestKeyHolder.GetInt(303220) <> 0) <> App.ManifestKeyHolder.GetInt(303224) Then
                    ' The cell coloured is in the fixed shading column at rowNumber, not in the
                    ' column the name was written to.
                    Dim cellInterior As OWC11.Interior = App.InteriorGetter.GetInterior(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44551), App.IndexBoxer.Box(rowNumber)), Missing.Value))
                    App.InteriorStyleSetter.SetColor(cellInterior, App.ColorCodeProvider.GetColor())
                End If
            ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(ReportType), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(13402)), App.ManifestKeyHolder.GetInt(303228) <> 0) = 0 Then
                ' The second report type tests two keys, matching ShadeCells. Any other ReportType
                ' leaves the row unshaded.
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.AppSettings.SelectedName)), App.StringConverter2.AsString(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(44563))), App.ManifestKeyHolder.GetInt(303232) <> 0) <> App.ManifestKeyHolder.GetInt(303236) And App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.AppSettings.SelectedName)), App.StringConverter2.AsString(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(44668))), App.ManifestKeyHolder.GetInt(303240) <> 0) <> App.ManifestKeyHolder.GetInt(303244) Then
                    Dim cellInterior As OWC11.Interior = App.InteriorGetter.GetInterior(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44551), App.IndexBoxer.Box(rowNumber)), Missing.Value))
                    App.InteriorStyleSetter.SetColor(cellInterior, App.ColorCodeProvider.GetColor())
                End If
            End If
            ' Only the success path clears SelectedName. Each early return above, and any
            ' exception, leaves it set for the next caller.
            App.AppSettings.SelectedName = ""
        Catch ex As Exception
            ' The failure is only printed to Debug output. The caller gets no signal, and the
            ' sheet may already be partly changed.
            Debug.Print(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Colours rows again using each row's own cell text rather than SelectedName, with the same
    ''' report-type rules as the end of ImportAssetRows. Cells are only coloured here, never
    ''' cleared, so shading from earlier calls stays. There is no Try, so a failure on any row
    ''' passes to the caller.
    ''' </summary>
    Private Sub ShadeCells()
        ' The bounds and step come from their own keys, separate from the scan in ImportAssetRows,
        ' so the two ranges need not cover the same rows.
        For i As Integer = App.ManifestKeyHolder.GetInt(303248) To App.ManifestKeyHolder.GetInt(303308) Step App.ManifestKeyHolder.GetInt(303304)
            ' Text is passed through KeyConverter before the length check. Rows at or below the
            ' threshold are skipped, whatever the report type.
            If App.CountChecker.GetLength(App.KeyConverter.ToKey(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(i)), Missing.Value)))) > App.ManifestKeyHolder.GetInt(303252) Then
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(ReportType), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(13338)), App.ManifestKeyHolder.GetInt(303256) <> 0) = 0 Then
                    ' The three keys here must match those tested in ImportAssetRows for this
                    ' report type.
                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(i)), Missing.Value))))), App.StringConverter2.AsString(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(62287))), App.ManifestKeyHolder.GetInt(303260) <> 0) <> App.ManifestKeyHolder.GetInt(303264) And App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(i)), Missing.Value))))), App.StringConverter2.AsString(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(62378))), App.ManifestKeyHolder.GetInt(303268) <> 0) <> App.ManifestKeyHolder.GetInt(303272) And App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(i)), Missing.Value))))), App.StringConverter2.AsString(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(62449))), App.ManifestKeyHolder.GetInt(303276) <> 0) <> App.ManifestKeyHolder.GetInt(303280) Then
                        ' The text is read from the scanned column, but the colour is set on the
                        ' shading column of the same row i.
                        Dim cellInterior As OWC11.Interior = App.InteriorGetter.GetInterior(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44551), App.IndexBoxer.Box(i)), Missing.Value))
                        App.InteriorStyleSetter.SetColor(cellInterior, App.ColorCodeProvider.GetColor())
                    End If
                ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(ReportType), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(13402)), App.ManifestKeyHolder.GetInt(303284) <> 0) = 0 Then
                    ' The second report type uses two keys, again mirrored in ImportAssetRows.
                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(i)), Missing.Value))))), App.StringConverter2.AsString(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(44563))), App.ManifestKeyHolder.GetInt(303288) <> 0) <> App.ManifestKeyHolder.GetInt(303292) And App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(i)), Missing.Value))))), App.StringConverter2.AsString(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(44668))), App.ManifestKeyHolder.GetInt(303296) <> 0) <> App.ManifestKeyHolder.GetInt(303300) Then
                        Dim cellInterior As OWC11.Interior = App.InteriorGetter.GetInterior(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44551), App.IndexBoxer.Box(i)), Missing.Value))
                        App.InteriorStyleSetter.SetColor(cellInterior, App.ColorCodeProvider.GetColor())
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Finds the row number in the active cell's address and stores it in LastRow. It scans the
    ''' address for the first position whose slice converts to an integer and parses everything from
    ''' there to the end. For an address such as B12 scanned from its start, B fails, 1 succeeds,
    ''' and 12 becomes LastRow. If no position converts, LastRow keeps its previous value.
    ''' </summary>
    Public Sub setCellStateCode()
        Try
            Dim cellRef As String = App.RangeAddressReader.GetAddress(App.ActiveRangeGetter.GetActiveRange(ExcelObj), Missing.Value, Missing.Value, CType(App.ManifestKeyHolder.GetInt(303312), OWC11.XlReferenceStyle), Missing.Value, Missing.Value)
            Dim index As Integer = App.ManifestKeyHolder.GetInt(303316)
            ' The upper bound is the address length minus a configured amount. Each probe takes a
            ' slice of configured width starting at index.
            For index = App.ManifestKeyHolder.GetInt(303324) To App.CountChecker.GetLength(cellRef) - App.ManifestKeyHolder.GetInt(303320) Step App.ManifestKeyHolder.GetInt(303332)
                Dim rowIndex As String = App.StringConverter.ToText(App.SubstringExtractor.Extract(cellRef, index, App.ManifestKeyHolder.GetInt(303328)))
                ' The first numeric position wins. Every failed probe before it writes its
                ' exception text to Debug output through TryParseCell.
                If TryParseCell(CObj(rowIndex)) = True Then
                    Dim cells As String = App.SubstringExtractor.Extract(cellRef, index, App.CountChecker.GetLength(cellRef) - index)
                    ' Exit Sub stops the scan, so only the tail from the first numeric position is
                    ' used.
                    LastRow = App.CodeConverter.ToInt(cells)
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            Debug.Print(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Uses the integer conversion only as a test. The value is discarded, and the result depends
    ''' on whether the conversion throws. setCellStateCode treats a True result as a numeric slice.
    ''' </summary>
    Private Function TryParseCell(ByVal cells As Object) As Boolean
        Try
            Dim x As Integer = App.IntConverter.ToInteger(cells)
            Return App.ManifestKeyHolder.GetInt(303336) <> 0
        Catch ex As Exception
            Debug.Print(ex.ToString())
            Return App.ManifestKeyHolder.GetInt(303340) <> 0
        End Try
    End Function

    ''' <summary>
    ''' Labels are laid out from Shown, which fires after the form is first displayed.
    ''' </summary>
    Private Sub OnFormShown(sender As Object, e As EventArgs) Handles MyBase.Shown
        LayoutInfoLabels()
    End Sub

    ''' <summary>
    ''' Sets the sheet flag of whichever spreadsheet control has focus. It uses one configured value
    ''' when the active cell is in a listed column or row, and the opposite value otherwise. The
    ''' three focus checks are separate blocks, each with its own column list.
    ''' </summary>
    Private Sub UpdateToolbarState(sender As Object, e As KeyEventArgs)
        Try
            ' One key code is ignored entirely and leaves every flag untouched.
            If App.KeyCodeReader.GetKeyCode(e) = App.ManifestKeyHolder.GetInt(303344) Then
                Return
            End If
            ' This test always reads ExcelObj's active cell, even when another control has focus.
            ' One column combined with one key also leaves the flags untouched.
            If App.RangeColumnInfoReader.GetColumn(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(303348) And App.KeyCodeReader.GetKeyCode(e) = App.ManifestKeyHolder.GetInt(303352) Then
                Return
            End If
            If App.ControlFocusChecker.IsFocused(Excel_AI) Then
                ' The final test reads the type through RangeRowInfoReader rather than
                ' RangeColumnInfoReader. Both readers must stay consistent with the listed values.
                If App.RangeColumnInfoReader.GetColumn(App.ActiveRangeGetter.GetActiveRange(Excel_AI)) = App.ManifestKeyHolder.GetInt(303356) Or App.RangeColumnInfoReader.GetColumn(App.ActiveRangeGetter.GetActiveRange(Excel_AI)) = App.ManifestKeyHolder.GetInt(303360) Or App.RangeColumnInfoReader.GetColumn(App.ActiveRangeGetter.GetActiveRange(Excel_AI)) = App.ManifestKeyHolder.GetInt(303364) Or App.RangeRowInfoReader.GetRow(App.ActiveRangeGetter.GetActiveRange(Excel_AI)) = App.ManifestKeyHolder.GetInt(303368) Then
                    ' In a listed cell, the flag is changed only when it reads as clear. The pause
                    ' and the log entry follow either way.
                    If Not App.EnabledFlagReader.GetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(Excel_AI))) Then
                        App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(Excel_AI)), App.ManifestKeyHolder.GetInt(303372) <> 0)
                    End If
                    ' The wait runs inside the handler, before the log entry is written.
                    App.ThreadSleepHelper.Wait(App.ManifestKeyHolder.GetInt(303376))
                    App.EventLog.Write(App.ManifestDataHolder.GetString2(58770))
                Else
                    ' Outside the listed cells, the flag is set to the other value without first
                    ' checking its state.
                    App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(Excel_AI)), App.ManifestKeyHolder.GetInt(303380) <> 0)
                End If
            End If
            If App.ControlFocusChecker.IsFocused(ExcelObj) Then
                ' ExcelObj lists six columns and one row, a different set from Excel_AI.
                If App.RangeColumnInfoReader.GetColumn(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(303384) Or App.RangeColumnInfoReader.GetColumn(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(303388) Or App.RangeColumnInfoReader.GetColumn(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(303392) Or App.RangeColumnInfoReader.GetColumn(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(303396) Or App.RangeColumnInfoReader.GetColumn(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(303400) Or App.RangeColumnInfoReader.GetColumn(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(303404) Or App.RangeRowInfoReader.GetRow(App.ActiveRangeGetter.GetActiveRange(ExcelObj)) = App.ManifestKeyHolder.GetInt(303408) Then
                    If Not App.EnabledFlagReader.GetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj))) Then
                        App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(303412) <> 0)
                    End If
                    App.ThreadSleepHelper.Wait(App.ManifestKeyHolder.GetInt(303416))
                    App.EventLog.Write(App.ManifestDataHolder.GetString2(58770))
                Else
                    App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(303420) <> 0)
                End If
            End If
            If App.ControlFocusChecker.IsFocused(AxSpreadsheet1) Then
                ' AxSpreadsheet1 lists four columns and has no row test.
                If App.RangeColumnInfoReader.GetColumn(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(303424) Or App.RangeColumnInfoReader.GetColumn(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(303428) Or App.RangeColumnInfoReader.GetColumn(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(303432) Or App.RangeColumnInfoReader.GetColumn(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(303436) Then
                    If Not App.EnabledFlagReader.GetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(AxSpreadsheet1))) Then
                        App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.ManifestKeyHolder.GetInt(303440) <> 0)
                    End If
                    App.ThreadSleepHelper.Wait(App.ManifestKeyHolder.GetInt(303444))
                    App.EventLog.Write(App.ManifestDataHolder.GetString2(58770))
                Else
                    App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.ManifestKeyHolder.GetInt(303448) <> 0)
                End If
            End If
        Catch ex As Exception
            Debug.Print(ex.ToString())
        End Try
    End Sub

    Private Sub OnSheetMouseDown(sender As Object, e As MouseEventArgs) Handles ExcelObj.MouseDown
        ' The mouse handlers pass Nothing for the key event. The key-code reads at the top of
        ' UpdateToolbarState must therefore accept Nothing, or the exception ends the whole update
        ' in its catch.
        UpdateToolbarState(sender, Nothing)
    End Sub

    Private Sub OnSheetMouseUp(sender As Object, e As MouseEventArgs) Handles ExcelObj.MouseUp
        UpdateToolbarState(sender, Nothing)
    End Sub

    Private Sub OnFormActivated(sender As Object, e As EventArgs) Handles MyBase.Activated
        ' Activation sets the flag to the configured value only when it reads as set, then shows
        ' the sheet.
        If App.EnabledFlagReader.GetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj))) Then
            App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(303452) <> 0)
        End If
        App.SpreadsheetActionRunner.ShowSheet(ExcelObj)
    End Sub

    Private Sub OnFormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Dispose is called from inside the form's own FormClosing event, with the configured
        ' argument.
        Dispose(App.ManifestKeyHolder.GetInt(303456) <> 0)
    End Sub

    ''' <summary>
    ''' Runs after every command on AxSpreadsheet1. It walks a run of columns in one fixed row,
    ''' clears any cell whose text matches a fixed string, and rewrites every other non-empty cell
    ''' through ComputeAdjustedValue with a number format chosen by ExportMode. Running it twice
    ''' adjusts a value that has already been adjusted. WriteHeaders runs afterwards even if the
    ''' walk fails.
    ''' </summary>
    Private Sub ApplyCommandFormatting(sender As Object, e As AxOWC11.ISpreadsheetEventSink_CommandExecuteEvent) Handles AxSpreadsheet1.CommandExecute
        Try
            ' The flag is set to the configured value only when it currently reads as set, before
            ' any cell is touched.
            If App.EnabledFlagReader.GetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(AxSpreadsheet1))) Then
                App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.ManifestKeyHolder.GetInt(303460) <> 0)
            End If
            Dim index As Integer
            ' index only counts iterations. The column position lives in colIndex, which
            ' ColumnIndexConverter and then ColumnLetterConverter turn into a column letter. The
            ' row always comes from the same fixed string.
            Dim colIndex As Integer = App.ManifestKeyHolder.GetInt(303464)
            For index = App.ManifestKeyHolder.GetInt(303468) To App.ManifestKeyHolder.GetInt(303496) Step App.ManifestKeyHolder.GetInt(303492)
                ' Empty cells are left alone but still move colIndex on at the end of the loop.
                If App.StringComparer.CompareString(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(AxSpreadsheet1), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumnChar(colIndex)), App.ManifestDataHolder.GetString2(12221)), Missing.Value)))), "", App.ManifestKeyHolder.GetInt(303472) <> 0) <> 0 Then
                    If App.StringComparer.CompareString(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(AxSpreadsheet1), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumnChar(colIndex)), App.ManifestDataHolder.GetString2(12221)), Missing.Value)))), App.ManifestDataHolder.GetString2(6934), App.ManifestKeyHolder.GetInt(303476) <> 0) = 0 Then
                        ' A cell holding the fixed string is emptied rather than reformatted.
                        App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(AxSpreadsheet1), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumnChar(colIndex)), App.ManifestDataHolder.GetString2(12221)), Missing.Value), Missing.Value, "")
                        ' Continue For skips the increment at the end of the loop, so this branch
                        ' must advance colIndex itself. Without it, the next pass would revisit
                        ' the same column.
                        colIndex += App.ManifestKeyHolder.GetInt(303488)
                        Continue For
                    End If
                    ' Two ExportMode values choose the first number format. Every other mode gets
                    ' the second.
                    If ExportMode = App.ManifestKeyHolder.GetInt(303480) Or ExportMode = App.ManifestKeyHolder.GetInt(303484) Then
                        ' The same format string sets the cell's number format and formats the
                        ' rewritten value, so the stored text and its display agree.
                        App.NumberFormatSetter.SetNumberFormat(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(AxSpreadsheet1), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumnChar(colIndex)), App.ManifestDataHolder.GetString2(12221)), Missing.Value), App.ManifestDataHolder.GetString2(58269))
                        ' The value is read back, converted to text, passed through
                        ' ComputeAdjustedValue and formatted before being written into the same
                        ' cell.
                        App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(AxSpreadsheet1), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumnChar(colIndex)), App.ManifestDataHolder.GetString2(12221)), Missing.Value), Missing.Value, App.NumberFormatter.Format(ComputeAdjustedValue(App.StringConverter.ToText(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(AxSpreadsheet1), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumnChar(colIndex)), App.ManifestDataHolder.GetString2(12221)), Missing.Value), Missing.Value))), App.ManifestDataHolder.GetString2(58269)))
                    Else
                        App.NumberFormatSetter.SetNumberFormat(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(AxSpreadsheet1), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumnChar(colIndex)), App.ManifestDataHolder.GetString2(12221)), Missing.Value), App.ManifestDataHolder.GetString2(58274))
                        App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(AxSpreadsheet1), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumnChar(colIndex)), App.ManifestDataHolder.GetString2(12221)), Missing.Value), Missing.Value, App.NumberFormatter.Format(ComputeAdjustedValue(App.StringConverter.ToText(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(AxSpreadsheet1), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumnChar(colIndex)), App.ManifestDataHolder.GetString2(12221)), Missing.Value), Missing.Value))), App.ManifestDataHolder.GetString2(58274)))
                    End If
                End If
                ' This runs for empty cells and for reformatted ones, so colIndex moves exactly
                ' one column per pass in every branch.
                colIndex += App.ManifestKeyHolder.GetInt(303488)
            Next
        Catch ex As Exception
            ' An exception ends the walk partway, leaving the earlier columns rewritten and the
            ' later ones untouched.
            Debug.Print(ex.ToString())
        End Try
        ' This sits outside the Try, so WriteHeaders runs after every command and any exception it
        ' raises goes back to the control's event.
        WriteHeaders(App.ManifestKeyHolder.GetInt(303500))
    End Sub

    ''' <summary>
    ''' Replaces the value the user typed with its adjusted number before the spreadsheet stores it.
    ''' The edited text goes through ComputeAdjustedValue, is boxed as a Double and is written back
    ''' through the by-reference final value.
    ''' </summary>
    Private Sub StoreEditedValue(sender As Object, e As AxOWC11.ISpreadsheetEventSink_EndEditEvent) Handles AxSpreadsheet1.EndEdit
        Try
            ' Both branches make the same call, so ExportMode has no effect on the stored value
            ' here.
            If ExportMode = App.ManifestKeyHolder.GetInt(303504) Or ExportMode = App.ManifestKeyHolder.GetInt(303508) Then
                ' ByRefSetter writes into e.finalValue, which is how the adjusted number replaces
                ' the typed text in the cell.
                App.ByRefSetter.SetValue(e.finalValue, App.DoubleBoxer.Box(ComputeAdjustedValue(App.StringConverter.ToText(App.EditValueCopier.GetValue(e.finalValue)))))
            Else
                App.ByRefSetter.SetValue(e.finalValue, App.DoubleBoxer.Box(ComputeAdjustedValue(App.StringConverter.ToText(App.EditValueCopier.GetValue(e.finalValue)))))
            End If
        Catch ex As Exception
            ' A failed conversion leaves the typed value as it was and only prints to Debug
            ' output.
            Debug.Print(ex.ToString())
        End Try
        ' WriteHeaders runs after every edit, outside the Try, whether or not the adjustment
        ' succeeded.
        WriteHeaders(App.ManifestKeyHolder.GetInt(303512))
    End Sub

End Class
