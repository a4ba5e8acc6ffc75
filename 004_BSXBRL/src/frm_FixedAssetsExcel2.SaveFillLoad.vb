Imports System.Reflection
Imports App

Partial Public Class frm_FixedAssetsExcel2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes one command per entry of ResultList to the server through remoteObject. Afterwards,
    ''' when StartRow matches a looked-up value, it reloads the notes, replaces ResultList, advances
    ''' StartRow, runs one more command and calls itself again. Each entry's command is built and
    ''' run inside its own Try, so a failure there shows a message and the loop moves on. A failure
    ''' outside those blocks shows a message and ends the whole call.
    ''' </summary>
    Private Sub SaveAssetRows(ByVal remoteObject As RemoteClass.RemoteServer)
        ' companyType decides which setting code every filter and command below uses. It is
        ' AppSettings.Current when WebCombo1's selected index equals the looked-up value, and
        ' AppSettings.Original otherwise. FillMainSheet makes the same choice, so reading and
        ' saving work on the same setting code.
        Dim companyType As Integer = ManifestKeyHolder.GetInt(300896)
        If ComboSelectedIndexReader.GetValue(WebCombo1) = ManifestKeyHolder.GetInt(300900) Then
            companyType = CodeConverter.ToNumber(AppSettings.Current)
        Else
            companyType = CodeConverter.ToNumber(AppSettings.Original)
        End If

        Dim rowIndex As Integer
        Dim rowNumber As Double
        Dim alphaReference, betaReference As String
        Dim updateQuery As String = ""
        ' notesDataSet is recreated before each server read below, so tables from an earlier entry
        ' never carry into the next lookup.
        Dim notesDataSet As DataSet = DataSetFactory.Create()

        Try
            Dim query As String
            ' The upper bound is ResultList's count minus a looked-up offset, and the start and
            ' step are looked-up integers too. The range of entries visited therefore follows
            ' those values.
            For rowIndex = ManifestKeyHolder.GetInt(300908) To ListCounter.GetCount(ResultList) - ManifestKeyHolder.GetInt(300904) Step ManifestKeyHolder.GetInt(301404)
                ' The query is rebuilt and read again on every pass. The notes tables therefore
                ' include whatever the command executed for the previous entry changed.
                query = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(55143), ReportType, ManifestDataHolder.GetString2(4552))
                notesDataSet = DataSetFactory.Create()
                remoteObject.GetDataSet(AppSettings.Connection, query, AppSettings.ConnectionStatus, notesDataSet, ReportType)

                ' Filters ImportData by the current ResultList item and takes one matching row by
                ' a looked-up index. It reads a named column, cleans it with SessionState.Clean
                ' and converts it to a Double with NumberConverter.Format. This line is outside
                ' the per-entry Try. If no row exists at that index, the exception reaches the
                ' outer Catch and the remaining entries are not processed.
                rowNumber = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ImportData), ManifestKeyHolder.GetInt(300912)), StringConverter.ToText(StringJoiner2.Join(ManifestDataHolder.GetString2(55172), IndexedItemReader.GetItem(ResultList, rowIndex))))(ManifestKeyHolder.GetInt(300916)), ManifestDataHolder.GetString2(55183))))

                ' Only entries whose rowNumber is above the looked-up threshold get a command; for
                ' all others nothing is sent.
                If rowNumber > ManifestKeyHolder.GetConstant(300920) Then
                    ' Filters the same ImportData column as the rowNumber lookup, this time with
                    ' rowNumber itself as the value. Each reference is read from a column chosen
                    ' by a looked-up index. Both are used only in the command built when rowNumber
                    ' has no record yet.
                    alphaReference = KeyConverter.ToKey(ColumnReader.GetValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ImportData), ManifestKeyHolder.GetInt(300928)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(55172), DoubleFormatter.ToText(rowNumber)))(ManifestKeyHolder.GetInt(300932)), ManifestKeyHolder.GetInt(300936)))
                    betaReference = KeyConverter.ToKey(ColumnReader.GetValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ImportData), ManifestKeyHolder.GetInt(300940)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(55172), DoubleFormatter.ToText(rowNumber)))(ManifestKeyHolder.GetInt(300944)), ManifestKeyHolder.GetInt(300948)))

                    ' The filter pairs the ResultList item with companyType. The block runs only
                    ' when the notes table has more matches than the looked-up threshold, so an
                    ' item with no stored record for this setting code is skipped without a
                    ' message.
                    If RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(notesDataSet), ManifestKeyHolder.GetInt(300952)), StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(55200), IndexedItemReader.GetItem(ResultList, rowIndex)), ManifestDataHolder.GetString2(55229)), companyType))).Length > ManifestKeyHolder.GetInt(300956) Then
                        Try
                            ' sourceRow is the record found for the ResultList item, and it
                            ' supplies every copied value in both command variants. The commands
                            ' carry rowNumber and companyType rather than the item, so the values
                            ' move from the item's record to the rowNumber record.
                            Dim sourceRow As DataRow = RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(notesDataSet), ManifestKeyHolder.GetInt(300960)), StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(55200), IndexedItemReader.GetItem(ResultList, rowIndex)), ManifestDataHolder.GetString2(55229)), companyType)))(ManifestKeyHolder.GetInt(300964))

                            ' Uses the same filter fragment as the lookup above, but with
                            ' rowNumber in place of the item. This tests whether rowNumber already
                            ' has a record for companyType. If it does, the first branch builds
                            ' its command; otherwise the second branch builds a different one.
                            If RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(notesDataSet), ManifestKeyHolder.GetInt(300968)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(55200), DoubleFormatter.ToText(rowNumber), ManifestDataHolder.GetString2(55229), IndexFormatter.ToText(companyType))).Length > ManifestKeyHolder.GetInt(300972) Then
                                ' Assignments alternate a fixed fragment with a value. The array
                                ' length and every slot index are looked-up integers, so they must
                                ' stay consistent: an index past the length throws, and an
                                ' unassigned slot stays Nothing when the parts are joined.
                                Dim queryParts(ManifestKeyHolder.GetInt(300976) - 1) As String
                                queryParts(ManifestKeyHolder.GetInt(300980)) = ManifestDataHolder.GetString2(55258)
                                queryParts(ManifestKeyHolder.GetInt(300984)) = ReportType
                                queryParts(ManifestKeyHolder.GetInt(300988)) = ManifestDataHolder.GetString2(55273)
                                ' Each copied value is read from sourceRow by position and passed
                                ' through KeyConverter.ToKey and NumberConverter.Format before
                                ' being turned back into text. The command therefore carries the
                                ' numeric form rather than the raw cell text. The same conversion
                                ' repeats for all twelve positional values in both branches.
                                queryParts(ManifestKeyHolder.GetInt(300992)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(300996)))))
                                queryParts(ManifestKeyHolder.GetInt(301000)) = ManifestDataHolder.GetString2(55360)
                                queryParts(ManifestKeyHolder.GetInt(301004)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301008)))))
                                queryParts(ManifestKeyHolder.GetInt(301012)) = ManifestDataHolder.GetString2(55405)
                                queryParts(ManifestKeyHolder.GetInt(301016)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301020)))))
                                queryParts(ManifestKeyHolder.GetInt(301024)) = ManifestDataHolder.GetString2(55452)
                                queryParts(ManifestKeyHolder.GetInt(301028)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301032)))))
                                queryParts(ManifestKeyHolder.GetInt(301036)) = ManifestDataHolder.GetString2(55535)
                                queryParts(ManifestKeyHolder.GetInt(301040)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301044)))))
                                queryParts(ManifestKeyHolder.GetInt(301048)) = ManifestDataHolder.GetString2(55604)
                                queryParts(ManifestKeyHolder.GetInt(301052)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301056)))))
                                queryParts(ManifestKeyHolder.GetInt(301060)) = ManifestDataHolder.GetString2(55681)
                                queryParts(ManifestKeyHolder.GetInt(301064)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301068)))))
                                queryParts(ManifestKeyHolder.GetInt(301072)) = ManifestDataHolder.GetString2(55730)
                                queryParts(ManifestKeyHolder.GetInt(301076)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301080)))))
                                queryParts(ManifestKeyHolder.GetInt(301084)) = ManifestDataHolder.GetString2(55773)
                                queryParts(ManifestKeyHolder.GetInt(301088)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301092)))))
                                queryParts(ManifestKeyHolder.GetInt(301096)) = ManifestDataHolder.GetString2(55834)
                                queryParts(ManifestKeyHolder.GetInt(301100)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301104)))))
                                queryParts(ManifestKeyHolder.GetInt(301108)) = ManifestDataHolder.GetString2(55905)
                                queryParts(ManifestKeyHolder.GetInt(301112)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301116)))))
                                queryParts(ManifestKeyHolder.GetInt(301120)) = ManifestDataHolder.GetString2(55998)
                                queryParts(ManifestKeyHolder.GetInt(301124)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301128)))))
                                queryParts(ManifestKeyHolder.GetInt(301132)) = ManifestDataHolder.GetString2(56471)
                                ' The last three copied values are read by column name rather than
                                ' by position. FillMainSheet writes these same three named columns
                                ' to the Excel_AI sheet.
                                queryParts(ManifestKeyHolder.GetInt(301136)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(47385)))))
                                queryParts(ManifestKeyHolder.GetInt(301140)) = ManifestDataHolder.GetString2(56500)
                                queryParts(ManifestKeyHolder.GetInt(301144)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(47457)))))
                                queryParts(ManifestKeyHolder.GetInt(301148)) = ManifestDataHolder.GetString2(56529)
                                queryParts(ManifestKeyHolder.GetInt(301152)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(47531)))))
                                queryParts(ManifestKeyHolder.GetInt(301156)) = ManifestDataHolder.GetString2(56761)
                                ' rowNumber and companyType come last, each after its own
                                ' fragment. They are the same pair checked by the existence test
                                ' above.
                                queryParts(ManifestKeyHolder.GetInt(301160)) = DoubleFormatter.ToText(rowNumber)
                                queryParts(ManifestKeyHolder.GetInt(301164)) = ManifestDataHolder.GetString2(56806)
                                queryParts(ManifestKeyHolder.GetInt(301168)) = IndexBoxer.ToText(companyType)
                                ' Both branches assign updateQuery before it is executed below, so
                                ' a command from a previous entry is never re-sent.
                                updateQuery = ArrayJoiner.JoinValues(queryParts)
                            Else
                                ' Here one repeated fragment separates most values. Distinct
                                ' fragments appear only at the start, around the two reference
                                ' values and at the end. The order is rowNumber, betaReference,
                                ' alphaReference, twelve positional values from sourceRow,
                                ' companyType, then the three named columns.
                                Dim rowQueryParts(ManifestKeyHolder.GetInt(301172) - 1) As String
                                rowQueryParts(ManifestKeyHolder.GetInt(301176)) = ManifestDataHolder.GetString2(50254)
                                rowQueryParts(ManifestKeyHolder.GetInt(301180)) = ReportType
                                rowQueryParts(ManifestKeyHolder.GetInt(301184)) = ManifestDataHolder.GetString2(418489)
                                ' rowNumber is turned into text with DoubleBoxer.ToText here,
                                ' while DoubleFormatter.ToText is used for it everywhere else in
                                ' this method.
                                rowQueryParts(ManifestKeyHolder.GetInt(301188)) = DoubleBoxer.ToText(rowNumber)
                                rowQueryParts(ManifestKeyHolder.GetInt(301192)) = ManifestDataHolder.GetString2(57649)
                                ' betaReference comes before alphaReference, and both pass through
                                ' SessionState.ToText.
                                rowQueryParts(ManifestKeyHolder.GetInt(301196)) = SessionState.ToText(betaReference)
                                rowQueryParts(ManifestKeyHolder.GetInt(301200)) = ManifestDataHolder.GetString2(57649)
                                rowQueryParts(ManifestKeyHolder.GetInt(301204)) = SessionState.ToText(alphaReference)
                                rowQueryParts(ManifestKeyHolder.GetInt(301208)) = ManifestDataHolder.GetString2(57656)
                                rowQueryParts(ManifestKeyHolder.GetInt(301212)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301216)))))
                                rowQueryParts(ManifestKeyHolder.GetInt(301220)) = ManifestDataHolder.GetString2(4555)
                                rowQueryParts(ManifestKeyHolder.GetInt(301224)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301228)))))
                                rowQueryParts(ManifestKeyHolder.GetInt(301232)) = ManifestDataHolder.GetString2(4555)
                                rowQueryParts(ManifestKeyHolder.GetInt(301236)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301240)))))
                                rowQueryParts(ManifestKeyHolder.GetInt(301244)) = ManifestDataHolder.GetString2(4555)
                                rowQueryParts(ManifestKeyHolder.GetInt(301248)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301252)))))
                                rowQueryParts(ManifestKeyHolder.GetInt(301256)) = ManifestDataHolder.GetString2(4555)
                                rowQueryParts(ManifestKeyHolder.GetInt(301260)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301264)))))
                                rowQueryParts(ManifestKeyHolder.GetInt(301268)) = ManifestDataHolder.GetString2(4555)
                                rowQueryParts(ManifestKeyHolder.GetInt(301272)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301276)))))
                                rowQueryParts(ManifestKeyHolder.GetInt(301280)) = ManifestDataHolder.GetString2(4555)
                                rowQueryParts(ManifestKeyHolder.GetInt(301284)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301288)))))
                                rowQueryParts(ManifestKeyHolder.GetInt(301292)) = ManifestDataHolder.GetString2(4555)
                                rowQueryParts(ManifestKeyHolder.GetInt(301296)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301300)))))
                                rowQueryParts(ManifestKeyHolder.GetInt(301304)) = ManifestDataHolder.GetString2(4555)
                                rowQueryParts(ManifestKeyHolder.GetInt(301308)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301312)))))
                                rowQueryParts(ManifestKeyHolder.GetInt(301316)) = ManifestDataHolder.GetString2(4555)
                                rowQueryParts(ManifestKeyHolder.GetInt(301320)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301324)))))
                                rowQueryParts(ManifestKeyHolder.GetInt(301328)) = ManifestDataHolder.GetString2(4555)
                                rowQueryParts(ManifestKeyHolder.GetInt(301332)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301336)))))
                                rowQueryParts(ManifestKeyHolder.GetInt(301340)) = ManifestDataHolder.GetString2(4555)
                                rowQueryParts(ManifestKeyHolder.GetInt(301344)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(ColumnReader.GetValue(sourceRow, ManifestKeyHolder.GetInt(301348)))))
                                rowQueryParts(ManifestKeyHolder.GetInt(301352)) = ManifestDataHolder.GetString2(4555)
                                rowQueryParts(ManifestKeyHolder.GetInt(301356)) = IndexFormatter.ToText(companyType)
                                rowQueryParts(ManifestKeyHolder.GetInt(301360)) = ManifestDataHolder.GetString2(4555)
                                rowQueryParts(ManifestKeyHolder.GetInt(301364)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(47385)))))
                                rowQueryParts(ManifestKeyHolder.GetInt(301368)) = ManifestDataHolder.GetString2(4555)
                                rowQueryParts(ManifestKeyHolder.GetInt(301372)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(47457)))))
                                rowQueryParts(ManifestKeyHolder.GetInt(301376)) = ManifestDataHolder.GetString2(4555)
                                rowQueryParts(ManifestKeyHolder.GetInt(301380)) = DoubleFormatter.ToText(NumberConverter.Format(KeyConverter.ToKey(RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(47531)))))
                                rowQueryParts(ManifestKeyHolder.GetInt(301384)) = ManifestDataHolder.GetString2(43345)
                                updateQuery = ArrayJoiner.JoinValues(rowQueryParts)
                            End If

                            ' The return value of ExecuteNonQueryNew is compared with a looked-up
                            ' value. That result is combined with a comparison of
                            ' AppSettings.ConnectionStatus against an empty string. When the
                            ' combined test is false, the status text is shown. The dialog result
                            ' is not used, so the loop continues either way.
                            If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(remoteObject.ExecuteNonQueryNew(AppSettings.Connection, updateQuery, AppSettings.ConnectionStatus, Nothing), ManifestKeyHolder.GetInt(301388), ManifestKeyHolder.GetInt(301392) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", ManifestKeyHolder.GetInt(301396) <> 0) = ManifestKeyHolder.GetInt(301400))) Then
                                Dim saveResult As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                            End If
                        Catch rowError As Exception
                            ' An exception for this entry is reported and swallowed here, so the
                            ' remaining entries are still processed.
                            Dim rowErrorResult As DialogResult = MessageDisplayer.Show(ExceptionFormatter.FormatMessage(rowError))
                        End Try
                    End If
                End If
            Next

            ' The follow-up pass runs only when StartRow equals the looked-up value. StartRow is
            ' advanced by a looked-up step before SaveAssetRows calls itself, so the nested call's
            ' test compares against the new value.
            If StartRow = ManifestKeyHolder.GetInt(301408) Then
                ' Reloads the notes for ReportType and companyType after all per-entry commands,
                ' so this pass reads what those commands wrote.
                query = FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(57681), ReportType, ManifestDataHolder.GetString2(57732), IndexFormatter.ToText(companyType))
                notesDataSet = DataSetFactory.Create()
                remoteObject.GetDataSet(AppSettings.Connection, query, AppSettings.ConnectionStatus, notesDataSet, ReportType)
                ' ResultList is replaced with a new list from ListFactory.CreateStyle, and the
                ' nested call's main loop iterates over that list.
                ResultList = ListFactory.CreateStyle()

                For rowIndex = ManifestKeyHolder.GetInt(301420) To RowCounter.CountRows(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(notesDataSet), ManifestKeyHolder.GetInt(301412)))) - ManifestKeyHolder.GetInt(301416) Step ManifestKeyHolder.GetInt(301432)
                    Dim foundIndex As Integer = ListIndexer.IndexOf(ResultList, KeyConverter.ToKey(ColumnReader.GetValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(notesDataSet), ManifestKeyHolder.GetInt(301424))), rowIndex), ManifestKeyHolder.GetInt(301428))))
                Next

                StartRow = StartRow + ManifestKeyHolder.GetInt(301436)
                ' A second command for ReportType and companyType runs before the nested call. If
                ' its check fails, the status text is shown, but the nested call still runs.
                query = FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(48987), ReportType, ManifestDataHolder.GetString2(422125), IndexFormatter.ToText(companyType))
                If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(remoteObject.ExecuteNonQueryNew(AppSettings.Connection, query, AppSettings.ConnectionStatus, Nothing), ManifestKeyHolder.GetInt(301440), ManifestKeyHolder.GetInt(301444) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", ManifestKeyHolder.GetInt(301448) <> 0) = ManifestKeyHolder.GetInt(301452))) Then
                    Dim resetResult As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
                End If
                ' The nested call repeats the whole procedure, including a fresh companyType
                ' choice from WebCombo1 and the StartRow test.
                SaveAssetRows(remoteObject)
            End If
        Catch ex As Exception
            ' Any exception outside the per-entry Try blocks ends up here and stops the call. This
            ' includes a failed rowNumber lookup, a failed server read or a failure in the
            ' follow-up pass.
            Dim saveErrorResult As DialogResult = MessageDisplayer.Show(ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty string for input that compares equal to an empty string. Otherwise it
    ''' removes two looked-up fragments from OldString by replacing each with an empty string, the
    ''' first fragment before the second. Because of that order, a second fragment that only forms
    ''' once the first is cut out is also removed.
    ''' </summary>
    Public Function FILTER_Part(OldString As String) As String
        ' The third argument is a looked-up integer turned into a Boolean. A result of zero from
        ' CompareString counts as equal.
        If App.StringComparer.CompareString(OldString, "", ManifestKeyHolder.GetInt(301456) <> 0) = 0 Then
            FILTER_Part = ""
        Else
            FILTER_Part = StringReplacer.Replace(StringReplacer.Replace(OldString, ManifestDataHolder.GetString2(12688), ""), ManifestDataHolder.GetString2(7054), "")
        End If
    End Function

    ''' <summary>
    ''' Writes the records of _activeDataSet that match companyType into the ExcelObj worksheet, one
    ''' sheet row per record, starting at a looked-up row number. For records whose flag column
    ''' matches a looked-up value, it also writes five cells to the Excel_AI worksheet.
    ''' _activeDataSet must be loaded first; LoadFormData calls this only when that reference is
    ''' set.
    ''' </summary>
    Private Sub FillMainSheet()
        ' Clears the block between two looked-up addresses on the main sheet before any writes, so
        ' values from an earlier fill inside that block are removed.
        RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(57809), ManifestDataHolder.GetString2(74516)), Missing.Value, "")
        Dim sheetRow As Integer = ManifestKeyHolder.GetInt(301460)
        Dim companyType As Integer = ManifestKeyHolder.GetInt(301464)
        If ComboSelectedIndexReader.GetValue(WebCombo1) = ManifestKeyHolder.GetInt(301468) Then
            companyType = CodeConverter.ToNumber(AppSettings.Current)
        Else
            companyType = CodeConverter.ToNumber(AppSettings.Original)
        End If

        ' Rows are filtered by companyType as text. If none match, the loop does not run and only
        ' the cleared block remains.
        Dim assetRows() As DataRow = RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(_activeDataSet), ManifestKeyHolder.GetInt(301472)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(45712), IndexFormatter.ToText(companyType)))
        For Each assetRow As DataRow In assetRows
            ' Each address is a column fragment joined with sheetRow; for example, a column
            ' fragment with sheetRow 7 names that column's cell on row 7. The first two values are
            ' written as read. The next twelve go through ComputeAdjustedValue, and the last three
            ' through SessionState.Clean.
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(45816))))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(45839))))
            ' ComputeAdjustedValue receives the text produced by KeyConverter.ToKey, and its
            ' result is written unchanged.
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(46634)))))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3179), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(46671)))))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(46756)))))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(46818)))))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44524), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(46857)))))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44527), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(46977)))))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3176), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(47103)))))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44530), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(47251)))))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44533), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(47652)))))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(47625)))))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44174), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(47685)))))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44539), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(47778)))))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44545), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, SessionState.Clean(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(45870)))))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44548), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, SessionState.Clean(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(45881)))))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44551), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, SessionState.Clean(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(53963)))))

            ' The Excel_AI writes have their own Try with an empty Catch. A failure there can
            ' leave that row partly written, while the main sheet and the loop carry on.
            Try
                ' When the flag column equals the looked-up text, Excel_AI gets the same sheetRow
                ' and the same first five column fragments as the main sheet, so both sheets line
                ' up row for row. Records that do not match leave their Excel_AI row untouched.
                If App.StringComparer.CompareString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(45859))), ManifestDataHolder.GetString2(44227), ManifestKeyHolder.GetInt(301480) <> 0) = 0 Then
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(45816))))
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(45839))))
                    ' These three adjusted values come from the named columns that SaveAssetRows
                    ' copies last, not from the columns written to the main sheet.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(47385)))))
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3179), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(47457)))))
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(sheetRow)), Missing.Value), Missing.Value, ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(47531)))))
                    ' AiCheckBox is set from a looked-up flag by any matching record. Records that
                    ' do not match leave it unchanged.
                    CheckBoxStateSetter.SetChecked(AiCheckBox, ManifestKeyHolder.GetInt(301484) <> 0)
                End If
            Catch ex As Exception
            End Try
            ' sheetRow advances once per record, matched or not, so both sheets keep the same row
            ' numbering.
            sheetRow = sheetRow + ManifestKeyHolder.GetInt(301488)
        Next
    End Sub

    ''' <summary>
    ''' Reads from a second source only when WebCombo1's selected index equals the looked-up value.
    ''' It builds a path from AppPaths2.GetPath() and AppSettings.Current, connects through
    ''' _remoteServer into sourceConnection and loads the main query into _sourceDataSet. Button2 is
    ''' then shown or hidden depending on whether that data has a table with rows.
    ''' </summary>
    Private Sub LoadLookups()
        If ComboSelectedIndexReader.GetValue(WebCombo1) = ManifestKeyHolder.GetInt(301496) Then
            Try
                _sourceDataSet = DataSetFactory.Create()
                ' The five parts are joined by ArrayJoiner.JoinValues into one path; the array
                ' length and slot indices are looked-up integers that must agree.
                Dim pathParts(ManifestKeyHolder.GetInt(301500) - 1) As String
                pathParts(ManifestKeyHolder.GetInt(301504)) = ManifestDataHolder.GetString2(57823)
                pathParts(ManifestKeyHolder.GetInt(301508)) = AppPaths2.GetPath()
                pathParts(ManifestKeyHolder.GetInt(301512)) = ManifestDataHolder.GetString2(58025)
                pathParts(ManifestKeyHolder.GetInt(301516)) = AppSettings.Current
                pathParts(ManifestKeyHolder.GetInt(301520)) = ManifestDataHolder.GetString2(58046)
                Dim sourcePath As String = ArrayJoiner.JoinValues(pathParts)
                Dim sourceConnection As String = ""
                ' _remoteServer is used as it stands. LoadAssetData calls this method before
                ' assigning a new RemoteServer, so on that path the instance from any earlier load
                ' is the one used.
                _remoteServer.InitialiseConn(sourceConnection, FilterBuilder3.BuildFilter(sourcePath, AppSettings.CompanyId, ManifestDataHolder.GetString2(45517)), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(301524))
                Try
                    ' Built from the same fragments and ReportType as the query in LoadAssetData
                    ' and LoadFormData.
                    Dim query As String = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(45172), ReportType, ManifestDataHolder.GetString2(58051))
                    _sourceDataSet = DataSetFactory.Create()
                    _remoteServer.GetDataSet(sourceConnection, query, AppSettings.ConnectionStatus, _sourceDataSet, ReportType)
                Catch queryError As Exception
                    ' Both Catch blocks replace _sourceDataSet with a freshly created DataSet and
                    ' show nothing. An unreadable source therefore only affects Button2's
                    ' visibility below.
                    _sourceDataSet = DataSetFactory.Create()
                End Try
            Catch ex As Exception
                _sourceDataSet = DataSetFactory.Create()
            End Try

            ' Visibility depends on the table count being above one threshold and the indexed
            ' table's row count being above another. Each of the four outcomes uses its own
            ' looked-up flag.
            If RowCounter.CountTables(DataSetAccessor.GetTables(_sourceDataSet)) > ManifestKeyHolder.GetInt(301528) Then
                If RowCounter.CountRows(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_sourceDataSet), ManifestKeyHolder.GetInt(301532)))) > ManifestKeyHolder.GetInt(301536) Then
                    VisibilitySetter.SetVisible(Button2, ManifestKeyHolder.GetInt(301540) <> 0)
                Else
                    VisibilitySetter.SetVisible(Button2, ManifestKeyHolder.GetInt(301544) <> 0)
                End If
            Else
                VisibilitySetter.SetVisible(Button2, ManifestKeyHolder.GetInt(301548) <> 0)
            End If
        Else
            VisibilitySetter.SetVisible(Button2, ManifestKeyHolder.GetInt(301552) <> 0)
        End If
    End Sub

    ''' <summary>
    ''' LoadLookups runs first, using whatever _remoteServer already holds. A new RemoteServer is
    ''' then connected with AppSettings.ConnectionString and AppSettings.CompanyId. Finally the main
    ''' query is read into a freshly created _activeDataSet. A failed read is reported and leaves
    ''' _activeDataSet as that new DataSet.
    ''' </summary>
    Private Sub LoadAssetData()
        LoadLookups()
        Dim logFolder = AppSettings.LogPath
        _remoteServer = New RemoteClass.RemoteServer()
        ' InitialiseConn sits outside the Try, so a connection failure reaches the caller instead
        ' of being shown here.
        _remoteServer.InitialiseConn(AppSettings.Connection, FilterBuilder3.BuildFilter(AppSettings.ConnectionString, AppSettings.CompanyId, ManifestDataHolder.GetString2(45517)), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(301556))
        Try
            Dim query As String = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(45172), ReportType, ManifestDataHolder.GetString2(58051))
            _activeDataSet = DataSetFactory.Create()
            _remoteServer.GetDataSet(AppSettings.Connection, query, AppSettings.ConnectionStatus, _activeDataSet, ReportType)
        Catch ex As Exception
            Dim loadErrorResult As DialogResult = MessageDisplayer.Show(ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Creates and connects a new RemoteServer just as LoadAssetData does, but reads the main query
    ''' into the existing _activeDataSet without creating a new one. It then loads a settings table
    ''' to set ExportMode and applies a cell format to both sheets. Last, it fills the main sheet
    ''' and calls FetchSheetData. Connection setup is outside the Try, so its exceptions reach the
    ''' caller.
    ''' </summary>
    Private Sub LoadFormData()
        Dim logFolder = AppSettings.LogPath
        _remoteServer = New RemoteClass.RemoteServer()
        _remoteServer.InitialiseConn(AppSettings.Connection, FilterBuilder3.BuildFilter(AppSettings.ConnectionString, AppSettings.CompanyId, ManifestDataHolder.GetString2(45517)), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(301560))
        Try
            Dim query As String = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(45172), ReportType, ManifestDataHolder.GetString2(58051))
            _remoteServer.GetDataSet(AppSettings.Connection, query, AppSettings.ConnectionStatus, _activeDataSet, ReportType)
            query = ManifestDataHolder.GetString2(58140)
            Dim settingsDataSet As DataSet = DataSetFactory.Create()
            ' The settings read passes its own looked-up table name where the other reads pass
            ' ReportType.
            _remoteServer.GetDataSet(AppSettings.Connection, query, AppSettings.ConnectionStatus, settingsDataSet, ManifestDataHolder.GetString2(58217))

            ' ExportMode comes from the settings table only when AppSettings.Original equals the
            ' looked-up text. It is read from a row chosen by a looked-up index, converted by
            ' NumberConverter.Format and IntegerConverter.ToInteger, then truncated with Fix.
            ' Otherwise a looked-up default is used. If that row does not exist, the Catch below
            ' is reached and no sheet is filled.
            If App.StringComparer.CompareString(AppSettings.Original, ManifestDataHolder.GetString2(42025), ManifestKeyHolder.GetInt(301564) <> 0) = 0 Then
                ExportMode = CInt(Fix(IntegerConverter.ToInteger(NumberConverter.Format(KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(settingsDataSet), ManifestKeyHolder.GetInt(301568))), ManifestKeyHolder.GetInt(301572)), ManifestDataHolder.GetString2(58238)))))))
            Else
                ExportMode = ManifestKeyHolder.GetInt(301576)
            End If

            ' Two ExportMode values select one format string and every other value selects the
            ' second. The format covers all cells of both ExcelObj and AxSpreadsheet1 and is set
            ' before FillMainSheet writes its values.
            If ExportMode = ManifestKeyHolder.GetInt(301580) Or ExportMode = ManifestKeyHolder.GetInt(301584) Then
                NumberFormatSetter.Apply(SheetCellsGetter.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestDataHolder.GetString2(58269))
                NumberFormatSetter.Apply(SheetCellsGetter.GetCells(SheetAccessor.GetWorksheet(AxSpreadsheet1)), ManifestDataHolder.GetString2(58269))
            Else
                NumberFormatSetter.Apply(SheetCellsGetter.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestDataHolder.GetString2(58274))
                NumberFormatSetter.Apply(SheetCellsGetter.GetCells(SheetAccessor.GetWorksheet(AxSpreadsheet1)), ManifestDataHolder.GetString2(58274))
            End If

            ' FillMainSheet runs before FetchSheetData, which receives the RemoteServer connected
            ' above.
            If _activeDataSet IsNot Nothing Then
                FillMainSheet()
                FetchSheetData(_remoteServer)
            End If
        Catch ex As Exception
            ' Any failure in reading, formatting or filling ends here. The message box style is a
            ' looked-up integer, and the answer is not used.
            Dim answer As MsgBoxResult = MessageBoxHelper.Show(ExceptionFormatter.FormatMessage(ex), CType(ManifestKeyHolder.GetInt(301588), MsgBoxStyle), Nothing)
        End Try
    End Sub

End Class
