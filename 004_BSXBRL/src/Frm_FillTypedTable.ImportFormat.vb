Imports System.Data.OleDb
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Xml
Imports App

Partial Public Class Frm_FillTypedTable
    Inherits System.Windows.Forms.Form

    Private Sub ImportTypedTable(e As Object, f As EventArgs) Handles Bt_Export.Click
        Dim connectionText, connectionString As String
        Dim sourceTable As DataTable
        Dim answer As DialogResult
        Dim tableState As Integer
        ' The whole import runs only when the formatted value of AppSettings.Original reaches the
        ' looked-up threshold. Otherwise the click does nothing and shows no message.
        If NumberConverter.Format(AppSettings.Original) >= EnumLookup.GetConstant(113784) Then
            Dim serviceUrl As String = AppPaths2.GetServiceUrl()
            ' The array size is the looked-up count minus one, because VB array bounds are
            ' inclusive. Each slot is then filled at a looked-up index, and any slot not assigned
            ' stays Nothing when the array is joined.
            Dim keyValues As String() = New String(EnumLookup.GetInt(113792) - 1) {}
            keyValues(EnumLookup.GetInt(113796)) = AppPaths2.GetServiceUrl()
            keyValues(EnumLookup.GetInt(113800)) = ManifestDataHolder.GetString2(58025)
            keyValues(EnumLookup.GetInt(113804)) = TextConverter.Normalize(AppSettings.Current)
            keyValues(EnumLookup.GetInt(113808)) = ManifestDataHolder.GetString2(58046)
            keyValues(EnumLookup.GetInt(113812)) = AppSettings.CompanyId
            keyValues(EnumLookup.GetInt(113816)) = ManifestDataHolder.GetString2(45517)
            ' The joined key values and the service URL go to the remote existence check. A False
            ' result ends the handler silently, before any data is fetched or any prompt is shown.
            If _remoteServer.CheckIfExists(serviceUrl, ArrayJoiner.JoinValues(keyValues), AppSettings.ConnectionStatus) Then
                ' _convertedYear is taken from Current here so the two fetches below read the
                ' Current year. It may be replaced again after the prompt, and the server writes
                ' use that later value.
                _convertedYear = CodeConverter.ToYear(AppSettings.Current)
                _dataSet2 = DataSetFactory.Create()
                ' Within the configured connection string, the fragment built from Original is
                ' swapped for the same fragment built from Current. The reads below therefore
                ' target the Current-year source, not the one the writes later use.
                connectionText = StringReplacer.Replace(AppSettings.ConnectionString, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(80682), AppSettings.Original, ManifestDataHolder.GetString2(43345)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(80682), AppSettings.Current, ManifestDataHolder.GetString2(43345)))
                ' connectionString starts empty. It is handed to InitialiseConn together with the
                ' rewritten text, and the same variable is then passed as the connection for both
                ' fetches.
                connectionString = ""
                _remoteServer.InitialiseConn(connectionString, FilterBuilder3.BuildFilter(connectionText, AppSettings.CompanyId, ManifestDataHolder.GetString2(45517)), AppPaths2.GetServiceUrl(), EnumLookup.GetInt(113820))
                ' This fills _dataSet2 with a named table filtered by report type and year.
                ' If(..., "") passes an empty filter when the builder returns Nothing. The second
                ' sheet-filling path looks values up in this table by name.
                _remoteServer.GetDataSet(connectionString, If(FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(128923), SessionState.ToStr(_reportType), ManifestDataHolder.GetString2(42244), IndexFormatter.ToText(_convertedYear)), ""), AppSettings.ConnectionStatus, _dataSet2, ManifestDataHolder.GetString2(13055))
                ' The source table arrives as a compressed byte array. It is decoded with
                ' tableState as the second argument, and only its rows matching the report type
                ' are inserted later.
                Dim tableBytes As Byte() = _remoteServer.GetDataTableNew(connectionString, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(139751), IndexBoxer.ToText(_convertedYear)), AppSettings.ConnectionStatus)
                tableState = EnumLookup.GetInt(113824)
                sourceTable = WebControlCS.DataSetCodec.DecompressDataTable(tableBytes, tableState)
                answer = MessageBoxPresenter.Show(ManifestDataHolder.GetString2(139856), ManifestDataHolder.GetString2(1138), CType(EnumLookup.GetInt(113828), MessageBoxButtons), CType(EnumLookup.GetInt(113832), MessageBoxIcon))
                ' The prompt result is compared with two looked-up values. The first starts a
                ' rewrite on the server, and the second fills the sheet from _dataSet2 with no
                ' server writes. Any other answer ends the handler with no effect.
                If answer = EnumLookup.GetInt(113836) Then
                    Try
                        ' The target year comes from the year group. A hidden group or the first
                        ' combo entry gives Original, and one specific index gives Current. Any
                        ' other choice shows a message and exits before the wait state starts, so
                        ' nothing needs ending.
                        If Not ControlStateChecker.IsVisible(grp_year) Then
                            _convertedYear = CodeConverter.ToYear(AppSettings.Original)
                        ElseIf ComboSelectedIndexReader.GetSelectedIndex(cmb_year) = 0 Then
                            _convertedYear = CodeConverter.ToYear(AppSettings.Original)
                        ElseIf ComboSelectedIndexReader.GetSelectedIndex(cmb_year) = EnumLookup.GetInt(113840) Then
                            _convertedYear = CodeConverter.ToYear(AppSettings.Current)
                        Else
                            MessageDisplayer.Show(ManifestDataHolder.GetString2(139897))
                            Exit Sub
                        End If
                        ' The wait state starts here, and every later way out of this branch ends
                        ' it: both catch blocks, and the success path after the reload.
                        SessionState.BeginWait(EnumLookup.GetInt(113844), EnumLookup.GetInt(113848))
                        SessionState.ToStr(ManifestDataHolder.GetString2(139936), EnumLookup.GetInt(113852), EnumLookup.GetInt(113856))
                        _clearCommand = CommandFactory.Create()
                        ' The clear statement is keyed by the chosen year and carries the report
                        ' type as its only parameter. Parameters are cleared first so that
                        ' repeated imports on the same form do not stack values on the command.
                        CommandTextSetter.SetText(_clearCommand, If(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(130717), IndexFormatter.ToText(_convertedYear)), ""))
                        ParameterClearer.ClearParameters(CommandAccessor.GetParameters(_clearCommand))
                        ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(_clearCommand), ManifestDataHolder.GetString2(28440), _reportType)
                        ' The connection is reinitialised against AppSettings.ConnectionString,
                        ' not the Current-year text used for the reads. The delete and inserts
                        ' therefore go to the configured target.
                        _remoteServer.InitialiseConn(AppSettings.Connection, FilterBuilder3.BuildFilter(AppSettings.ConnectionString, AppSettings.CompanyId, ManifestDataHolder.GetString2(45517)), AppPaths2.GetServiceUrl(), EnumLookup.GetInt(113860))
                        Dim deletedRows As Integer = IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetText(_clearCommand), AppSettings.ConnectionStatus, SessionState.SerializeParameters(_clearCommand)))
                        _insertCommand = CommandFactory.Create()
                        ' Each row of the indexed table in _dataSet2 becomes one insert. The
                        ' command text is reset and its parameters cleared each time, so each
                        ' execution carries exactly four values: two row fields, the chosen year
                        ' and a third row field.
                        For Each dataRow As DataRow In RowCollectionProvider.GetRows(TableAccess.GetItem(DataSetAccessor.GetTables(_dataSet2), EnumLookup.GetInt(113864)))
                            CommandTextSetter.SetText(_insertCommand, ManifestDataHolder.GetString2(130880))
                            ParameterClearer.ClearParameters(CommandAccessor.GetParameters(_insertCommand))
                            ' Each field is passed through SessionState.Clean before it becomes a
                            ' parameter value.
                            ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(_insertCommand), ManifestDataHolder.GetString2(131084), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(139965)))))
                            ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(_insertCommand), ManifestDataHolder.GetString2(131109), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(21383)))))
                            ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(_insertCommand), ManifestDataHolder.GetString2(131124), ParamValueCopier.ToValue(_convertedYear))
                            ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(_insertCommand), ManifestDataHolder.GetString2(28440), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(28060)))))
                            _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetText(_insertCommand), AppSettings.ConnectionStatus, SessionState.SerializeParameters(_insertCommand))
                        Next
                        SessionState.ToStr(ManifestDataHolder.GetString2(139988), EnumLookup.GetInt(113868), EnumLookup.GetInt(113872))
                        _insertCommand = CommandFactory.Create()
                        ' In the second stage the insert text is set once before the loop. Only
                        ' the parameter list is rebuilt for each row.
                        CommandTextSetter.SetText(_insertCommand, ManifestDataHolder.GetString2(140027))
                        For Each sourceRow As DataRow In RowCollectionProvider.GetRows(sourceTable)
                            ' A source row is used only when its normalised first field contains
                            ' the filter built from the normalised report type. Rows from other
                            ' report types in the decoded table are skipped.
                            If StringContains.Matches(StringConverter2.AsString(TextNormalizer.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(139965)))))), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(59025), TextNormalizer.Normalize(StringConverter2.AsString(_reportType)))) Then
                                ' Before each insert, a statement built from this row's key field
                                ' and a second field is run with no parameter set. It clears the
                                ' row's existing entry before the new values go in.
                                Dim clearedRows As Integer = IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, StringConverter.ToText(StringJoiner2.Join(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(140433), SessionState.ToText(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(139965))))), ManifestDataHolder.GetString2(21329)), RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(53881)))), AppSettings.ConnectionStatus, Nothing))
                                ParameterClearer.ClearParameters(CommandAccessor.GetParameters(_insertCommand))
                                ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(_insertCommand), ManifestDataHolder.GetString2(37901), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(139965)))))
                                ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(_insertCommand), ManifestDataHolder.GetString2(140516), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(42269)))))
                                ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(_insertCommand), ManifestDataHolder.GetString2(140543), ParamValueCopier.ToValue(_convertedYear))
                                ' Unlike the other values, this parameter is a fixed looked-up
                                ' number rather than a field from the row.
                                ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(_insertCommand), ManifestDataHolder.GetString2(140556), EnumLookup.GetInt(113876))
                                ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(_insertCommand), ManifestDataHolder.GetString2(140573), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(140600)))))
                                ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(_insertCommand), ManifestDataHolder.GetString2(140625), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(140650)))))
                                ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(_insertCommand), ManifestDataHolder.GetString2(140673), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(42294)))))
                                _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.GetText(_insertCommand), AppSettings.ConnectionStatus, SessionState.SerializeParameters(_insertCommand))
                            End If
                        Next
                    Catch ex As Exception
                        ' A failure stops the import part-way. Statements already run stay as they
                        ' are; this block only ends the wait state and reports the exception text.
                        SessionState.EndWait()
                        MessageDisplayer.Show(ex.Message)
                        Exit Sub
                    End Try
                    SessionState.ToStr(ManifestDataHolder.GetString2(140710), EnumLookup.GetInt(113880), EnumLookup.GetInt(113884))
                    Try
                        ' After the writes, the table is reloaded. The range from a fixed start
                        ' cell to the column _columnSpan past a looked-up base, at row
                        ' ScrollOffsetY, is activated, and then the sheet rules and layout are
                        ' rebuilt.
                        LoadDataTable()
                        RangeActivator.Activate(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(134363), FilterBuilder.BuildFilter(ColumnLetter(EnumLookup.GetInt(113888) + _columnSpan), IndexFormatter.ToText(AppSettings.ScrollOffsetY))))
                        UpdateSheetRules()
                        RefreshSheetLayout()
                    Catch ex As Exception
                        SessionState.EndWait()
                        MessageDisplayer.Show(ex.Message)
                        Exit Sub
                    End Try
                    ' The wait ends before the completion message, so the busy indicator is gone
                    ' while the dialog is open.
                    SessionState.EndWait()
                    MessageDisplayer.Show(ManifestDataHolder.GetString2(140735))
                ElseIf answer = EnumLookup.GetInt(113892) Then
                    Dim column As Integer
                    Dim cellValue As String
                    Dim sequence As Integer
                    Dim lookupKey As String
                    Dim rowOffset, baseColumn As Integer
                    Try
                        ' The row part of the active cell's address is taken as the text after a
                        ' separator, offset by a looked-up amount, and parsed as an integer. If
                        ' that fails, for example because the separator is missing, a looked-up
                        ' default row count is used.
                        AppSettings.ScrollOffsetY = CInt(IntegerConverter.ToInteger(NumberConverter.Format(StringSlicer.Substring(ActiveCellAddressReader.GetActiveAddress(ExcelObj), CharIndexFinder.IndexOf(ActiveCellAddressReader.GetActiveAddress(ExcelObj), ManifestDataHolder.GetString2(58819)) + EnumLookup.GetInt(113896)))))
                    Catch ex As Exception
                        AppSettings.ScrollOffsetY = EnumLookup.GetInt(113900)
                    End Try
                    cellValue = ""
                    _insertCommand = CommandFactory.Create()
                    _clearCommand = CommandFactory.Create()
                    sequence = EnumLookup.GetInt(113904)
                    lookupKey = ""
                    baseColumn = EnumLookup.GetInt(113908)
                    Try
                        ' Despite its name, column is used as the row part of every address below,
                        ' so the outer loop walks sheet rows up to ScrollOffsetY. rowOffset walks
                        ' the columns to the right of baseColumn, up to _columnSpan.
                        For column = EnumLookup.GetInt(113912) To AppSettings.ScrollOffsetY Step EnumLookup.GetInt(113948)
                            For rowOffset = EnumLookup.GetInt(113916) To _columnSpan Step EnumLookup.GetInt(113940)
                                ' The lookup key joins the adjusted row number, a separator and
                                ' the value in a fixed header row of the current column. The same
                                ' column can therefore resolve to a different _dataSet2 entry on
                                ' each row.
                                lookupKey = StringConverter.ToText(StringJoiner.Concat(FilterBuilder.BuildFilter(IndexBoxer.ToText(column - EnumLookup.GetInt(113920)), ManifestDataHolder.GetString2(126228)), RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ColumnLetter(baseColumn + rowOffset), ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))
                                ' A cell is written only when the named table holds more matching
                                ' rows than the looked-up minimum. The same Select is repeated in
                                ' the lines below rather than being kept in a variable.
                                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet2), ManifestDataHolder.GetString2(13055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(129004), SessionState.ToStr(lookupKey), ManifestDataHolder.GetString2(12688))).Length > EnumLookup.GetInt(113924) Then
                                    ' When the header cell's format contains the looked-up marker,
                                    ' the fetched value gets a fixed prefix. Otherwise the raw
                                    ' field value is used.
                                    If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.ReadFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ColumnLetter(baseColumn + rowOffset), ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(129031))) Then
                                        cellValue = StringConverter.ToText(StringJoiner.Concat(ManifestDataHolder.GetString2(12688), RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet2), ManifestDataHolder.GetString2(13055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(129004), SessionState.ToStr(lookupKey), ManifestDataHolder.GetString2(12688)))(EnumLookup.GetInt(113928)), ManifestDataHolder.GetString2(21383))))
                                    Else
                                        cellValue = StringConverter.ToText(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet2), ManifestDataHolder.GetString2(13055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(129004), SessionState.ToStr(lookupKey), ManifestDataHolder.GetString2(12688)))(EnumLookup.GetInt(113932)), ManifestDataHolder.GetString2(21383)))
                                    End If
                                    ' The row's sequence number goes into the base column each
                                    ' time a column on that row matches. It is rewritten with the
                                    ' same value rather than once per row.
                                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ColumnLetter(baseColumn), IndexBoxer.ToText(column)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), IndexBoxer.ToText(sequence))
                                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ColumnLetter(baseColumn + rowOffset), IndexBoxer.ToText(column)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), TextConverter.Normalize(cellValue))
                                    ' Font styling follows the footnote lookup for the written
                                    ' cell. An empty lookup result goes to SetDoubleUnderline and
                                    ' any other result goes to SetSingleUnderline. Any failure
                                    ' here is ignored so that the fill continues.
                                    Try
                                        Dim cellText As String = ReadCellText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ColumnLetter(baseColumn + rowOffset), IndexBoxer.ToText(column)), ValueUnwrapper.GetObject(Missing.Value)))
                                        If AppHelpers.StringComparer.CompareString(StringConverter2.AsString(LookupValue(cellText)), "", EnumLookup.GetInt(113936) <> 0) = 0 Then
                                            SetDoubleUnderline(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ColumnLetter(baseColumn + rowOffset), IndexBoxer.ToText(column)), ValueUnwrapper.GetObject(Missing.Value)))
                                        Else
                                            SetSingleUnderline(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ColumnLetter(baseColumn + rowOffset), IndexBoxer.ToText(column)), ValueUnwrapper.GetObject(Missing.Value)))
                                        End If
                                    Catch ex As Exception
                                    End Try
                                End If
                            Next
                            ' The sequence advances once per sheet row, whether or not any cell on
                            ' that row matched. The numbers written can therefore skip values.
                            sequence = sequence + EnumLookup.GetInt(113944)
                        Next
                    Catch ex As Exception
                        ' This branch never starts a wait state, so the error is only shown.
                        MessageDisplayer.Show(ex.Message)
                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The key e is wrapped between two fixed text fragments and sent as a UTF-8 body. The method
    ''' and content type are set from stored strings. The request stream is closed in Finally even
    ''' if the write fails.
    ''' </summary>
    Private Function FetchRemoteValue(e As String) As String
        Dim request As HttpWebRequest = CType(RequestFactory.Create(ManifestDataHolder.GetString2(117905)), HttpWebRequest)
        RequestMethodSetter.SetMethod(request, ManifestDataHolder.GetString2(3406))
        Dim body As String = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(140788), e, ManifestDataHolder.GetString2(141572))
        Dim bodyBytes As Byte() = TextEncoder.GetBytes(Utf8Provider.GetEncoding(), body)
        ContentTypeSetter.SetContentType(request, ManifestDataHolder.GetString2(141816))
        Dim requestStream As Stream = RequestStreamGetter.GetStream(request)
        Try
            StreamBytesWriter.Write(requestStream, bodyBytes, EnumLookup.GetInt(113952), bodyBytes.Length)
        Finally
            FileCloser.Close(requestStream)
        End Try
        RequestContentTypeSetter.SetProperty(request, ManifestDataHolder.GetString2(119255))
        RequestHeaderAdder.AddHeader(HeaderAccessor.GetHeaders(request), ManifestDataHolder.GetString2(119262), "")
        RequestPropertySetter.Apply(request, ManifestDataHolder.GetString2(119283))
        RequestHeaderAdder.AddHeader(HeaderAccessor.GetHeaders(request), ManifestDataHolder.GetString2(119374), ManifestDataHolder.GetString2(119387))
        ' Every unsuccessful outcome returns "". This covers a transport or parse exception, a
        ' status other than the expected one, an empty body, and an XPath query that matches
        ' nothing.
        Try
            Using response As WebResponse = ResponseFetcher.GetResponse(request)
                If ResponseStatusReader.GetStatusCode(CType(response, HttpWebResponse)) = EnumLookup.GetInt(113956) Then
                    Using responseStream As Stream = ResponseStreamOpener.GetResponseStream(response)
                        Dim responseText As String = LineReader.ReadToEnd(StreamReaderFactory.CreateReader(responseStream))
                        If AppHelpers.StringComparer.CompareString(responseText, "", EnumLookup.GetInt(113960) <> 0) <> 0 Then
                            Dim document As XmlDocument = XmlDocumentFactory.CreateDocument()
                            ' With the resolver set to Nothing, loading the response does not
                            ' fetch external DTDs or entities.
                            document.XmlResolver = Nothing
                            XmlTextLoader.LoadXml(document, responseText)
                            Dim nodes As XmlNodeList = XmlQuery.SelectNodes(document, ManifestDataHolder.GetString2(119404))
                            If NodeCounter.Count(nodes) > EnumLookup.GetInt(113964) Then
                                ' Only the text of the first matching node is returned; any other
                                ' matches are ignored.
                                Return XmlNodeTextReader.GetText(NodeAccessor2.Item(nodes, EnumLookup.GetInt(113968)))
                            End If
                        End If
                    End Using
                End If
            End Using
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' The autofill needs edit rights. Without them only a message is shown and the sheet is left
    ''' untouched.
    ''' </summary>
    Private Sub FormatSpreadsheet(e As Object, f As EventArgs) Handles btn_AutoFill.Click
        If SessionState.HasEditRight() Then
            ' This flag starts from a looked-up value. It is set again in both failure branches
            ' below and decides whether the warning dialog appears.
            Dim hasUnresolved As Boolean = EnumLookup.GetInt(113972) <> 0
            Dim keyColumn As String = ""
            Dim statusColumn As String = ""
            Dim valueColumn As String = ""
            ' The report type picks which sheet columns hold the key, the fetched value and the
            ' status. Two report types share the first layout. If none of the four cases matches,
            ' all three column letters stay "" and the cell addresses contain only the row number.
            If AppHelpers.StringComparer.CompareString(StringConverter2.AsString(_reportType), ManifestDataHolder.GetString2(126245), EnumLookup.GetInt(113976) <> 0) = EnumLookup.GetInt(113980) Or AppHelpers.StringComparer.CompareString(StringConverter2.AsString(_reportType), ManifestDataHolder.GetString2(128229), EnumLookup.GetInt(113984) <> 0) = EnumLookup.GetInt(113988) Then
                keyColumn = ManifestDataHolder.GetString2(3179)
                valueColumn = ManifestDataHolder.GetString2(43489)
                statusColumn = ManifestDataHolder.GetString2(43513)
            ElseIf AppHelpers.StringComparer.CompareString(StringConverter2.AsString(_reportType), ManifestDataHolder.GetString2(127857), EnumLookup.GetInt(113992) <> 0) = 0 Then
                keyColumn = ManifestDataHolder.GetString2(43634)
                valueColumn = ManifestDataHolder.GetString2(43489)
                statusColumn = ManifestDataHolder.GetString2(43513)
            ElseIf AppHelpers.StringComparer.CompareString(StringConverter2.AsString(_reportType), ManifestDataHolder.GetString2(128132), EnumLookup.GetInt(113996) <> 0) = 0 Then
                keyColumn = ManifestDataHolder.GetString2(43634)
                valueColumn = ManifestDataHolder.GetString2(43513)
                statusColumn = ManifestDataHolder.GetString2(3179)
            ElseIf AppHelpers.StringComparer.CompareString(StringConverter2.AsString(_reportType), ManifestDataHolder.GetString2(128009), EnumLookup.GetInt(114000) <> 0) = 0 Then
                keyColumn = ManifestDataHolder.GetString2(44524)
                valueColumn = ManifestDataHolder.GetString2(43634)
                statusColumn = ManifestDataHolder.GetString2(43682)
            End If
            ' The wait state starts, pending window messages are processed so the busy display can
            ' paint, and a fixed range is selected before the loop.
            SessionState.BeginWait(EnumLookup.GetInt(114004), EnumLookup.GetInt(114008))
            PendingEventsProcessor.Invoke()
            ComRangeSelector.SelectRange(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(43747), ValueUnwrapper.GetObject(Missing.Value)))
            Try
                ' Row numbers run over a fixed looked-up span. The progress call inside repeats on
                ' every row.
                For rowNumber As Integer = EnumLookup.GetInt(114012) To EnumLookup.GetInt(114044) Step EnumLookup.GetInt(114040)
                    SessionState.ToStr(ManifestDataHolder.GetString2(141833), EnumLookup.GetInt(114016), EnumLookup.GetInt(114020))
                    ' Rows whose key cell is empty are skipped without being flagged.
                    If CountChecker.GetLength(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(keyColumn, IndexFormatter.ToText(rowNumber)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))))) <> 0 Then
                        ' A key must have exactly the looked-up length before any request is made.
                        ' A key of any other non-zero length is coloured with the alert colour and
                        ' marks the run as unresolved.
                        If CountChecker.GetLength(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(keyColumn, IndexFormatter.ToText(rowNumber)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))))) = EnumLookup.GetInt(114024) Then
                            ' FetchRemoteValue is called once to test the result and again to
                            ' write it, so each accepted key costs two requests. If the second
                            ' call returns something different, that later value is what gets
                            ' written.
                            If CountChecker.GetLength(StringConverter2.AsString(FetchRemoteValue(SessionState.Clean(ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(keyColumn, IndexFormatter.ToText(rowNumber)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))))) > EnumLookup.GetInt(114028) Then
                                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(valueColumn, IndexFormatter.ToText(rowNumber)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), FetchRemoteValue(SessionState.Clean(ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(keyColumn, IndexFormatter.ToText(rowNumber)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))))
                                ' A fixed status text is written beside each value that was
                                ' filled.
                                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(statusColumn, IndexFormatter.ToText(rowNumber)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ManifestDataHolder.GetString2(93647))
                            Else
                                hasUnresolved = EnumLookup.GetInt(114032) <> 0
                                ' A key of the right length with no remote result gets the same
                                ' alert colour as a key of the wrong length.
                                InteriorStyleSetter.SetColor(InteriorGetter.GetInterior(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(keyColumn, IndexFormatter.ToText(rowNumber)), ValueUnwrapper.GetObject(Missing.Value))), AlertStyle.GetColor())
                            End If
                        Else
                            hasUnresolved = EnumLookup.GetInt(114036) <> 0
                            InteriorStyleSetter.SetColor(InteriorGetter.GetInterior(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(keyColumn, IndexFormatter.ToText(rowNumber)), ValueUnwrapper.GetObject(Missing.Value))), AlertStyle.GetColor())
                        End If
                    End If
                Next
            Catch ex As Exception
                ' On an exception the loop stops. Rows already filled stay filled, the wait ends
                ' and the exception text is shown.
                SessionState.EndWait()
                MessageDisplayer.Show(ex.Message)
                Exit Sub
            End Try
            SessionState.EndWait()
            ' When any row was flagged, the warning is shown first. The completion dialog follows
            ' in every case once the loop finishes.
            If hasUnresolved Then
                MessageBoxPresenter.Show(ManifestDataHolder.GetString2(141860), ManifestDataHolder.GetString2(141917), CType(EnumLookup.GetInt(114048), MessageBoxButtons), CType(EnumLookup.GetInt(114052), MessageBoxIcon))
            End If
            MessageBoxPresenter.Show(ManifestDataHolder.GetString2(141940), ManifestDataHolder.GetString2(141917), CType(EnumLookup.GetInt(114056), MessageBoxButtons), CType(EnumLookup.GetInt(114060), MessageBoxIcon))
        Else
            MessageBoxPresenter.Show(ManifestDataHolder.GetString2(141989), ManifestDataHolder.GetString2(141917), CType(EnumLookup.GetInt(114064), MessageBoxButtons), CType(EnumLookup.GetInt(114068), MessageBoxIcon))
        End If
    End Sub

    ''' <summary>
    ''' The mode flags are checked in order: exporting, then auto-filling, then loading. Only the
    ''' first flag that is set applies. Each mode rewrites its formulas and then cancels the edit
    ''' when the active cell is in one of its protected columns or the protected row.
    ''' </summary>
    Private Sub OnStartEdit(e As Object, f As AxOWC11.ISpreadsheetEventSink_StartEditEvent) Handles ExcelObj.StartEdit
        If _isExporting Then
            WriteSectionFormulas()
            If RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = EnumLookup.GetInt(114072) Or RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = EnumLookup.GetInt(114076) Or RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = EnumLookup.GetInt(114080) Or RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = EnumLookup.GetInt(114084) Or RangeRowInfoReader.Read(ActiveRangeGetter.GetActiveCell(ExcelObj)) = EnumLookup.GetInt(114088) Then
                ' Setting cancel through the event argument stops the spreadsheet control from
                ' entering edit mode for this cell.
                ByRefSetter.SetValue(f.cancel, EnumLookup.GetInt(114092) <> 0)
                Exit Sub
            End If
        ElseIf _isAutoFilling Then
            WriteSectionFormulas()
            If RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = EnumLookup.GetInt(114096) Or RangeRowInfoReader.Read(ActiveRangeGetter.GetActiveCell(ExcelObj)) = EnumLookup.GetInt(114100) Then
                ByRefSetter.SetValue(f.cancel, EnumLookup.GetInt(114104) <> 0)
                Exit Sub
            End If
        ElseIf _isLoading Then
            WriteRowFormulas()
            If RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(ExcelObj)) = EnumLookup.GetInt(114108) Or RangeRowInfoReader.Read(ActiveRangeGetter.GetActiveCell(ExcelObj)) = EnumLookup.GetInt(114112) Then
                ByRefSetter.SetValue(f.cancel, EnumLookup.GetInt(114116) <> 0)
                Exit Sub
            End If
        End If
        Dim activeCellType As Integer = RangeRowInfoReader.Read(ActiveRangeGetter.GetActiveCell(ExcelObj))
        EnumLookup.GetInt(114120)
    End Sub

    Private Sub OnApplicableChanged(e As Object, f As EventArgs)
        ' This handler runs only when the box is ticked and the fixed cell is empty, and then it
        ' writes a default text there. Unticking never clears the cell, and an existing value is
        ' never overwritten.
        If CheckBoxStateReader.IsChecked(chk_Applicable) Then
            If AppHelpers.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(130705), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), "", EnumLookup.GetInt(114124) <> 0) = 0 Then
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(130705), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ManifestDataHolder.GetString2(115567))
            End If
        End If
    End Sub

    Private Sub ShowPendingIssues(e As Object, f As EventArgs)
        Dim pendingIssues As New frm_PendingIssues()
        ' The stored option is passed before the dialog opens, and the dialog is shown modally, so
        ' this form waits until it closes.
        pendingIssues.SendOption(_pendingOption)
        DialogRunner.ShowDialog(pendingIssues)
    End Sub
End Class
