' Checks a name chosen in a particulars dialog against the spreadsheet and the asset data set. If
' no row conflicts, the name is written into the active cell and that row is coloured. It also
' handles spreadsheet events: edited or command-touched cells are re-parsed by ParseCellAmount,
' the sheet flag is toggled when protected, and FillFormulas is re-run. The shared form state
' these paths read is ExcelObj, AxSpreadsheet1, _assetDataSet, _reportTitle, _pageIndex and
' AppSettings. SubmitAssetReport reads AppSettings.SelectedName after the dialog and clears it
' only on success, and both colouring paths pick colours by the same name-key rule.
Imports System.Reflection

Partial Public Class Frm_InTangibleAsstets
    Inherits Form

    ''' <summary>
    ''' Runs the dialog, scans a configured range of rows for clashes with the chosen name and code,
    ''' and stops at the first clash with a message. If nothing clashes, it writes the name into the
    ''' active cell, parses the cell's address for its row number, and may colour that row. Every
    ''' early Return leaves AppSettings.SelectedName set, so only a completed submit clears it.
    ''' </summary>
    Private Sub SubmitAssetReport()
        ' Any exception ends the method with its message shown and without writing the selection. This
        ' includes an index into a Select result that matched no row. AppSettings.SelectedName is
        ' then left as it was.
        Try
            ' policyValue carries a decimal looked up per data row. In the linked-row loop a
            ' non-zero value switches which row supplies currentPolicyName.
            Dim policyValue As Decimal
            policyValue = 0
            Dim currentPolicyName As String = ""
            Dim priorPolicyName As String = ""
            Dim rowIndex As Integer = App.ManifestKeyHolder.GetInt(33892)
            ' Whether to go on is decided only by AppSettings.SelectedName once the dialog closes.
            ' The returned DialogResult is not consulted.
            Dim particularsResult As DialogResult = App.DialogRunner.Run(New frm_Particulars())
            ' An empty selected name ends the submit before any sheet access, so cancelling the
            ' dialog without a choice changes nothing.
            If App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.SelectedName), "", App.ManifestKeyHolder.GetInt(33896) <> 0) = 0 Then
                Return
            End If

            ' Replaced on each data-row iteration by LoadAssetList, which is fed the text of the
            ' current sheet row's cell. Items are then read from it by configured indexes.
            Dim policyList As ArrayList = App.ListFactory.CreateStyle()
            rowIndex = App.ManifestKeyHolder.GetInt(33900)
            Dim cellAddress As String
            Dim rowNumber As Integer
            Dim policyRows As DataRow()
            Dim linkedRows As DataRow()
            ' Do ... Loop While tests at the bottom, so the first row index is always visited,
            ' even if the configured start were already past the configured end.
            Do
                ' Rows whose cell text, once cleaned and normalised, is not longer than the
                ' configured length are treated as blank and skipped without any data-set lookups.
                If App.CountChecker.GetLength(App.TextConverter.Normalize(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeContentReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(rowIndex)), App.ValueUnwrapper.GetObject(Missing.Value))))))) > App.ManifestKeyHolder.GetInt(33904) Then
                    ' Both sides go through CleanNumericText and the same normaliser before
                    ' comparing. The name therefore counts as present when the row's cell holds an
                    ' equivalent form of it, not only the identical text.
                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(CleanNumericText(App.StringConverter.ToText(App.RangeContentReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(rowIndex)), App.ValueUnwrapper.GetObject(Missing.Value))))))), App.TextNormalizer.Normalize(App.StringConverter2.AsString(CleanNumericText(App.AppSettings.SelectedName))), App.ManifestKeyHolder.GetInt(33908) <> 0) = 0 Then
                        ' The prompt is shown only when the active cell's value equals this row's
                        ' cell. Whatever the user answers, the method returns on the next line, so
                        ' a name already on the sheet is never written a second time.
                        If App.RangeEquality.AreEqual(App.RangeContentReader.GetValue(App.ActiveRangeGetter.GetActiveCell(ExcelObj)), App.RangeContentReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(rowIndex)), App.ValueUnwrapper.GetObject(Missing.Value))), App.ManifestKeyHolder.GetInt(33912) <> 0) Then
                            Dim answer As DialogResult = App.MessageBoxPresenter.Show(App.ManifestDataHolder.GetString2(58822), App.ManifestDataHolder.GetString2(49885), CType(App.ManifestKeyHolder.GetInt(33916), MessageBoxButtons), CType(App.ManifestKeyHolder.GetInt(33920), MessageBoxIcon))
                        End If
                        Return
                    End If

                    ' Data rows are chosen by matching one configured column against
                    ' AppSettings.SelectedCode. If the filter builder yields Nothing, an empty
                    ' filter string is passed instead.
                    policyRows = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_assetDataSet), App.ManifestDataHolder.GetString2(45816)), If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49043), App.AppSettings.SelectedCode), ""))
                    For Each policyRow As DataRow In policyRows
                        ' The list is rebuilt from the current sheet row's cell text, not from the
                        ' data row. The per-row difference in the checks below comes from
                        ' policyRow's own column.
                        policyList = LoadAssetList(App.StringConverter.ToText(App.RangeContentReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(rowIndex)), App.ValueUnwrapper.GetObject(Missing.Value)))))
                        ' Looks up the data row whose key column equals the list item at a
                        ' configured index, takes the row at a configured position in that result,
                        ' and converts one of its columns to Decimal.
                        policyValue = CDec(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_assetDataSet), App.ManifestDataHolder.GetString2(45816)), If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.IndexedItemReader.GetItem(policyList, App.ManifestKeyHolder.GetInt(33928)))))), ""))(App.ManifestKeyHolder.GetInt(33932)), App.ManifestDataHolder.GetString2(49073))))))
                        ' Joins two columns of the row keyed by SelectedCode, with the configured
                        ' separator text between them, to form the display name of the selection.
                        currentPolicyName = App.FilterBuilder3.BuildFilter(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_assetDataSet), App.ManifestDataHolder.GetString2(45816)), If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.AppSettings.SelectedCode), ""))(App.ManifestKeyHolder.GetInt(33936)), App.ManifestDataHolder.GetString2(45964)))), App.ManifestDataHolder.GetString2(4552), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_assetDataSet), App.ManifestDataHolder.GetString2(45816)), If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.AppSettings.SelectedCode), ""))(App.ManifestKeyHolder.GetInt(33940)), App.ManifestDataHolder.GetString2(45859)))))
                        ' Builds the same two-column display name from the row keyed by another
                        ' list item, so the message can name both sides of the clash.
                        priorPolicyName = App.FilterBuilder3.BuildFilter(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_assetDataSet), App.ManifestDataHolder.GetString2(45816)), If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.IndexedItemReader.GetItem(policyList, App.ManifestKeyHolder.GetInt(33944)))))), ""))(App.ManifestKeyHolder.GetInt(33948)), App.ManifestDataHolder.GetString2(45964)))), App.ManifestDataHolder.GetString2(4552), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_assetDataSet), App.ManifestDataHolder.GetString2(45816)), If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.IndexedItemReader.GetItem(policyList, App.ManifestKeyHolder.GetInt(33952)))))), ""))(App.ManifestKeyHolder.GetInt(33956)), App.ManifestDataHolder.GetString2(45859)))))
                        ' A clash exists when either the list item or the looked-up policyValue
                        ' equals policyRow's configured column. Both sides are numbers after
                        ' conversion, so text forms that differ but convert to the same value
                        ' still match.
                        If App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.IndexedItemReader.GetItem(policyList, App.ManifestKeyHolder.GetInt(33960)))) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(policyRow, App.ManifestDataHolder.GetString2(49090))))) Or App.DecimalAccessor.ToDouble(policyValue) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(policyRow, App.ManifestDataHolder.GetString2(49090))))) Then
                            ' The array length and the slot of each part come from configuration.
                            ' The joined message is therefore built from the slot indexes, not
                            ' from the order of these assignments.
                            Dim messageParts(App.ManifestKeyHolder.GetInt(33964) - 1) As String
                            messageParts(App.ManifestKeyHolder.GetInt(33968)) = App.ManifestDataHolder.GetString2(49099)
                            messageParts(App.ManifestKeyHolder.GetInt(33972)) = priorPolicyName
                            messageParts(App.ManifestKeyHolder.GetInt(33976)) = App.ManifestDataHolder.GetString2(49180)
                            messageParts(App.ManifestKeyHolder.GetInt(33980)) = currentPolicyName
                            messageParts(App.ManifestKeyHolder.GetInt(33984)) = App.ManifestDataHolder.GetString2(43345)
                            ' The first clash ends the whole submit. Later data rows and later
                            ' sheet rows are not examined.
                            Dim messageResult As DialogResult = App.MessageDisplayer.Show(App.ArrayJoiner.JoinValues(messageParts))
                            Return
                        End If
                    Next

                    ' Unlike the first loop, this one matches SelectedCode against the same key
                    ' column that the lookups use. It therefore finds rows keyed by the selection
                    ' itself.
                    linkedRows = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_assetDataSet), App.ManifestDataHolder.GetString2(45816)), If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.AppSettings.SelectedCode), ""))
                    For Each linkedRow As DataRow In linkedRows
                        policyList = LoadAssetList(App.StringConverter.ToText(App.RangeContentReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(rowIndex)), App.ValueUnwrapper.GetObject(Missing.Value)))))
                        policyValue = CDec(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_assetDataSet), App.ManifestDataHolder.GetString2(45816)), If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.IndexedItemReader.GetItem(policyList, App.ManifestKeyHolder.GetInt(33996)))))), ""))(App.ManifestKeyHolder.GetInt(34000)), App.ManifestDataHolder.GetString2(49073))))))
                        ' The roles are swapped relative to the first loop: here priorPolicyName
                        ' comes from the SelectedCode row and currentPolicyName from the row keyed
                        ' by the list item.
                        priorPolicyName = App.FilterBuilder3.BuildFilter(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_assetDataSet), App.ManifestDataHolder.GetString2(45816)), If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.AppSettings.SelectedCode), ""))(App.ManifestKeyHolder.GetInt(34004)), App.ManifestDataHolder.GetString2(45964)))), App.ManifestDataHolder.GetString2(4552), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_assetDataSet), App.ManifestDataHolder.GetString2(45816)), If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.AppSettings.SelectedCode), ""))(App.ManifestKeyHolder.GetInt(34008)), App.ManifestDataHolder.GetString2(45859)))))
                        currentPolicyName = App.FilterBuilder3.BuildFilter(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_assetDataSet), App.ManifestDataHolder.GetString2(45816)), If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.IndexedItemReader.GetItem(policyList, App.ManifestKeyHolder.GetInt(34012)))))), ""))(App.ManifestKeyHolder.GetInt(34016)), App.ManifestDataHolder.GetString2(45964)))), App.ManifestDataHolder.GetString2(4552), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_assetDataSet), App.ManifestDataHolder.GetString2(45816)), If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.IndexedItemReader.GetItem(policyList, App.ManifestKeyHolder.GetInt(34020)))))), ""))(App.ManifestKeyHolder.GetInt(34024)), App.ManifestDataHolder.GetString2(45859)))))
                        Dim otherPolicyName As String = App.FilterBuilder3.BuildFilter(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_assetDataSet), App.ManifestDataHolder.GetString2(45816)), If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.IndexedItemReader.GetItem(policyList, App.ManifestKeyHolder.GetInt(34028)))))), ""))(App.ManifestKeyHolder.GetInt(34032)), App.ManifestDataHolder.GetString2(45964)))), App.ManifestDataHolder.GetString2(4552), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_assetDataSet), App.ManifestDataHolder.GetString2(45816)), If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.IndexedItemReader.GetItem(policyList, App.ManifestKeyHolder.GetInt(34036)))))), ""))(App.ManifestKeyHolder.GetInt(34040)), App.ManifestDataHolder.GetString2(45859)))))
                        ' With a non-zero policyValue, currentPolicyName is rebuilt from the row
                        ' keyed by that value. A zero value keeps the name taken from the list
                        ' item's row.
                        If App.DecimalCompare.Compare(policyValue, Decimal.Zero) <> 0 Then
                            ' policyValue is turned into filter text through TextValueConverter. A
                            ' row matches only if its key column compares equal to that text form.
                            currentPolicyName = App.FilterBuilder3.BuildFilter(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_assetDataSet), App.ManifestDataHolder.GetString2(45816)), If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.TextValueConverter.ToText(policyValue)), ""))(App.ManifestKeyHolder.GetInt(34044)), App.ManifestDataHolder.GetString2(45964)))), App.ManifestDataHolder.GetString2(4552), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_assetDataSet), App.ManifestDataHolder.GetString2(45816)), If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(49062), App.TextValueConverter.ToText(policyValue)), ""))(App.ManifestKeyHolder.GetInt(34048)), App.ManifestDataHolder.GetString2(45859)))))
                        End If
                        ' Here the clash test uses linkedRow's column that policyValue was read
                        ' from, compared against the list item. It is not the column the first
                        ' loop used.
                        If App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.IndexedItemReader.GetItem(policyList, App.ManifestKeyHolder.GetInt(34052)))) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(linkedRow, App.ManifestDataHolder.GetString2(49073))))) Then
                            Dim messageParts(App.ManifestKeyHolder.GetInt(34056) - 1) As String
                            messageParts(App.ManifestKeyHolder.GetInt(34060)) = App.ManifestDataHolder.GetString2(49332)
                            messageParts(App.ManifestKeyHolder.GetInt(34064)) = currentPolicyName
                            messageParts(App.ManifestKeyHolder.GetInt(34068)) = App.ManifestDataHolder.GetString2(49415)
                            messageParts(App.ManifestKeyHolder.GetInt(34072)) = priorPolicyName
                            messageParts(App.ManifestKeyHolder.GetInt(34076)) = App.ManifestDataHolder.GetString2(43345)
                            Dim messageResult As DialogResult = App.MessageDisplayer.Show(App.ArrayJoiner.JoinValues(messageParts))
                            Return
                        End If
                    Next
                End If
                ' Advances by the configured step. The bottom test then stops once the index
                ' passes the configured last row.
                rowIndex = rowIndex + App.ManifestKeyHolder.GetInt(34096)
            Loop While rowIndex <= App.ManifestKeyHolder.GetInt(34100)

            ' A protected sheet has its flag set from a configured value before the write, so
            ' writing into the active cell does not fail.
            If App.EnabledFlagReader.IsProtected(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj))) Then
                App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(34104) <> 0)
            End If

            ' Reached only when no row clashed. The selected name becomes the active cell's value.
            App.RangeWriter.SetCellValue(App.ActiveRangeGetter.GetActiveCell(ExcelObj), App.ValueUnwrapper.GetObject(Missing.Value), App.AppSettings.SelectedName)
            Dim activeCell As OWC11.Range = App.ActiveRangeGetter.GetActiveCell(ExcelObj)
            Dim value1 As Object = App.ValueUnwrapper.GetObject(Missing.Value)
            Dim value2 As Object = App.ValueUnwrapper.GetObject(Missing.Value)
            Dim referenceStyle As Integer = App.ManifestKeyHolder.GetInt(34108)
            Dim value3 As Object = App.ValueUnwrapper.GetObject(Missing.Value)
            Dim value4 As Object = App.ValueUnwrapper.GetObject(Missing.Value)
            Dim activeAddress As String = App.RangeAddressReader.GetAddress(activeCell, value1, value2, CType(referenceStyle, OWC11.XlReferenceStyle), value3, value4)
            Dim addressCell As OWC11.Range = App.ActiveRangeGetter.GetActiveCell(ExcelObj)
            value4 = App.ValueUnwrapper.GetObject(Missing.Value)
            value3 = App.ValueUnwrapper.GetObject(Missing.Value)
            Dim addressStyle As Integer = App.ManifestKeyHolder.GetInt(34112)
            value2 = App.ValueUnwrapper.GetObject(Missing.Value)
            value1 = App.ValueUnwrapper.GetObject(Missing.Value)
            ' Cuts the address text from a configured offset, then splits it below at the
            ' configured separator.
            cellAddress = App.StringSlicer.Substring(App.RangeAddressReader.GetAddress(addressCell, value4, value3, CType(addressStyle, OWC11.XlReferenceStyle), value2, value1), App.ManifestKeyHolder.GetInt(34116))
            ' The text after the configured separator is parsed as the row number. The text before
            ' it is kept as the column part. An address without the separator fails here and is
            ' reported by the outer Catch.
            rowNumber = App.CodeConverter.ToInteger(App.StringSlicer.Substring(cellAddress, App.CharIndexFinder.Find(cellAddress, App.ManifestDataHolder.GetString2(58819)) + App.ManifestKeyHolder.GetInt(34120)))
            ' Keeps the text between a configured start and the separator, so cellAddress now
            ' holds only the part before the row number.
            cellAddress = App.SubstringExtractor.Extract(cellAddress, App.ManifestKeyHolder.GetInt(34124), App.IndexFinder.IndexOf(cellAddress, App.ManifestDataHolder.GetString2(58819)))

            ' Colouring happens only when the normalised report title matches the configured key.
            ' Other reports get the name written with no colour change.
            If App.StringComparer.CompareString(App.TextNormalizer.Normalize(_reportTitle), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(42126)), App.ManifestKeyHolder.GetInt(34128) <> 0) = 0 Then
                ' The first colour is used only when the selected name differs from both
                ' configured keys. Matching either key gives the second colour. The same rule is
                ' used per row in ApplyCellFormats.
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.AppSettings.SelectedName)), App.StringConverter2.AsString(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(44563))), App.ManifestKeyHolder.GetInt(34132) <> 0) <> App.ManifestKeyHolder.GetInt(34136) And App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.AppSettings.SelectedName)), App.StringConverter2.AsString(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(44668))), App.ManifestKeyHolder.GetInt(34140) <> 0) <> App.ManifestKeyHolder.GetInt(34144) Then
                    ' The coloured cell is in a configured column on the parsed rowNumber. It may
                    ' be a different column from the one that was written.
                    Dim cellInterior As OWC11.Interior = App.InteriorGetter.GetInterior(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44795), App.IndexBoxer.ToText(rowNumber)), App.ValueUnwrapper.GetObject(Missing.Value)))
                    value1 = App.ColorCodeProvider.GetColor()
                    App.InteriorStyleSetter.SetColor(cellInterior, value1)
                Else
                    Dim cellInterior As OWC11.Interior = App.InteriorGetter.GetInterior(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44795), App.IndexBoxer.ToText(rowNumber)), App.ValueUnwrapper.GetObject(Missing.Value)))
                    value1 = App.ColorProvider.GetColor()
                    App.InteriorStyleSetter.SetColor(cellInterior, value1)
                End If
            End If

            ' Cleared only here. Any Return or exception above keeps the name, which the next
            ' submit would then see.
            App.AppSettings.SelectedName = ""

        Catch ex As Exception
            ' Exceptions from the lookups, conversions and address parsing all end here. Only the
            ' message is shown, and the sheet may already hold the written name if the failure
            ' came after the write.
            Dim errorResult As DialogResult = App.MessageDisplayer.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Colours every non-blank row in the configured range with the same rule SubmitAssetReport
    ''' applies to one row: the first colour unless the row's own cell text matches either
    ''' configured name key. Nothing is done when the report title does not match the configured
    ''' key. Unlike SubmitAssetReport there is no Try, so a failing cell access propagates to the
    ''' caller.
    ''' </summary>
    Private Sub ApplyCellFormats()
        Dim rowIndex As Integer = App.ManifestKeyHolder.GetInt(34148)
        Do
            ' Blank rows, where the cell text is not longer than the configured length, keep their
            ' current colour.
            If App.CountChecker.GetLength(App.KeyConverter.ToKey(App.RangeContentReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(rowIndex)), App.ValueUnwrapper.GetObject(Missing.Value))))) > App.ManifestKeyHolder.GetInt(34152) Then
                ' The title check sits inside the loop, so with a non-matching title the whole
                ' range is still walked but nothing is coloured.
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(_reportTitle), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(42126)), App.ManifestKeyHolder.GetInt(34156) <> 0) = 0 Then
                    Dim colorValue As Object
                    ' The row's own cell text is used here, where SubmitAssetReport uses
                    ' AppSettings.SelectedName. A row is given the first colour only if it differs
                    ' from both configured keys.
                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.RangeContentReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(rowIndex)), App.ValueUnwrapper.GetObject(Missing.Value)))))), App.StringConverter2.AsString(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(44563))), App.ManifestKeyHolder.GetInt(34160) <> 0) <> App.ManifestKeyHolder.GetInt(34164) And App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RangeContentReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(rowIndex)), App.ValueUnwrapper.GetObject(Missing.Value)))))), App.StringConverter2.AsString(App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(44668))), App.ManifestKeyHolder.GetInt(34168) <> 0) <> App.ManifestKeyHolder.GetInt(34172) Then
                        ' The colour target is addressed by rowIndex in the configured colour
                        ' column, which pairs each scanned row with its own colour cell.
                        Dim cellInterior As OWC11.Interior = App.InteriorGetter.GetInterior(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44795), App.IndexBoxer.ToText(rowIndex)), App.ValueUnwrapper.GetObject(Missing.Value)))
                        colorValue = App.ColorCodeProvider.GetColor()
                        App.InteriorStyleSetter.SetColor(cellInterior, colorValue)
                    Else
                        Dim cellInterior As OWC11.Interior = App.InteriorGetter.GetInterior(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44795), App.IndexBoxer.ToText(rowIndex)), App.ValueUnwrapper.GetObject(Missing.Value)))
                        colorValue = App.ColorProvider.GetColor()
                        App.InteriorStyleSetter.SetColor(cellInterior, colorValue)
                    End If
                End If
            End If
            ' Same bottom-tested stepping as the submit scan, so the first row is always
            ' processed.
            rowIndex = rowIndex + App.ManifestKeyHolder.GetInt(34176)
        Loop While rowIndex <= App.ManifestKeyHolder.GetInt(34180)
    End Sub


    ''' <summary>
    ''' Stores in _columnCount the numeric tail of the active cell's address. The scan runs over
    ''' character positions and, at the first character that converts to an integer, takes
    ''' everything from there to the end. For an address whose letters come before its digits, that
    ''' tail is the row number. If no position yields a digit, or any call throws, _columnCount
    ''' keeps its previous value, because the Catch is empty.
    ''' </summary>
    Public Sub setCellStateCode()
        Try
            Dim activeCell As OWC11.Range = App.ActiveRangeGetter.GetActiveCell(ExcelObj)
            Dim cellAddress As String
            Dim position As Integer
            Dim value1 As Object = App.ValueUnwrapper.GetObject(Missing.Value)
            Dim value2 As Object = App.ValueUnwrapper.GetObject(Missing.Value)
            Dim referenceStyle As Integer = App.ManifestKeyHolder.GetInt(34184)
            Dim value3 As Object = App.ValueUnwrapper.GetObject(Missing.Value)
            Dim value4 As Object = App.ValueUnwrapper.GetObject(Missing.Value)
            ' The address is read in the configured reference style with all other address options
            ' left missing.
            cellAddress = App.RangeAddressReader.GetAddress(activeCell, value1, value2, CType(referenceStyle, OWC11.XlReferenceStyle), value3, value4)
            position = App.ManifestKeyHolder.GetInt(34188)
            ' The last scanned position is the address length minus a configured amount, so
            ' trailing characters may be excluded from the search.
            Dim lastPosition As Integer = App.CountChecker.GetLength(cellAddress) - App.ManifestKeyHolder.GetInt(34192)

            For position = App.ManifestKeyHolder.GetInt(34196) To lastPosition Step App.ManifestKeyHolder.GetInt(34204)
                ' Takes a slice of configured length at each position. That slice, not a single
                ' character by definition, is what IsNumeric tests.
                Dim character As String = App.StringConverter.ToText(App.SubstringExtractor.Extract(cellAddress, position, App.ManifestKeyHolder.GetInt(34200)))
                ' This calls the class's own IsNumeric, so "numeric" here means that the
                ' IntConverter conversion succeeded.
                If IsNumeric(character) Then
                    ' From the first numeric position to the end of the address. The length is the
                    ' address length minus the position.
                    Dim rowText As String = App.SubstringExtractor.Extract(cellAddress, position, App.CountChecker.GetLength(cellAddress) - position)
                    ' Conversion failure after a numeric first slice, such as a tail that holds a
                    ' separator, is swallowed by the empty Catch and leaves _columnCount
                    ' unchanged.
                    _columnCount = App.CodeConverter.ToInteger(rowText)
                    Return
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Because this member is declared in the class, unqualified IsNumeric calls here resolve to it
    ''' rather than to the Visual Basic library function. The converted value is discarded. Only
    ''' whether ToInteger throws decides which configured flag is returned.
    ''' </summary>
    Private Function IsNumeric(ByVal value As Object) As Boolean
        Dim result As Boolean
        Try
            Dim parentKey As Integer = App.IntConverter.ToInteger(value)
            ' The returned Boolean comes from configuration on both paths, so which value means
            ' "converted" is fixed by the configured keys and not by this code.
            result = App.ManifestKeyHolder.GetInt(34208) <> 0
        Catch ex As Exception
            result = App.ManifestKeyHolder.GetInt(34212) <> 0
        End Try
        Return result
    End Function


    ''' <summary>
    ''' Bound to the form's Shown event, so label layout runs once the form is first displayed, when
    ''' control sizes are final.
    ''' </summary>
    Private Sub HandleReloadClick(sender As Object, e As EventArgs) Handles MyBase.Shown
        LayoutLabels()
    End Sub


    ''' <summary>
    ''' Mouse up and mouse down on ExcelObj both reuse HandleKeyDown. It receives Nothing as its
    ''' event arguments from these handlers, so it must not rely on them.
    ''' </summary>
    Private Sub HandleCellMouseUp(sender As Object, e As MouseEventArgs) Handles ExcelObj.MouseUp
        HandleKeyDown(App.ValueUnwrapper.GetObject(sender), Nothing)
    End Sub


    Private Sub HandleCellMouseDown(sender As Object, e As MouseEventArgs) Handles ExcelObj.MouseDown
        HandleKeyDown(App.ValueUnwrapper.GetObject(sender), Nothing)
    End Sub

    ''' <summary>
    ''' When the sheet is protected its flag is set first, and then ProtectSheet runs on ExcelObj.
    ''' The order matters because the protection call comes last and decides the state the sheet is
    ''' left in.
    ''' </summary>
    Private Sub HandleFormClosing(sender As Object, e As EventArgs)
        If App.EnabledFlagReader.IsProtected(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj))) Then
            App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(34216) <> 0)
        End If
        App.SpreadsheetActionRunner.Protect(ExcelObj)
    End Sub

    ''' <summary>
    ''' After a spreadsheet command, walks a configured number of cells along one configured row of
    ''' AxSpreadsheet1. Each non-empty cell is rewritten as a parsed, formatted amount, and a cell
    ''' holding the configured marker text is cleared instead. Any exception ends the walk silently,
    ''' but FillFormulas still runs because it sits after the Try.
    ''' </summary>
    Private Sub HandleCommandExecute(sender As Object, e As AxOWC11.ISpreadsheetEventSink_CommandExecuteEvent) Handles AxSpreadsheet1.CommandExecute
        Try
            If App.EnabledFlagReader.IsProtected(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(AxSpreadsheet1))) Then
                App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.ManifestKeyHolder.GetInt(34220) <> 0)
            End If

            Dim rowCounter As Integer
            Dim columnIndex As Integer = App.ManifestKeyHolder.GetInt(34224)

            ' rowCounter only counts iterations. The cell visited is chosen by columnIndex, so the
            ' walk moves across columns while the row text stays fixed.
            For rowCounter = App.ManifestKeyHolder.GetInt(34228) To App.ManifestKeyHolder.GetInt(34260) Step App.ManifestKeyHolder.GetInt(34256)
                ' Empty cells are left untouched and only advance the column.
                If App.StringComparer.CompareString(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.RangeContentReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(AxSpreadsheet1), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumn(columnIndex)), App.ManifestDataHolder.GetString2(12221)), App.ValueUnwrapper.GetObject(Missing.Value))))), "", App.ManifestKeyHolder.GetInt(34232) <> 0) <> 0 Then

                    ' A cell equal to the configured marker text is emptied and not parsed, so the
                    ' marker never reaches ParseCellAmount.
                    If App.StringComparer.CompareString(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.RangeContentReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(AxSpreadsheet1), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumn(columnIndex)), App.ManifestDataHolder.GetString2(12221)), App.ValueUnwrapper.GetObject(Missing.Value))))), App.ManifestDataHolder.GetString2(6934), App.ManifestKeyHolder.GetInt(34236) <> 0) = 0 Then
                        App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(AxSpreadsheet1), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumn(columnIndex)), App.ManifestDataHolder.GetString2(12221)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value), "")

                        ' The column has to be advanced here because Continue For skips the
                        ' increment at the end of the loop body. Without it the next iteration
                        ' would re-read the cell just cleared.
                        columnIndex = columnIndex + App.ManifestKeyHolder.GetInt(34252)
                        Continue For
                    End If

                    Dim amount As Double
                    ' The date-format setting and _pageIndex choose between two configured number
                    ' formats. The same pair of tests decides how ParseCellAmount scales the text.
                    If App.StringComparer.CompareString(App.AppSettings.DefaultDateFormat, App.ManifestDataHolder.GetString2(42025), App.ManifestKeyHolder.GetInt(34240) <> 0) = 0 Then

                        If _pageIndex = App.ManifestKeyHolder.GetInt(34244) Or _pageIndex = App.ManifestKeyHolder.GetInt(34248) Then
                            ' The number format is applied before the value is rewritten, so the
                            ' written text is shown in that format.
                            App.NumberFormatSetter.SetNumberFormat(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(AxSpreadsheet1), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumn(columnIndex)), App.ManifestDataHolder.GetString2(12221)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ManifestDataHolder.GetString2(58269))
                            Dim targetCell As OWC11.Range = App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(AxSpreadsheet1), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumn(columnIndex)), App.ManifestDataHolder.GetString2(12221)), App.ValueUnwrapper.GetObject(Missing.Value))
                            Dim missingArgument As Object = App.ValueUnwrapper.GetObject(Missing.Value)
                            ' The displayed text of the cell is parsed, not its stored value, so
                            ' what ParseCellAmount sees depends on the number format just set.
                            amount = ParseCellAmount(App.StringConverter.ToText(App.RangeValueReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(AxSpreadsheet1), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumn(columnIndex)), App.ManifestDataHolder.GetString2(12221)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
                            ' The parsed amount is formatted with the same format string applied
                            ' to the cell, keeping the written text and the cell format in step.
                            App.RangeWriter.SetCellValue(targetCell, missingArgument, App.NumberFormatter.Format(amount, App.ManifestDataHolder.GetString2(58269)))
                        Else
                            App.NumberFormatSetter.SetNumberFormat(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(AxSpreadsheet1), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumn(columnIndex)), App.ManifestDataHolder.GetString2(12221)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ManifestDataHolder.GetString2(58274))
                            Dim targetCell As OWC11.Range = App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(AxSpreadsheet1), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumn(columnIndex)), App.ManifestDataHolder.GetString2(12221)), App.ValueUnwrapper.GetObject(Missing.Value))
                            Dim missingArgument As Object = App.ValueUnwrapper.GetObject(Missing.Value)
                            amount = ParseCellAmount(App.StringConverter.ToText(App.RangeValueReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(AxSpreadsheet1), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumn(columnIndex)), App.ManifestDataHolder.GetString2(12221)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
                            App.RangeWriter.SetCellValue(targetCell, missingArgument, App.NumberFormatter.Format(amount, App.ManifestDataHolder.GetString2(58274)))
                        End If
                    Else
                        ' When the date-format setting does not match, the second format is used
                        ' whatever the page index.
                        App.NumberFormatSetter.SetNumberFormat(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(AxSpreadsheet1), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumn(columnIndex)), App.ManifestDataHolder.GetString2(12221)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ManifestDataHolder.GetString2(58274))
                        Dim targetCell As OWC11.Range = App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(AxSpreadsheet1), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumn(columnIndex)), App.ManifestDataHolder.GetString2(12221)), App.ValueUnwrapper.GetObject(Missing.Value))
                        Dim missingArgument As Object = App.ValueUnwrapper.GetObject(Missing.Value)
                        amount = ParseCellAmount(App.StringConverter.ToText(App.RangeValueReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(AxSpreadsheet1), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumn(columnIndex)), App.ManifestDataHolder.GetString2(12221)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
                        App.RangeWriter.SetCellValue(targetCell, missingArgument, App.NumberFormatter.Format(amount, App.ManifestDataHolder.GetString2(58274)))
                    End If

                End If
                columnIndex = columnIndex + App.ManifestKeyHolder.GetInt(34252)
            Next
        Catch ex As Exception
        End Try
        FillFormulas(App.ManifestKeyHolder.GetInt(34264))
    End Sub

    ''' <summary>
    ''' Replaces the value the user typed with the amount ParseCellAmount derives from it, through
    ''' the event's by-reference final value. If parsing throws, the typed value stays as entered.
    ''' FillFormulas runs in either case.
    ''' </summary>
    Private Sub HandleEndEdit2(sender As Object, e As AxOWC11.ISpreadsheetEventSink_EndEditEvent) Handles AxSpreadsheet1.EndEdit
        Try
            Dim amount As Double
            If _pageIndex = App.ManifestKeyHolder.GetInt(34268) Or _pageIndex = App.ManifestKeyHolder.GetInt(34272) Then
                Dim finalValue As OWC11.[ByRef] = e.finalValue
                ' The typed value is read as text and then parsed. A value that will not convert
                ' throws into the empty Catch before SetValue is reached.
                amount = ParseCellAmount(App.StringConverter.ToText(App.EditValueCopier.GetValue(e.finalValue)))
                App.ByRefSetter.SetValue(finalValue, App.DoubleBoxer.Box(amount))
            Else
                Dim finalValue As OWC11.[ByRef] = e.finalValue
                amount = ParseCellAmount(App.StringConverter.ToText(App.EditValueCopier.GetValue(e.finalValue)))
                App.ByRefSetter.SetValue(finalValue, App.DoubleBoxer.Box(amount))
            End If

        Catch ex As Exception
        End Try

        FillFormulas(App.ManifestKeyHolder.GetInt(34276))
    End Sub

    ''' <summary>
    ''' Converts cell text to a Double using four branches: the date-format setting against a
    ''' configured key, and whether _pageIndex is one of two configured pages. In each branch, text
    ''' holding the configured separator is cut there. The part before it is kept or moved by a
    ''' configured constant, depending on the part from the separator on. In the branches for other
    ''' pages, the value is first multiplied by a configured factor and divided by another at the
    ''' end. A conversion failure throws to the caller.
    ''' </summary>
    Private Function ParseCellAmount(ByVal text As String) As Double
        Dim result As Double
        ' The same condition as in HandleCommandExecute, so the format chosen there and the
        ' scaling chosen here stay consistent for a cell.
        If App.StringComparer.CompareString(App.AppSettings.DefaultDateFormat, App.ManifestDataHolder.GetString2(42025), App.ManifestKeyHolder.GetInt(34280) <> 0) = 0 Then
            If _pageIndex = App.ManifestKeyHolder.GetInt(34284) Or _pageIndex = App.ManifestKeyHolder.GetInt(34288) Then
                ' Without the separator the text is converted whole, with no cut or shift.
                If App.StringMatcher.Contains(text, App.ManifestDataHolder.GetString2(3022)) Then
                    ' Which side of a configured threshold the whole value lies on chooses between
                    ' the adding and the subtracting case below.
                    If App.NumberConverter.Format(text) >= App.ManifestKeyHolder.GetConstant(34292) Then
                        ' The part from the separator onward is converted and compared with a
                        ' configured threshold. At or above it, the part before the separator is
                        ' moved by a configured constant.
                        If App.NumberConverter.Format(App.StringSlicer.Substring(text, App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(34300) Then
                            ' Result is the text before the separator, starting at a configured
                            ' position, plus a configured constant. Below the threshold the part
                            ' before the separator is returned unchanged.
                            result = App.NumberConverter.Format(App.SubstringExtractor.Extract(text, App.ManifestKeyHolder.GetInt(34308), App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(34312)
                        Else
                            result = App.NumberConverter.Format(App.SubstringExtractor.Extract(text, App.ManifestKeyHolder.GetInt(34320), App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022))))
                        End If
                    ElseIf App.NumberConverter.Format(App.StringSlicer.Substring(text, App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(34324) Then
                        ' On the other side of the whole-value threshold the constant is
                        ' subtracted, so the shift moves the value away from that threshold
                        ' instead of toward it.
                        result = App.NumberConverter.Format(App.SubstringExtractor.Extract(text, App.ManifestKeyHolder.GetInt(34332), App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(34336)
                    Else
                        result = App.NumberConverter.Format(App.SubstringExtractor.Extract(text, App.ManifestKeyHolder.GetInt(34344), App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022))))
                    End If
                Else
                    result = App.NumberConverter.Format(text)
                End If
            Else
                ' Scaling first means the cut at the separator applies to value times the factor.
                ' When the divisor equals the factor, dividing after the cut returns the result to
                ' the original scale with the cut made that many times finer. The scaled value is
                ' formatted back to text so the separator search works on the scaled form.
                text = App.DoubleFormatter.ToText(App.NumberConverter.Format(text) * App.ManifestKeyHolder.GetConstant(34348))
                If App.StringMatcher.Contains(text, App.ManifestDataHolder.GetString2(3022)) Then
                    If App.NumberConverter.Format(text) >= App.ManifestKeyHolder.GetConstant(34356) Then
                        If App.NumberConverter.Format(App.StringSlicer.Substring(text, App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(34364) Then
                            ' Whole part of the scaled text plus a constant, then divided back.
                            ' For example, with factor and divisor both k, the cut lands at 1/k of
                            ' a unit of the original value.
                            result = (App.NumberConverter.Format(App.SubstringExtractor.Extract(text, App.ManifestKeyHolder.GetInt(34372), App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(34376)) / App.ManifestKeyHolder.GetConstant(34384)
                        Else
                            result = App.NumberConverter.Format(App.SubstringExtractor.Extract(text, App.ManifestKeyHolder.GetInt(34392), App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(34396)
                        End If
                    ElseIf App.NumberConverter.Format(App.StringSlicer.Substring(text, App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(34404) Then
                        result = (App.NumberConverter.Format(App.SubstringExtractor.Extract(text, App.ManifestKeyHolder.GetInt(34412), App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(34416)) / App.ManifestKeyHolder.GetConstant(34424)
                    Else
                        result = App.NumberConverter.Format(App.SubstringExtractor.Extract(text, App.ManifestKeyHolder.GetInt(34432), App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(34436)
                    End If
                Else
                    ' Without a separator the scaled value is divided straight back. When divisor
                    ' and factor are equal, this returns the converted text unchanged apart from
                    ' floating-point effects.
                    result = App.NumberConverter.Format(text) / App.ManifestKeyHolder.GetConstant(34444)
                End If
            End If
        ElseIf _pageIndex = App.ManifestKeyHolder.GetInt(34452) Or _pageIndex = App.ManifestKeyHolder.GetInt(34456) Then
            If App.StringMatcher.Contains(text, App.ManifestDataHolder.GetString2(3022)) Then
                If App.NumberConverter.Format(text) >= App.ManifestKeyHolder.GetConstant(34460) Then
                    If App.NumberConverter.Format(App.StringSlicer.Substring(text, App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(34468) Then
                        result = App.NumberConverter.Format(App.SubstringExtractor.Extract(text, App.ManifestKeyHolder.GetInt(34476), App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(34480)
                    Else
                        result = App.NumberConverter.Format(App.SubstringExtractor.Extract(text, App.ManifestKeyHolder.GetInt(34488), App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022))))
                    End If
                ElseIf App.NumberConverter.Format(App.StringSlicer.Substring(text, App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(34492) Then
                    result = App.NumberConverter.Format(App.SubstringExtractor.Extract(text, App.ManifestKeyHolder.GetInt(34500), App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(34504)
                Else
                    result = App.NumberConverter.Format(App.SubstringExtractor.Extract(text, App.ManifestKeyHolder.GetInt(34512), App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022))))
                End If
            Else
                result = App.NumberConverter.Format(text)
            End If
        Else
            ' Same scale, cut and rescale as the branch above, using a separate set of configured
            ' thresholds and constants.
            text = App.DoubleFormatter.ToText(App.NumberConverter.Format(text) * App.ManifestKeyHolder.GetConstant(34516))
            If App.StringMatcher.Contains(text, App.ManifestDataHolder.GetString2(3022)) Then
                If App.NumberConverter.Format(text) >= App.ManifestKeyHolder.GetConstant(34524) Then
                    If App.NumberConverter.Format(App.StringSlicer.Substring(text, App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(34532) Then
                        result = (App.NumberConverter.Format(App.SubstringExtractor.Extract(text, App.ManifestKeyHolder.GetInt(34540), App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(34544)) / App.ManifestKeyHolder.GetConstant(34552)
                    Else
                        result = App.NumberConverter.Format(App.SubstringExtractor.Extract(text, App.ManifestKeyHolder.GetInt(34560), App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(34564)
                    End If
                ElseIf App.NumberConverter.Format(App.StringSlicer.Substring(text, App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(34572) Then
                    result = (App.NumberConverter.Format(App.SubstringExtractor.Extract(text, App.ManifestKeyHolder.GetInt(34580), App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(34584)) / App.ManifestKeyHolder.GetConstant(34592)
                Else
                    result = App.NumberConverter.Format(App.SubstringExtractor.Extract(text, App.ManifestKeyHolder.GetInt(34600), App.CharIndexFinder.Find(text, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(34604)
                End If
            Else
                result = App.NumberConverter.Format(text) / App.ManifestKeyHolder.GetConstant(34612)
            End If
        End If
        ' Every branch assigns result, so the Double returned always comes from one of the paths
        ' above.
        Return result
    End Function


    ''' <summary>
    ''' Copies the template sheet first and then runs FillFormulas, so the formulas are filled into
    ''' the sheet as it stands after the copy.
    ''' </summary>
    Private Sub HandleRefreshClick(sender As Object, e As EventArgs) Handles btn_Reset.Click
        CopyTemplateSheet()
        FillFormulas(App.ManifestKeyHolder.GetInt(34620))
    End Sub


End Class
