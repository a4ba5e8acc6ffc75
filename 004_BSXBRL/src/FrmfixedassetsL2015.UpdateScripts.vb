' Saves the fixed-asset sheets when btn_save is clicked. FormLoad reads each qualifying row of the
' main sheet into an ordered value list and sends it with ExecuteFixedAssetReport. For some values
' of AppSettings.Original it then reloads lookup tables and detail rows and calls
' RunUpdateScripts. RunUpdateScripts runs two statements built by BuildCriteria, then posts every
' non-key column of the Original and Current detail rows. BuildCriteria relies on LookupMainInt
' and LookupSecondInt, so it needs _assetData and HierarchySet loaded first, and FormLoad loads
' them just before calling RunUpdateScripts.
Imports System.Data.OleDb
Imports System.Reflection
Imports App

Partial Public Class FrmfixedassetsL2015
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets up the sheets and shows the wait form. It then sends one value list per qualifying
    ''' sheet row. When the original period matches, it reloads the lookup tables and re-posts the
    ''' detail values. Any exception inside the Try skips every later step and the final message;
    ''' the Catch closes the wait form and shows the error.
    ''' </summary>
    Private Sub FormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_save.Click
        ' The three tolerance fields and PageIndex are assigned before FillAssetSheets and
        ' HandleStep run, so anything those calls read from these fields already holds the new
        ' values.
        ToleranceLow = EnumLookup.GetConstant(52140)
        ToleranceMid = EnumLookup.GetConstant(52148)
        ToleranceHigh = EnumLookup.GetConstant(52156)
        PageIndex = EnumLookup.GetInt(52164)
        FillAssetSheets(EnumLookup.GetInt(52168))
        HandleStep(EnumLookup.GetInt(52172))
        FormatDataRows()
        ' The wait form is kept in AppSettings.WaitForm so the early exit, the success path and
        ' the Catch all close the same instance.
        AppSettings.WaitForm = New frm_wait
        FormShower.ShowForm(AppSettings.WaitForm)
        PendingEventsProcessor.Execute()
        ' Each of the three sheets has its flag set only when IsEnabled reports true for its
        ' worksheet. The flag value is a lookup integer tested against zero, so any non-zero value
        ' gives True.
        If EnabledFlagReader.IsEnabled(ComObjectAccess.Resolve(SheetAccessor.GetWorksheet(ExcelObj))) Then
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.Resolve(SheetAccessor.GetWorksheet(ExcelObj)), EnumLookup.GetInt(52176) <> 0)
        End If
        If EnabledFlagReader.IsEnabled(ComObjectAccess.Resolve(SheetAccessor.GetWorksheet(Excel_AI))) Then
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.Resolve(SheetAccessor.GetWorksheet(Excel_AI)), EnumLookup.GetInt(52180) <> 0)
        End If
        If EnabledFlagReader.IsEnabled(ComObjectAccess.Resolve(SheetAccessor.GetWorksheet(AxSpreadsheet1))) Then
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.Resolve(SheetAccessor.GetWorksheet(AxSpreadsheet1)), EnumLookup.GetInt(52184) <> 0)
        End If
        ' When the highlight check returns False, nothing is sent. The wait form has to be closed
        ' here because this exit sits outside the Try whose Catch would otherwise close it.
        If Not HighlightFixedAssetRows() Then
            FormCloser.CloseForm(AppSettings.WaitForm)
            Exit Sub
        End If
        ' RowList starts as a fresh list on every click, so entries from an earlier save do not
        ' carry over.
        RowList = ListFactory.CreateStyle()
        ' This call comes before the Try, so exceptions it raises leave the handler without
        ' reaching the Catch below.
        Dim saveResult As Object = SaveAssetChanges(DataServer)
        Try
            Dim strsql As String
            ' The flag starts from one lookup value and is reassigned from another after each row
            ' is sent. The period check after the loop uses whatever value it holds when the loop
            ' ends.
            Dim issveE2015 As Boolean = EnumLookup.GetInt(52188) <> 0
            Dim sheeti As Integer = EnumLookup.GetInt(52192)
            ' The row loop runs only when the cleaned text of the first key cell differs from the
            ' empty string. CompareString returns non-zero for a mismatch, so a blank first cell
            ' skips every row and goes straight to the period checks.
            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(EnumLookup.GetInt(52196))), Missing.Value)))), "", EnumLookup.GetInt(52200) <> 0) <> 0 Then
                ' sheeti is reset to the first data row. Its earlier value only sets up the flag
                ' variables above.
                sheeti = EnumLookup.GetInt(52204)
                Do
                    ' A row is sent only when the length of its key text is greater than the
                    ' lookup threshold. Shorter rows are skipped, but sheeti still advances below,
                    ' so gaps in the sheet do not end the loop.
                    If CountChecker.GetLength(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(sheeti)), Missing.Value))))) > EnumLookup.GetInt(52208) Then
                        ' Each AddItem appends one value, and the whole list goes to
                        ' ExecuteFixedAssetReport. The sequence of these calls is therefore the
                        ' layout the receiver gets. Inserting, removing or reordering one call
                        ' shifts every value after it.
                        Dim dataArray1 As ArrayList = ListFactory.CreateStyle()
                        ' The first value is the row key, case-converted with two lookup arguments
                        ' and then passed through FILTER_Part. The other columns go only through
                        ' NormalizeCellText.
                        Dim Fa_type_index As Integer = ListIndexer.AddItem(dataArray1, FILTER_Part(TextCaseConverter.ConvertCase(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(sheeti)), Missing.Value))), EnumLookup.GetInt(52212), EnumLookup.GetInt(52216))))
                        ' Only this column has a string removed by StringReplacer before it is
                        ' normalised. It is also read through KeyConverter.ToKey rather than
                        ' StringConverter.ToText.
                        Dim acquisitionprice_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringReplacer.Replace(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(sheeti)), Missing.Value))), ManifestDataHolder.GetString2(44521), "")))
                        Dim accumuateddepriciation_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                        Dim saledeplete_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3179), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                        Dim destroyed_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                        Dim transferred_others_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                        Dim depriationonsoldfixedassets_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44524), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                        Dim one_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3176), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                        Dim addition_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44530), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                        Dim bifurcation_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44533), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                        Dim note_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                        Dim acquisition_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44174), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                        Dim sale_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44539), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                        Dim destroy_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44542), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                        Dim transfer_others_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44548), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                        Dim dep_asset_old_sold_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44551), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                        Dim dep_asset_old_destroyed_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44227), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                        Dim dep_asset_new_sold_asset_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44554), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                        Dim dep_asset_new_destroyed_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44260), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                        Dim dep_asset_new_transfer_others_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44278), IndexFormatter.ToText(sheeti)), Missing.Value)))))

                        Dim dataArray2 As ArrayList = ListFactory.CreateStyle()
                        ' The empty list created above is replaced by the result of GetAssetList
                        ' for this row's key. Only the two items at the lookup positions are
                        ' copied into the value list.
                        dataArray2 = GetAssetList(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(sheeti)), Missing.Value))))
                        Dim ppe_Fa_type As Integer = ListIndexer.AddItem(dataArray1, IndexedItemReader.GetItem(dataArray2, EnumLookup.GetInt(52220)))
                        Dim ppe_OVH_fa_type As Integer = ListIndexer.AddItem(dataArray1, IndexedItemReader.GetItem(dataArray2, EnumLookup.GetInt(52224)))
                        Dim accumuateddepriciation_ppe_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43833), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                        Dim accumuateddepriciation_ovh_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44557), IndexFormatter.ToText(sheeti)), Missing.Value)))))

                        ' This branch adds exactly one value in every case: the cell, or an empty
                        ' string. That keeps the positions of all later values the same whatever
                        ' FieldLabel holds. For any label not matched here, the cell is always
                        ' read.
                        If App.StringComparer.CompareString(TextNormalizer.Normalize(FieldLabel), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(42074)), EnumLookup.GetInt(52228) <> 0) = 0 Then
                            ' For this label, the cell is used only when the normalised row key
                            ' matches one of three strings. Or (not OrElse) evaluates all three
                            ' comparisons, and each re-reads the same cell.
                            If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(sheeti)), Missing.Value))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(62287))), EnumLookup.GetInt(52232) <> 0) = EnumLookup.GetInt(52236) Or App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(sheeti)), Missing.Value))))), TextNormalizer.Normalize(StringConverter2.FromText(ManifestDataHolder.GetString2(62378))), EnumLookup.GetInt(52240) <> 0) = EnumLookup.GetInt(52244) Or App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(sheeti)), Missing.Value))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(62449))), EnumLookup.GetInt(52248) <> 0) = EnumLookup.GetInt(52252) Then
                                Dim accumuateddepriciation_development_of_oil_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44560), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                            Else
                                Dim accumuateddepriciation_development_of_oil_index As Integer = ListIndexer.AddItem(dataArray1, "")
                            End If
                        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(FieldLabel), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(42126)), EnumLookup.GetInt(52256) <> 0) = 0 Then
                            ' For the second label, two key strings qualify. Any other key
                            ' contributes an empty string in place of the cell.
                            If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(sheeti)), Missing.Value))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(44563))), EnumLookup.GetInt(52260) <> 0) = EnumLookup.GetInt(52264) Or App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(sheeti)), Missing.Value))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(44668))), EnumLookup.GetInt(52268) <> 0) = EnumLookup.GetInt(52272) Then
                                Dim accumuateddepriciation_development_of_oil_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44560), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                            Else
                                Dim accumuateddepriciation_development_of_oil_index As Integer = ListIndexer.AddItem(dataArray1, "")
                            End If
                        Else
                            Dim accumuateddepriciation_development_of_oil_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44560), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                        End If

                        ' These two columns follow the single value from the branch above, so they
                        ' always land at the same positions.
                        Dim cfy_as_other_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44527), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                        Dim cfy_other_sold_assets_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3173), IndexFormatter.ToText(sheeti)), Missing.Value)))))

                        ' When the adjustment box is checked, three more values are read from the
                        ' Excel_AI sheet, on the same row and at the same column strings used for
                        ' three ExcelObj columns. A checked box therefore gives a list three items
                        ' longer.
                        If CheckBoxStateReader.IsChecked(AdjustmentCheckBox) Then
                            Dim besm_ezz_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                            Dim besm_asset_cap_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3179), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                            Dim besm_asset_exc_index As Integer = ListIndexer.AddItem(dataArray1, NormalizeCellText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(sheeti)), Missing.Value)))))
                        End If

                        ' One call per qualifying row, each with its own freshly built list. The
                        ' returned value is not read again.
                        Dim headding_Json_index As Integer = ExecuteFixedAssetReport(DataServer, dataArray1)
                        issveE2015 = EnumLookup.GetInt(52276) <> 0
                    End If
                    ' Do…Loop Until tests after the body, so the row at the start index is always
                    ' examined at least once. Rows are stepped by a lookup increment until sheeti
                    ' passes the lookup upper bound.
                    sheeti = sheeti + EnumLookup.GetInt(52280)
                Loop Until sheeti > EnumLookup.GetInt(52284)
            End If
            ' If(...) turns the negated numeric comparison into 1 or 0: True gives 1, False gives
            ' 0. The branch needs that number to equal a lookup integer and the row flag to hold
            ' True. And evaluates both sides. Both branches make the same two calls.
            If (If(Not (NumberConverter.Format(AppSettings.Original) >= EnumLookup.GetConstant(52288)), 1, 0) = EnumLookup.GetInt(52296)) And issveE2015 Then
                FillWorksheetAndExecute(DataServer)
                SaveAssetsToServer(DataServer)
            ElseIf App.StringComparer.CompareString(AppSettings.Original, ManifestDataHolder.GetString2(42025), EnumLookup.GetInt(52300) <> 0) = 0 Then
                FillWorksheetAndExecute(DataServer)
                SaveAssetsToServer(DataServer)
            End If

            ' Original is tested here on its own, apart from the branch above, so a match can run
            ' both that worksheet save and this reload. The datasets are refilled before
            ' RunUpdateScripts because BuildCriteria reads _assetData and HierarchySet, and the
            ' posting loops read DetailDataSet.
            If App.StringComparer.CompareString(AppSettings.Original, ManifestDataHolder.GetString2(42025), EnumLookup.GetInt(52304) <> 0) = 0 Then
                ' A new Command is created each time. It is the one passed into every
                ' PostAssetBranch and ApplyAssetUpdates call inside RunUpdateScripts.
                Command = CommandFactory.Create()
                HierarchySet = DataSetFactory.Create()
                PostingSet = DataSetFactory.Create()
                ClassDataSet = DataSetFactory.Create()
                strsql = ManifestDataHolder.GetString2(44800)
                DataServer.GetDataSet(AppSettings.Connection, strsql, AppSettings.ConnectionStatus, _assetData, ManifestDataHolder.GetString2(44861))
                strsql = ManifestDataHolder.GetString2(44894)
                DataServer.GetDataSet(AppSettings.Connection, strsql, AppSettings.ConnectionStatus, HierarchySet, ManifestDataHolder.GetString2(44953))
                strsql = ManifestDataHolder.GetString2(44984)
                DataServer.GetDataSet(AppSettings.Connection, strsql, AppSettings.ConnectionStatus, PostingSet, ManifestDataHolder.GetString2(45037))
                strsql = ManifestDataHolder.GetString2(45062)
                DataServer.GetDataSet(AppSettings.Connection, strsql, AppSettings.ConnectionStatus, ClassDataSet, ManifestDataHolder.GetString2(45131))
                ' The detail query text is built from a fixed string plus FieldLabel. FieldLabel
                ' also names the table filled in DetailDataSet.
                strsql = FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(45172), FieldLabel)
                DataServer.GetDataSet(AppSettings.Connection, strsql, AppSettings.ConnectionStatus, DetailDataSet, FieldLabel)
                RunUpdateScripts()

            End If
            ' These steps run only when nothing in the Try threw. The wait form is closed before
            ' the completion message, so the message is not shown behind it.
            ConnectAndLoadAssets()
            FormCloser.CloseForm(AppSettings.WaitForm)
            Dim msgResult As MsgBoxResult = MessageBoxHelper.ShowMessage(ManifestDataHolder.GetString2(45201), EnumLookup.GetInt(52308), Nothing)
        Catch ex As Exception
            FormCloser.CloseForm(AppSettings.WaitForm)
            Dim objUserMessage_err As DialogResult = MessageDisplayer.ShowWarning(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Filters the lookup table of _assetData by a condition built from a prefix, strname and a
    ''' suffix, and takes the row at a lookup index. That row's column is converted to an integer.
    ''' If anything fails (no match, index out of range, empty dataset, or a value that won't
    ''' convert), the Catch returns a lookup fallback instead.
    ''' </summary>
    Private Function LookupMainInt(strname As String) As Integer
        Dim nno As Integer
        Try
            nno = IntConverter.ToInteger(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(_assetData), EnumLookup.GetInt(52312)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(45226), strname, ManifestDataHolder.GetString2(12688)))(EnumLookup.GetInt(52316)), ManifestDataHolder.GetString2(26016)))
        Catch ex As Exception
            nno = EnumLookup.GetInt(52320)
        End Try
        Return nno
    End Function
    ''' <summary>
    ''' Does the same lookup as LookupMainInt against HierarchySet in place of _assetData, with its
    ''' own table index, row index and fallback.
    ''' </summary>
    Private Function LookupSecondInt(strname As String) As Integer
        Dim nno As Integer
        Try
            nno = IntConverter.ToInteger(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(HierarchySet), EnumLookup.GetInt(52324)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(45226), strname, ManifestDataHolder.GetString2(12688)))(EnumLookup.GetInt(52328)), ManifestDataHolder.GetString2(26016)))
        Catch ex As Exception
            nno = EnumLookup.GetInt(52332)
        End Try
        Return nno
    End Function

    ''' <summary>
    ''' BuildCriteria sets AssetId, LastPeriod, FirstAlternatePeriod and LastAlternatePeriod as side
    ''' effects, and does so again on every call. It then joins one column from each asset row
    ''' matching LastPeriod and AssetId into a list, with a separator after each entry. An exception
    ''' partway through ends the loop but keeps the entries already joined.
    ''' </summary>
    Private Function BuildCriteria() As String
        Dim lstr = ""
        AssetId = LookupMainInt(ManifestDataHolder.GetString2(45243))
        LastPeriod = LookupMainInt(ManifestDataHolder.GetString2(45282))
        FirstAlternatePeriod = LookupSecondInt(ManifestDataHolder.GetString2(45243))
        LastAlternatePeriod = LookupSecondInt(ManifestDataHolder.GetString2(45282))
        ' nnono is the value whose presence in a row's column excludes that row from the list.
        Dim nnono As Integer = LookupMainInt(ManifestDataHolder.GetString2(45365))
        Try
            Dim hierarchyTable As DataTable = TableAccess.GetTable(DataSetAccessor.GetTables(_assetData), EnumLookup.GetInt(52336))
            ' The row filter embeds LastPeriod and AssetId, which are set just above. That makes
            ' their assignment order here a precondition of the select.
            For Each Trow As DataRow In RowSelector2.Select(hierarchyTable, ArrayJoiner.JoinValues(New String() {ManifestDataHolder.GetString2(45430), IndexFormatter.ToText(LastPeriod), ManifestDataHolder.GetString2(45457), IndexFormatter.ToText(AssetId), ManifestDataHolder.GetString2(45498)}))
                ' Rows whose column text contains nnono are skipped, and every other row adds its
                ' column value followed by the separator.
                If Not StringMatcher.Contains(KeyConverter.ToKey(RowFieldReader.GetColumnValue(Trow, ManifestDataHolder.GetString2(45505))), IndexBoxer.Box(nnono)) Then
                    lstr = FilterBuilder3.BuildFilter(lstr, KeyConverter.ToKey(RowFieldReader.GetColumnValue(Trow, ManifestDataHolder.GetString2(26016))), ManifestDataHolder.GetString2(4555))
                End If
            Next
        Catch ex As Exception
        End Try
        ' The closing text is appended whatever the loop gathered, including nothing, or a partial
        ' list when the loop threw.
        lstr = FilterBuilder.BuildFilter(lstr, ManifestDataHolder.GetString2(45514))

        Return lstr
    End Function
    ''' <summary>
    ''' RunUpdateScripts opens the company connection and runs two statements, each wrapped around
    ''' BuildCriteria's list. It then posts every non-excluded column of the detail rows for
    ''' Original through PostAssetBranch, and those for Current through ApplyAssetUpdates. Finally
    ''' it calls SaveAssetDepreciation. Exceptions are rethrown so FormLoad's Catch closes the wait
    ''' form and shows them.
    ''' </summary>
    Private Sub RunUpdateScripts()


        ' The connection string is the base string, then the company id, then a fixed suffix. The
        ' same string is passed again before the second statement, with a different lookup flag.
        WriteServer.InitialiseConn(AppSettings.Connection, FilterBuilder3.BuildFilter(AppSettings.ConnectionString, AppSettings.CompanyId, ManifestDataHolder.GetString2(45517)), AppPaths2.GetPath(), EnumLookup.GetInt(52372))
        Dim strsql As String
        Dim iRowdw_Json As DataRow()
        Dim iRowcur_Json As DataRow()

        Try
            ' BuildCriteria runs again for each statement, so the asset and period fields are
            ' recomputed each time from the same loaded tables.
            strsql = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(45526), BuildCriteria(), ManifestDataHolder.GetString2(43345))
            ' A statement counts as successful only when the execute result compares equal to a
            ' lookup value and ConnectionStatus matches the empty string. Nothing happens on
            ' success. On failure the status text is shown, and the code carries on with the next
            ' step either way.
            If BoolConverter2.ToBoolean(BoolConverter.CombineAnd(OperatorEqualityComparer.CompareValues(WriteServer.ExecuteNonQueryNew(AppSettings.Connection, strsql, AppSettings.ConnectionStatus, Nothing), EnumLookup.GetInt(52376), EnumLookup.GetInt(52380) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(52384) <> 0) = EnumLookup.GetInt(52388))) Then
            Else
                Dim objUserMessage_sql As DialogResult = MessageDisplayer.ShowWarning(AppSettings.ConnectionStatus)
            End If

            WriteServer.InitialiseConn(AppSettings.Connection, FilterBuilder3.BuildFilter(AppSettings.ConnectionString, AppSettings.CompanyId, ManifestDataHolder.GetString2(45517)), AppPaths2.GetPath(), EnumLookup.GetInt(52392))
            ' This second statement runs even when the first one produced a warning.
            strsql = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(45611), BuildCriteria(), ManifestDataHolder.GetString2(43345))
            If BoolConverter2.ToBoolean(BoolConverter.CombineAnd(OperatorEqualityComparer.CompareValues(WriteServer.ExecuteNonQueryNew(AppSettings.Connection, strsql, AppSettings.ConnectionStatus, Nothing), EnumLookup.GetInt(52396), EnumLookup.GetInt(52400) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", EnumLookup.GetInt(52404) <> 0) = EnumLookup.GetInt(52408))) Then
            Else
                Dim objUserMessage_sql As DialogResult = MessageDisplayer.ShowWarning(AppSettings.ConnectionStatus)
            End If

            ' Selects detail rows whose period column equals AppSettings.Original, passing a third
            ' string along with the filter. If no rows match, the loop below does nothing.
            iRowdw_Json = RowSelector.SelectRows(TableAccess.GetTable(DataSetAccessor.GetTables(DetailDataSet), EnumLookup.GetInt(52412)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(45712), AppSettings.Original), ManifestDataHolder.GetString2(45729))

            For Each dw_Json_Row As DataRow In iRowdw_Json
                ' The columns come from each row's owner table. All selected rows come from one
                ' table, so every row is walked over the same column set.
                For Each dataField As DataColumn In SchemaReader.GetColumns(RowTableReader.GetOwnerTable(dw_Json_Row))
                    ' A column is posted only when its name differs from all eight excluded names.
                    ' And evaluates all eight comparisons. Two of the excluded columns are still
                    ' read from the row and passed on each call.
                    If App.StringComparer.CompareString(ColumnName.GetName(dataField), ManifestDataHolder.GetString2(45762), EnumLookup.GetInt(52420) <> 0) <> EnumLookup.GetInt(52424) And
                        App.StringComparer.CompareString(ColumnName.GetName(dataField), ManifestDataHolder.GetString2(45787), EnumLookup.GetInt(52428) <> 0) <> EnumLookup.GetInt(52432) And
                        App.StringComparer.CompareString(ColumnName.GetName(dataField), ManifestDataHolder.GetString2(45816), EnumLookup.GetInt(52436) <> 0) <> EnumLookup.GetInt(52440) And
                        App.StringComparer.CompareString(ColumnName.GetName(dataField), ManifestDataHolder.GetString2(45839), EnumLookup.GetInt(52444) <> 0) <> EnumLookup.GetInt(52448) And
                        App.StringComparer.CompareString(ColumnName.GetName(dataField), ManifestDataHolder.GetString2(45848), EnumLookup.GetInt(52452) <> 0) <> EnumLookup.GetInt(52456) And
                        App.StringComparer.CompareString(ColumnName.GetName(dataField), ManifestDataHolder.GetString2(45859), EnumLookup.GetInt(52460) <> 0) <> EnumLookup.GetInt(52464) And
                        App.StringComparer.CompareString(ColumnName.GetName(dataField), ManifestDataHolder.GetString2(45870), EnumLookup.GetInt(52468) <> 0) <> EnumLookup.GetInt(52472) And
                        App.StringComparer.CompareString(ColumnName.GetName(dataField), ManifestDataHolder.GetString2(45881), EnumLookup.GetInt(52476) <> 0) <> EnumLookup.GetInt(52480) Then


                        ' Each call gets the column's value formatted as a number, the row's key
                        ' column, the column name, the shared Command, and a second row column. So
                        ' a row with ten non-excluded columns makes ten calls.
                        PostAssetBranch(NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(dw_Json_Row, ColumnName.GetName(dataField)))), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(dw_Json_Row, ManifestDataHolder.GetString2(45787)))), StringConverter2.AsString(SessionState.Clean(ColumnName.GetName(dataField))), Command, SessionState.Clean(RowFieldReader.GetColumnValue(dw_Json_Row, ManifestDataHolder.GetString2(45839))))

                    End If
                Next
            Next

            ' This second pass repeats the first for rows of AppSettings.Current, using the same
            ' exclusions and the same arguments, but calls ApplyAssetUpdates. It runs after every
            ' Original row has been posted.
            iRowcur_Json = RowSelector.SelectRows(TableAccess.GetTable(DataSetAccessor.GetTables(DetailDataSet), EnumLookup.GetInt(52488)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(45712), AppSettings.Current), ManifestDataHolder.GetString2(45729))

            For Each cur_Json_Row As DataRow In iRowcur_Json
                For Each curField As DataColumn In SchemaReader.GetColumns(RowTableReader.GetOwnerTable(cur_Json_Row))
                    If App.StringComparer.CompareString(ColumnName.GetName(curField), ManifestDataHolder.GetString2(45762), EnumLookup.GetInt(52496) <> 0) <> EnumLookup.GetInt(52500) And
                        App.StringComparer.CompareString(ColumnName.GetName(curField), ManifestDataHolder.GetString2(45787), EnumLookup.GetInt(52504) <> 0) <> EnumLookup.GetInt(52508) And
                        App.StringComparer.CompareString(ColumnName.GetName(curField), ManifestDataHolder.GetString2(45816), EnumLookup.GetInt(52512) <> 0) <> EnumLookup.GetInt(52516) And
                        App.StringComparer.CompareString(ColumnName.GetName(curField), ManifestDataHolder.GetString2(45839), EnumLookup.GetInt(52520) <> 0) <> EnumLookup.GetInt(52524) And
                        App.StringComparer.CompareString(ColumnName.GetName(curField), ManifestDataHolder.GetString2(45848), EnumLookup.GetInt(52528) <> 0) <> EnumLookup.GetInt(52532) And
                        App.StringComparer.CompareString(ColumnName.GetName(curField), ManifestDataHolder.GetString2(45859), EnumLookup.GetInt(52536) <> 0) <> EnumLookup.GetInt(52540) And
                        App.StringComparer.CompareString(ColumnName.GetName(curField), ManifestDataHolder.GetString2(45870), EnumLookup.GetInt(52544) <> 0) <> EnumLookup.GetInt(52548) And
                        App.StringComparer.CompareString(ColumnName.GetName(curField), ManifestDataHolder.GetString2(45881), EnumLookup.GetInt(52552) <> 0) <> EnumLookup.GetInt(52556) Then

                        ApplyAssetUpdates(NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(cur_Json_Row, ColumnName.GetName(curField)))), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(cur_Json_Row, ManifestDataHolder.GetString2(45787)))), StringConverter2.AsString(SessionState.Clean(ColumnName.GetName(curField))), Command, SessionState.Clean(RowFieldReader.GetColumnValue(cur_Json_Row, ManifestDataHolder.GetString2(45839))))

                    End If
                Next
            Next
            ' Runs only after both passes finish without throwing.
            SaveAssetDepreciation()
        Catch ex As Exception
            ' Rethrowing hands the exception to FormLoad's Catch, which closes the wait form and
            ' shows the message. Without it, FormLoad would go on to ConnectAndLoadAssets and the
            ' success message.
            Throw
        End Try
    End Sub
End Class
