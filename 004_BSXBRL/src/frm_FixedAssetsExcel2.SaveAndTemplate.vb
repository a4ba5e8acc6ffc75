' Reads asset ids and keys from the data sets, writes totals to the database, and labels and
' styles two OWC11 spreadsheet sheets. SaveAssetRows reads six integers from _assetDataSet and
' derives six amounts from the matching rows of LookupData or ExtraData. It then sends six
' statements through _remoteServer in two passes, and the amounts are recomputed from ExtraData
' between the passes. FormatExcelSheets first calls FormatReportSheet, which sets up the Excel_AI
' header and then hands off to FormatDataRows for per-row text, and afterwards sets up the
' ExcelObj header. Every method except FormatDataRows catches its own exceptions and reports them
' through SessionState.ShowError or MessageDisplayer.
Imports App

Partial Public Class frm_FixedAssetsExcel2
    Inherits Form

#Region "Import Data"

    ''' <summary>
    ''' The ids decide which record each statement targets: secondId for statements 1, 3 and 5, and
    ''' firstId for statements 2, 4 and 6. The keys decide only which lookup rows feed the amounts
    ''' and are never sent themselves. Each statement carries one total made from a pair of amounts,
    ''' so the amounts are always summed before they are formatted.
    ''' </summary>
    Private Sub SaveAssetRows()
        ' Every read and write below sits in one Try. An exception at any step skips all
        ' remaining steps and is shown to the user, and statements already sent to the server
        ' stay applied.
        Try
            ' Each id or key is read from the same column of a row picked from a filtered table of
            ' _assetDataSet. Only the table index, the filter text and the row index differ
            ' between these six reads. The value goes through DoubleConverter and
            ' IntegerConverter.Round before CInt, so a stored 42.0 ends as the Integer 42. If the
            ' selection holds fewer rows than the row index needs, indexing the returned array
            ' throws, and the Catch is reached before any statement is sent.
            Dim firstId As Integer = CInt(IntegerConverter.Round(DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestKeyHolder.GetInt(295104)), ManifestDataHolder.GetString2(42329))(ManifestKeyHolder.GetInt(295108)), ManifestDataHolder.GetString2(26016)))))
            ' firstKey and secondKey are used later only inside filter texts against LookupData
            ' and ExtraData. None of these six reads depends on another, but all of them must
            ' succeed before the first lookup runs.
            Dim firstKey As Integer = CInt(IntegerConverter.Round(DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestKeyHolder.GetInt(295112)), ManifestDataHolder.GetString2(42505))(ManifestKeyHolder.GetInt(295116)), ManifestDataHolder.GetString2(26016)))))
            Dim secondKey As Integer = CInt(IntegerConverter.Round(DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestKeyHolder.GetInt(295120)), ManifestDataHolder.GetString2(42628))(ManifestKeyHolder.GetInt(295124)), ManifestDataHolder.GetString2(26016)))))
            Dim secondId As Integer = CInt(IntegerConverter.Round(DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestKeyHolder.GetInt(295128)), ManifestDataHolder.GetString2(42782))(ManifestKeyHolder.GetInt(295132)), ManifestDataHolder.GetString2(26016)))))
            Dim thirdKey As Integer = CInt(IntegerConverter.Round(DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestKeyHolder.GetInt(295136)), ManifestDataHolder.GetString2(42946))(ManifestKeyHolder.GetInt(295140)), ManifestDataHolder.GetString2(26016)))))
            Dim fourthKey As Integer = CInt(IntegerConverter.Round(DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestKeyHolder.GetInt(295144)), ManifestDataHolder.GetString2(43057))(ManifestKeyHolder.GetInt(295148)), ManifestDataHolder.GetString2(26016)))))

            ' The amounts travel in pairs in the statements: amount1 with amount2, amount3 with
            ' amount4, and amount5 with amount6.
            Dim amount1 As Double = ManifestKeyHolder.GetConstant(295152)
            Dim amount2 As Double = ManifestKeyHolder.GetConstant(295160)
            Dim amount3 As Double = ManifestKeyHolder.GetConstant(295168)
            Dim amount4 As Double = ManifestKeyHolder.GetConstant(295176)
            Dim amount5 As Double = ManifestKeyHolder.GetConstant(295184)
            Dim amount6 As Double = ManifestKeyHolder.GetConstant(295192)

            ' The test counts the LookupData rows whose filtered column matches the text of
            ' firstKey. A row is read only when that count is above the threshold from the key, so
            ' a key with no lookup row falls back to a constant. The same filter is evaluated
            ' twice here, once for the count and once for the value.
            If RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(LookupData), ManifestKeyHolder.GetInt(295200)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexFormatter.ToText(firstKey))).Length > ManifestKeyHolder.GetInt(295204) Then
                ' The raw column value passes through SessionState.Clean before
                ' ComputeAdjustedValue, so the adjustment sees the cleaned value and not the
                ' stored one. The row taken is the one at a key-given index within the filtered
                ' result.
                amount1 = ComputeAdjustedValue(SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(LookupData), ManifestKeyHolder.GetInt(295208)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexFormatter.ToText(firstKey)))(ManifestKeyHolder.GetInt(295212)), ManifestDataHolder.GetString2(43218))))
            Else
                amount1 = ManifestKeyHolder.GetConstant(295216)
            End If

            ' This is the same count-then-read pattern as for firstKey, applied to secondKey, and
            ' it fills amount2 from LookupData.
            If RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(LookupData), ManifestKeyHolder.GetInt(295224)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexFormatter.ToText(secondKey))).Length > ManifestKeyHolder.GetInt(295228) Then
                amount2 = ComputeAdjustedValue(SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(LookupData), ManifestKeyHolder.GetInt(295232)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexFormatter.ToText(secondKey)))(ManifestKeyHolder.GetInt(295236)), ManifestDataHolder.GetString2(43218))))
            Else
                amount2 = ManifestKeyHolder.GetConstant(295240)
            End If

            ' thirdKey feeds amount5, and fourthKey below feeds amount6. Together these two keys
            ' make the total that statements 1 and 3 send for secondId.
            If RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(LookupData), ManifestKeyHolder.GetInt(295248)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexFormatter.ToText(thirdKey))).Length > ManifestKeyHolder.GetInt(295252) Then
                amount5 = ComputeAdjustedValue(SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(LookupData), ManifestKeyHolder.GetInt(295256)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexFormatter.ToText(thirdKey)))(ManifestKeyHolder.GetInt(295260)), ManifestDataHolder.GetString2(43218))))
            Else
                amount5 = ManifestKeyHolder.GetConstant(295264)
            End If

            If RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(LookupData), ManifestKeyHolder.GetInt(295272)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexFormatter.ToText(fourthKey))).Length > ManifestKeyHolder.GetInt(295276) Then
                amount6 = ComputeAdjustedValue(SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(LookupData), ManifestKeyHolder.GetInt(295280)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexFormatter.ToText(fourthKey)))(ManifestKeyHolder.GetInt(295284)), ManifestDataHolder.GetString2(43218))))
            Else
                amount6 = ManifestKeyHolder.GetConstant(295288)
            End If

            ' From here the source is ExtraData instead of LookupData. secondKey fills amount4,
            ' and firstKey below fills amount3, giving the pair that statement 4 sends for
            ' firstId.
            If RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ExtraData), ManifestKeyHolder.GetInt(295296)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexFormatter.ToText(secondKey))).Length > ManifestKeyHolder.GetInt(295300) Then
                amount4 = ComputeAdjustedValue(SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ExtraData), ManifestKeyHolder.GetInt(295304)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexFormatter.ToText(secondKey)))(ManifestKeyHolder.GetInt(295308)), ManifestDataHolder.GetString2(43218))))
            Else
                amount4 = ManifestKeyHolder.GetConstant(295312)
            End If

            ' firstKey is now looked up in ExtraData, while the same key already gave amount1 from
            ' LookupData. The two amounts can therefore differ for the same key.
            If RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ExtraData), ManifestKeyHolder.GetInt(295320)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexFormatter.ToText(firstKey))).Length > ManifestKeyHolder.GetInt(295324) Then
                amount3 = ComputeAdjustedValue(SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ExtraData), ManifestKeyHolder.GetInt(295328)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexFormatter.ToText(firstKey)))(ManifestKeyHolder.GetInt(295332)), ManifestDataHolder.GetString2(43218))))
            Else
                amount3 = ManifestKeyHolder.GetConstant(295336)
            End If

            ' query is reused for every statement, and each block overwrites it completely before
            ' sending.
            Dim query As String = ""

            ' A VB array declaration gives the upper bound, so subtracting one yields exactly the
            ' key's count of slots. The five assignments place the prefix text, the id, the middle
            ' text, the total and the closing text at key-given positions. ArrayJoiner.JoinValues
            ' joins them in array order, and any slot left unassigned stays Nothing.
            Dim queryParts1 As String() = New String(ManifestKeyHolder.GetInt(295344) - 1) {}
            queryParts1(ManifestKeyHolder.GetInt(295348)) = ManifestDataHolder.GetString2(43233)
            queryParts1(ManifestKeyHolder.GetInt(295352)) = IndexFormatter.ToText(secondId)
            queryParts1(ManifestKeyHolder.GetInt(295356)) = ManifestDataHolder.GetString2(43338)
            ' Example: with amount5 = 1200.5 and amount6 = 300, the text DoubleFormatter gives for
            ' 1500.5 goes into this slot. The statement therefore carries one summed figure for
            ' secondId instead of two.
            queryParts1(ManifestKeyHolder.GetInt(295360)) = DoubleFormatter.Format(amount5 + amount6)
            queryParts1(ManifestKeyHolder.GetInt(295364)) = ManifestDataHolder.GetString2(43345)
            query = ArrayJoiner.JoinValues(queryParts1)
            ' The send counts as succeeded only when the value BoolConverter.Combine makes from
            ' two tests is True. One test compares the returned value with a key value, and the
            ' other compares ConnectionStatus with the empty string. Otherwise the
            ' ConnectionStatus text current after the call is shown. Execution then goes on, so a
            ' failed statement never stops the later ones.
            If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.AreEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, query, AppSettings.ConnectionStatus, Nothing), ManifestKeyHolder.GetInt(295368), ManifestKeyHolder.GetInt(295372) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", ManifestKeyHolder.GetInt(295376) <> 0) = ManifestKeyHolder.GetInt(295380))) Then
                MessageDisplayer.Show(AppSettings.ConnectionStatus)
            End If

            ' Statement 2 uses the same prefix text as statement 1 but targets firstId, with
            ' amount1 plus amount2 from the LookupData pass.
            Dim queryParts2 As String() = New String(ManifestKeyHolder.GetInt(295384) - 1) {}
            queryParts2(ManifestKeyHolder.GetInt(295388)) = ManifestDataHolder.GetString2(43233)
            queryParts2(ManifestKeyHolder.GetInt(295392)) = IndexFormatter.ToText(firstId)
            queryParts2(ManifestKeyHolder.GetInt(295396)) = ManifestDataHolder.GetString2(43338)
            queryParts2(ManifestKeyHolder.GetInt(295400)) = DoubleFormatter.Format(amount1 + amount2)
            queryParts2(ManifestKeyHolder.GetInt(295404)) = ManifestDataHolder.GetString2(43345)
            query = ArrayJoiner.JoinValues(queryParts2)
            ' This is the same success test as for statement 1. A failure shows the status text,
            ' and statements 3 to 6 still run.
            If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.AreEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, query, AppSettings.ConnectionStatus, Nothing), ManifestKeyHolder.GetInt(295408), ManifestKeyHolder.GetInt(295412) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", ManifestKeyHolder.GetInt(295416) <> 0) = ManifestKeyHolder.GetInt(295420))) Then
                MessageDisplayer.Show(AppSettings.ConnectionStatus)
            End If

            ' Statements 3 to 6 use a different prefix text from statements 1 and 2. Statement 3
            ' resends secondId with the same amount5 plus amount6 total as statement 1, since
            ' nothing changes those amounts in between.
            Dim queryParts3 As String() = New String(ManifestKeyHolder.GetInt(295424) - 1) {}
            queryParts3(ManifestKeyHolder.GetInt(295428)) = ManifestDataHolder.GetString2(43348)
            queryParts3(ManifestKeyHolder.GetInt(295432)) = IndexFormatter.ToText(secondId)
            queryParts3(ManifestKeyHolder.GetInt(295436)) = ManifestDataHolder.GetString2(43338)
            queryParts3(ManifestKeyHolder.GetInt(295440)) = DoubleFormatter.Format(amount5 + amount6)
            queryParts3(ManifestKeyHolder.GetInt(295444)) = ManifestDataHolder.GetString2(43345)
            query = ArrayJoiner.JoinValues(queryParts3)
            If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.AreEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, query, AppSettings.ConnectionStatus, Nothing), ManifestKeyHolder.GetInt(295448), ManifestKeyHolder.GetInt(295452) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", ManifestKeyHolder.GetInt(295456) <> 0) = ManifestKeyHolder.GetInt(295460))) Then
                MessageDisplayer.Show(AppSettings.ConnectionStatus)
            End If

            ' amount3 and amount4 are not recomputed in the second pass, so this is the only
            ' statement that carries the ExtraData pair for firstId.
            Dim queryParts4 As String() = New String(ManifestKeyHolder.GetInt(295464) - 1) {}
            queryParts4(ManifestKeyHolder.GetInt(295468)) = ManifestDataHolder.GetString2(43348)
            queryParts4(ManifestKeyHolder.GetInt(295472)) = IndexFormatter.ToText(firstId)
            queryParts4(ManifestKeyHolder.GetInt(295476)) = ManifestDataHolder.GetString2(43338)
            queryParts4(ManifestKeyHolder.GetInt(295480)) = DoubleFormatter.Format(amount3 + amount4)
            queryParts4(ManifestKeyHolder.GetInt(295484)) = ManifestDataHolder.GetString2(43345)
            query = ArrayJoiner.JoinValues(queryParts4)
            ' A failure here still lets the second pass and statements 5 and 6 run.
            If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.AreEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, query, AppSettings.ConnectionStatus, Nothing), ManifestKeyHolder.GetInt(295488), ManifestKeyHolder.GetInt(295492) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", ManifestKeyHolder.GetInt(295496) <> 0) = ManifestKeyHolder.GetInt(295500))) Then
                MessageDisplayer.Show(AppSettings.ConnectionStatus)
            End If

            ' Queries 5 and 6 send these second-pass values, while queries 1 to 4 above used
            ' the first-pass ones. Moving the recomputation or those queries changes which
            ' figures reach the server. Here both the row-count test and the value read use
            ' ExtraData.
            If RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ExtraData), ManifestKeyHolder.GetInt(295504)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexFormatter.ToText(firstKey))).Length > ManifestKeyHolder.GetInt(295508) Then
                ' In this pass amount1 is read from ExtraData filtered by firstKey, instead of
                ' from LookupData. The table index, threshold and row index each come from their
                ' own keys.
                amount1 = ComputeAdjustedValue(SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ExtraData), ManifestKeyHolder.GetInt(295512)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexFormatter.ToText(firstKey)))(ManifestKeyHolder.GetInt(295516)), ManifestDataHolder.GetString2(43218))))
            Else
                amount1 = ManifestKeyHolder.GetConstant(295520)
            End If

            If RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ExtraData), ManifestKeyHolder.GetInt(295528)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexFormatter.ToText(secondKey))).Length > ManifestKeyHolder.GetInt(295532) Then
                ' amount2 likewise switches to ExtraData for secondKey, so statement 6 can send a
                ' different total for firstId than statement 2 did.
                amount2 = ComputeAdjustedValue(SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ExtraData), ManifestKeyHolder.GetInt(295536)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexFormatter.ToText(secondKey)))(ManifestKeyHolder.GetInt(295540)), ManifestDataHolder.GetString2(43218))))
            Else
                amount2 = ManifestKeyHolder.GetConstant(295544)
            End If

            If RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ExtraData), ManifestKeyHolder.GetInt(295552)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexFormatter.ToText(thirdKey))).Length > ManifestKeyHolder.GetInt(295556) Then
                ' Example: suppose LookupData gave amount5 = 1200.5 and amount6 = 300, but
                ' ExtraData gives 1000 and 250. Statements 1 and 3 then carried the text for
                ' 1500.5, while statement 5 carries the text for 1250, all for the same secondId.
                amount5 = ComputeAdjustedValue(SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ExtraData), ManifestKeyHolder.GetInt(295560)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexFormatter.ToText(thirdKey)))(ManifestKeyHolder.GetInt(295564)), ManifestDataHolder.GetString2(43218))))
            Else
                amount5 = ManifestKeyHolder.GetConstant(295568)
            End If

            If RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ExtraData), ManifestKeyHolder.GetInt(295576)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexFormatter.ToText(fourthKey))).Length > ManifestKeyHolder.GetInt(295580) Then
                amount6 = ComputeAdjustedValue(SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ExtraData), ManifestKeyHolder.GetInt(295584)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexFormatter.ToText(fourthKey)))(ManifestKeyHolder.GetInt(295588)), ManifestDataHolder.GetString2(43218))))
            Else
                amount6 = ManifestKeyHolder.GetConstant(295592)
            End If

            ' Statement 5 uses the later prefix text with secondId and the recomputed amount5 plus
            ' amount6.
            Dim queryParts5 As String() = New String(ManifestKeyHolder.GetInt(295600) - 1) {}
            queryParts5(ManifestKeyHolder.GetInt(295604)) = ManifestDataHolder.GetString2(43348)
            queryParts5(ManifestKeyHolder.GetInt(295608)) = IndexFormatter.ToText(secondId)
            queryParts5(ManifestKeyHolder.GetInt(295612)) = ManifestDataHolder.GetString2(43338)
            queryParts5(ManifestKeyHolder.GetInt(295616)) = DoubleFormatter.Format(amount5 + amount6)
            queryParts5(ManifestKeyHolder.GetInt(295620)) = ManifestDataHolder.GetString2(43345)
            query = ArrayJoiner.JoinValues(queryParts5)
            ' This is the same test as the earlier statements. A failure shows the status text and
            ' statement 6 is still sent.
            If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.AreEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, query, AppSettings.ConnectionStatus, Nothing), ManifestKeyHolder.GetInt(295624), ManifestKeyHolder.GetInt(295628) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", ManifestKeyHolder.GetInt(295632) <> 0) = ManifestKeyHolder.GetInt(295636))) Then
                MessageDisplayer.Show(AppSettings.ConnectionStatus)
            End If

            ' Statement 6 sends firstId with the recomputed amount1 plus amount2.
            Dim queryParts6 As String() = New String(ManifestKeyHolder.GetInt(295640) - 1) {}
            queryParts6(ManifestKeyHolder.GetInt(295644)) = ManifestDataHolder.GetString2(43348)
            queryParts6(ManifestKeyHolder.GetInt(295648)) = IndexFormatter.ToText(firstId)
            queryParts6(ManifestKeyHolder.GetInt(295652)) = ManifestDataHolder.GetString2(43338)
            queryParts6(ManifestKeyHolder.GetInt(295656)) = DoubleFormatter.Format(amount1 + amount2)
            queryParts6(ManifestKeyHolder.GetInt(295660)) = ManifestDataHolder.GetString2(43345)
            query = ArrayJoiner.JoinValues(queryParts6)
            ' Neither this call's return value nor ConnectionStatus is tested afterwards. Only an
            ' exception from this send reaches the user, through the Catch.
            _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, query, AppSettings.ConnectionStatus, Nothing)
        Catch ex As Exception
            ' The message is the ExceptionFormatter text alone. The two formatting methods join a
            ' prefix text to theirs, but this one does not.
            SessionState.ShowError(ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

#End Region

#Region "Templates AI"

    ''' <summary>
    ''' Writes the Excel_AI headings, sets a member on a range of columns, styles the header range
    ''' and sets three sheet display switches, then fills data rows through FormatDataRows. Because
    ''' FormatDataRows runs inside this Try, an exception on any data row is reported here with this
    ''' method's prefix. The rows after the failing one stay unwritten.
    ''' </summary>
    Private Sub FormatReportSheet()
        Try
            ' The first two headings are fixed texts. The next four come from
            ' UpperCaseConverter, so they follow whatever that reader returns for each key.
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295664))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, ManifestDataHolder.GetString2(43472))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295668))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, ManifestDataHolder.GetString2(43492))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295672))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, UpperCaseConverter.ReadValue(ManifestDataHolder.GetString2(43516)))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3179), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295676))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, UpperCaseConverter.ReadValue(ManifestDataHolder.GetString2(43577)))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295680))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, UpperCaseConverter.ReadValue(ManifestDataHolder.GetString2(43637)))
            ' This column text is the same one FormatDataRows writes to, so that column gets a
            ' heading here and per-row text from the data loop.
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295684))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, UpperCaseConverter.ReadValue(ManifestDataHolder.GetString2(69075)))

            ' Do...Loop While tests at the end, so the starting column is processed once even if
            ' the start key is above the end key. The step also comes from a key, and with a step
            ' of zero the loop condition would never change.
            Dim columnIndex As Integer = ManifestKeyHolder.GetInt(295688)
            Do
                ' The column is fetched by index from the sheet's Columns collection. A member
                ' named by the memberName text is then set on it, and the key value goes into a
                ' key-chosen slot of the arguments array.
                Dim column As Object = ComInvoker.GetItem(WorksheetRangeReader.GetColumns(SheetAccessor.GetWorksheet(Excel_AI)), columnIndex, System.Reflection.Missing.Value)
                Dim memberName As String = ManifestDataHolder.GetString2(43724)
                Dim arguments As Object() = New Object(ManifestKeyHolder.GetInt(295692) - 1) {}
                arguments(ManifestKeyHolder.GetInt(295696)) = ManifestKeyHolder.GetInt(295700)
                ' The member is named by a string, so it is resolved only when this call runs. An
                ' unknown name surfaces as an exception caught by this method.
                LateComplexSetter.Invoke(column, Nothing, memberName, arguments, Nothing, Nothing, ManifestKeyHolder.GetInt(295704) <> 0, ManifestKeyHolder.GetInt(295708) <> 0)
                columnIndex = columnIndex + ManifestKeyHolder.GetInt(295712)
            Loop While columnIndex <= ManifestKeyHolder.GetInt(295716)

            ' The header range spans the two corner cells given by these texts. Every styling call
            ' below asks RangeAccessor for the range again instead of reusing it, so each call is
            ' a separate lookup through the COM sheet object.
            Dim headerInterior As OWC11.Interior = InteriorGetter.GetInterior(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(43752)))
            ' styleValue is one Object reused for the fill, the font setting and the border color.
            ' Each value must therefore be assigned right before the call that consumes it.
            Dim styleValue As Object = ManifestDataHolder.GetString2(43757)
            InteriorStyleSetter.SetColor(headerInterior, styleValue)
            Dim headerFont As OWC11.Font = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(43752)))
            styleValue = ManifestDataHolder.GetString2(43772)
            FontApplier.Apply(headerFont, styleValue)
            ' The font size and the row height below are Double values read with GetConstant,
            ' while the other settings in this block use integers or texts.
            RangeFontSizeSetter.SetSize(FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(43752))), ManifestKeyHolder.GetConstant(295720))
            FontColorSetter.SetColor(FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(43752))), ManifestDataHolder.GetString2(25327))
            RowHeightSetter.SetHeight(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(43752)), ManifestKeyHolder.GetConstant(295728))
            Dim headerBorders As OWC11.Borders = BordersProvider.GetBorders(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(43752)))
            ' The border color is built from three integer key values through
            ' ColorFactory4.FromRgb, unlike the fill and font, which take texts.
            styleValue = ColorFactory4.FromRgb(ManifestKeyHolder.GetInt(295736), ManifestKeyHolder.GetInt(295740), ManifestKeyHolder.GetInt(295744))
            BorderColorSetter.SetColor(headerBorders, styleValue)
            ' CType converts the key integer to OWC11.XlVAlign without checking that the number is
            ' a defined member of that enumeration.
            VerticalAlignSetter.SetAlignment(AlignmentProvider.GetTarget(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(43752))), CType(ManifestKeyHolder.GetInt(295748), OWC11.XlVAlign))
            ' These three switches act on the sheet object from ComObjectAccess.GetSheet. Each
            ' Boolean comes from comparing a key value with zero, so any nonzero value means True.
            GridlinesToggle.SetVisible(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(Excel_AI)), ManifestKeyHolder.GetInt(295752) <> 0)
            HeadersToggle.SetVisible(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(Excel_AI)), ManifestKeyHolder.GetInt(295756) <> 0)
            FreezePaneToggle.SetFrozen(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(Excel_AI)), ManifestKeyHolder.GetInt(295760) <> 0)

            ' Data rows are written only after the headings, column settings, header style and
            ' sheet switches have all succeeded. An exception in any of them skips this call.
            FormatDataRows()
        Catch ex As Exception
            ' The shown text is a fixed prefix joined with the ExceptionFormatter message through
            ' FilterBuilder.BuildFilter.
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(419657), ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

    ''' <summary>
    ''' For each row in a key-given range, writes a built text into one column and sets that cell's
    ''' font. There is no Try here, so exceptions go to the caller. Under FormatReportSheet, the
    ''' first failing row ends the loop.
    ''' </summary>
    Private Sub FormatDataRows()
        Dim rowIndex As Integer = ManifestKeyHolder.GetInt(295764)
        Do
            ' The address joins the column text with the current row. For row 12, that is the
            ' column text followed by the IndexFormatter text for 12.
            Dim cell As OWC11.Range = RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)
            ' The written text has six parts, and the row number fills three of them. Each row's
            ' text therefore refers only to its own row: for row 12, fixed text and the text for
            ' 12 alternate three times.
            Dim formulaParts As String() = New String(ManifestKeyHolder.GetInt(295768) - 1) {}
            formulaParts(ManifestKeyHolder.GetInt(295772)) = ManifestDataHolder.GetString2(44177)
            formulaParts(ManifestKeyHolder.GetInt(295776)) = IndexFormatter.ToText(rowIndex)
            formulaParts(ManifestKeyHolder.GetInt(295780)) = ManifestDataHolder.GetString2(44182)
            formulaParts(ManifestKeyHolder.GetInt(295784)) = IndexFormatter.ToText(rowIndex)
            formulaParts(ManifestKeyHolder.GetInt(295788)) = ManifestDataHolder.GetString2(43792)
            formulaParts(ManifestKeyHolder.GetInt(295792)) = IndexFormatter.ToText(rowIndex)
            ' The joined text goes into the cell. The font below is applied through a fresh lookup
            ' of the same address, not through cell.
            RangeValueWriter.SetRangeValues(cell, ArrayJoiner.JoinValues(formulaParts))
            Dim cellFont As OWC11.Font = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value))
            Dim fontValue As Object = ManifestDataHolder.GetString2(43797)
            FontApplier.Apply(cellFont, fontValue)
            ' The test sits at the end, as in the column loop, so at least one row is written even
            ' when the start is above the end.
            rowIndex = rowIndex + ManifestKeyHolder.GetInt(295796)
        Loop While rowIndex <= ManifestKeyHolder.GetInt(295800)
    End Sub

    ''' <summary>
    ''' Runs FormatReportSheet first, then writes the ExcelObj headings and styles that sheet's
    ''' header. FormatReportSheet catches its own exceptions, so a failure there shows its own
    ''' message and this method still goes on to ExcelObj. Only failures in the ExcelObj steps reach
    ''' this method's Catch.
    ''' </summary>
    Private Sub FormatExcelSheets()
        Try
            FormatReportSheet()

            ' The first six column texts and the first heading text match those used on the report
            ' sheet. The remaining headings use other texts, and the columns continue past the
            ' sixth.
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295804))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, ManifestDataHolder.GetString2(43472))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295808))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, ManifestDataHolder.GetString2(61739))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295812))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, ManifestDataHolder.GetString2(41787))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3179), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295816))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, ManifestDataHolder.GetString2(41287))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295820))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, ManifestDataHolder.GetString2(40405))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295824))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, ManifestDataHolder.GetString2(41629))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44524), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295828))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, ManifestDataHolder.GetString2(61831))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44527), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295832))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, ManifestDataHolder.GetString2(61892))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3176), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295836))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, ManifestDataHolder.GetString2(41062))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44530), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295840))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, ManifestDataHolder.GetString2(414465))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44533), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295844))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, ManifestDataHolder.GetString2(41451))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295848))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, ManifestDataHolder.GetString2(44129))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44174), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295852))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, ManifestDataHolder.GetString2(61943))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44539), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295856))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, ManifestDataHolder.GetString2(40857))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44542), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295860))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, ManifestDataHolder.GetString2(43836))
            ' Wrapping is switched on or off for a cell in the same column as the previous
            ' heading, at a row from its own key. The flag is a key value compared with zero.
            RangeWrapAction.SetWrap(ComObjectPassThrough.Resolve(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44542), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295864))), System.Reflection.Missing.Value)), ManifestKeyHolder.GetInt(295868) <> 0)
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44545), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295872))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, ManifestDataHolder.GetString2(419686))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44548), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295876))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, ManifestDataHolder.GetString2(39722))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44551), IndexFormatter.ToText(ManifestKeyHolder.GetInt(295880))), System.Reflection.Missing.Value), System.Reflection.Missing.Value, ManifestDataHolder.GetString2(419711))

            ' This header range starts at the same corner text as the report sheet's header but
            ' ends at a different one.
            Dim headerInterior As OWC11.Interior = InteriorGetter.GetInterior(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(1696)))
            ' The fill, font setting and font color reuse the report sheet's texts. Size, row
            ' height, border RGB and alignment come from their own keys, so the two headers can
            ' differ in those.
            Dim styleValue As Object = ManifestDataHolder.GetString2(43757)
            InteriorStyleSetter.SetColor(headerInterior, styleValue)
            Dim headerFont As OWC11.Font = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(1696)))
            styleValue = ManifestDataHolder.GetString2(43772)
            FontApplier.Apply(headerFont, styleValue)
            RangeFontSizeSetter.SetSize(FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(1696))), ManifestKeyHolder.GetConstant(295884))
            FontColorSetter.SetColor(FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(1696))), ManifestDataHolder.GetString2(25327))
            RowHeightSetter.SetHeight(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(1696)), ManifestKeyHolder.GetConstant(295892))
            Dim headerBorders As OWC11.Borders = BordersProvider.GetBorders(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(1696)))
            ' The three RGB components are read from keys separate from the report sheet's, and
            ' styleValue is reassigned here before BorderColorSetter uses it.
            styleValue = ColorFactory4.FromRgb(ManifestKeyHolder.GetInt(295900), ManifestKeyHolder.GetInt(295904), ManifestKeyHolder.GetInt(295908))
            BorderColorSetter.SetColor(headerBorders, styleValue)
            ' No gridline, header or freeze-pane switch is set on this sheet, and no data-row loop
            ' follows.
            VerticalAlignSetter.SetAlignment(AlignmentProvider.GetTarget(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(1696))), CType(ManifestKeyHolder.GetInt(295912), OWC11.XlVAlign))
        Catch ex As Exception
            ' The prefix key differs from the one FormatReportSheet uses, so errors from the two
            ' methods start with different texts.
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(419724), ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

#End Region

End Class
