' Loads report data from a remote server into form-level datasets and two worksheets, ExcelObj and
' AxSpreadsheet1, then recolours or underlines cells based on what was loaded. OnFormLoad2 drives
' the load: LoadSheetData opens a new RemoteServer, fills LookupData, and picks a number format
' from a scheme query. It then calls LoadDataTable, FillExcelSheet and LoadSecondaryDataSet in
' that order. _remoteServer2, LookupData, AssetData and _exportData are fields shared by these
' methods: LoadInitialDataSet and LoadSheetData replace _remoteServer2 before querying, while
' LoadRemoteData and LoadSecondaryDataSet use whatever server they are handed. The row-scanning
' routines read ExcelObj cells by column key plus row number, test them with IsSeparatedCodeList,
' and recolour cells through ApplyUnderline before showing a summary message.
Imports System.Reflection
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class Frm_TangibleAsstets
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marks cells whose composed lookup key finds a rate. For each column offset x and row y it
    ''' builds a key from the period label, the chosen settings value and the row's first-column
    ''' cell, then asks FindRateValue for a match. A non-empty answer underlines and recolours the
    ''' cell at the offset column for x. One Try wraps both loops, so an exception at any cell, such
    ''' as a label that splits into too few parts for the indexes below, is logged, Recover is
    ''' called, and all remaining cells are skipped.
    ''' </summary>
    Private Sub ApplyCellFormatting()
        Try
            Dim colToUnlock As Integer
            ' Original goes into the key when the combo is blank or already shows the default
            ' text, and Current is used for any other text. Blank text is also replaced with that
            ' default, so later reads of WebCombo1 see it instead of an empty string.
            If AppHelpers.StringComparer.CompareString(AppHelpers.ComboSelection.GetText(WebCombo1), "", AppHelpers.EnumLookup.GetInt(44128) <> 0) = 0 Then
                AppHelpers.ComboTextAssigner.SetText(WebCombo1, AppHelpers.ManifestDataHolder.GetString2(25800))
                colToUnlock = AppHelpers.CodeConverter.ToInteger(AppHelpers.AppSettings.Original)
            ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.ComboSelection.GetText(WebCombo1), AppHelpers.ManifestDataHolder.GetString2(25800), AppHelpers.EnumLookup.GetInt(44132) <> 0) = 0 Then
                colToUnlock = AppHelpers.CodeConverter.ToInteger(AppHelpers.AppSettings.Original)
            Else
                colToUnlock = AppHelpers.CodeConverter.ToInteger(AppHelpers.AppSettings.Current)
            End If
            ' VB evaluates the To and Step expressions once at loop entry, so the bound is the
            ' used-range column count as it stood then. The check inside also caps x, so the
            ' effective end is the smaller of the two. For example, with 40 used columns and a cap
            ' of 10, x stops after 10.
            For x As Integer = AppHelpers.EnumLookup.GetInt(44136) To AppHelpers.RangeItemCounter.ToCount(AppHelpers.ColumnsAccessor.GetColumns(AppHelpers.UsedRangeProvider.GetUsedRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)))) Step AppHelpers.EnumLookup.GetInt(44232)
                If x > AppHelpers.EnumLookup.GetInt(44140) Then
                    Exit For
                End If
                ' Rows run between two lookup-supplied bounds. The test below ends the walk at the
                ' first row whose first-column cell is empty after Clean, so rows after a gap are
                ' never reached for this x.
                For y As Integer = AppHelpers.EnumLookup.GetInt(44144) To AppHelpers.EnumLookup.GetInt(44228) Step AppHelpers.EnumLookup.GetInt(44224)
                    If AppHelpers.StringComparer.CompareString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(y)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))), "", AppHelpers.EnumLookup.GetInt(44148) <> 0) = 0 Then
                        ' This leaves only the row loop; the outer loop continues with the next x.
                        Exit For
                    End If
                    Dim periodLabel As String = GetPeriodLabel(x)
                    ' The separator array holds the one string the period label is split on. The
                    ' parts produced supply two pieces of the key.
                    Dim separators(AppHelpers.EnumLookup.GetInt(44152) - 1) As String
                    separators(AppHelpers.EnumLookup.GetInt(44156)) = AppHelpers.ManifestDataHolder.GetString2(12799)
                    Dim ss() As String = AppHelpers.StringSplitter.Split(periodLabel, separators, CType(AppHelpers.EnumLookup.GetInt(44160), StringSplitOptions))
                    ' An empty split result also leaves only the row loop, skipping the remaining
                    ' rows for this column rather than the whole method.
                    If ss.Length = 0 Then
                        Exit For
                    End If
                    ' The key is assembled positionally from eight filled slots: two parts of the
                    ' split label, the separator, colToUnlock as text, a delimiter used twice, the
                    ' cell value through ReadSplitValue, and a closing string. Each slot's
                    ' position comes from EnumLookup, so the order in the joined key follows those
                    ' indexes, not the order of these lines.
                    Dim sss(AppHelpers.EnumLookup.GetInt(44164) - 1) As String
                    sss(AppHelpers.EnumLookup.GetInt(44168)) = ss(AppHelpers.EnumLookup.GetInt(44172))
                    sss(AppHelpers.EnumLookup.GetInt(44176)) = AppHelpers.ManifestDataHolder.GetString2(12799)
                    sss(AppHelpers.EnumLookup.GetInt(44180)) = AppHelpers.IndexFormatter.ToText(colToUnlock)
                    sss(AppHelpers.EnumLookup.GetInt(44184)) = AppHelpers.ManifestDataHolder.GetString2(59025)
                    sss(AppHelpers.EnumLookup.GetInt(44188)) = ss(AppHelpers.EnumLookup.GetInt(44192))
                    sss(AppHelpers.EnumLookup.GetInt(44196)) = AppHelpers.ManifestDataHolder.GetString2(59025)
                    ' The first-column cell of row y is read a second time here and cleaned the
                    ' same way as in the emptiness test above. ReadSplitValue then reduces it to
                    ' the piece placed in the key.
                    sss(AppHelpers.EnumLookup.GetInt(44200)) = ReadSplitValue(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(y)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))))
                    sss(AppHelpers.EnumLookup.GetInt(44204)) = AppHelpers.ManifestDataHolder.GetString2(67117)
                    ' Joining the slots gives the single string FindRateValue searches for; a
                    ' change in any piece produces a different key and can turn a hit into a miss.
                    Dim str As String = AppHelpers.ArrayJoiner.JoinValues(sss)
                    ' Only a non-empty FindRateValue result touches the cell. An empty result
                    ' leaves its formatting as it was, so this method never removes underline or
                    ' colour applied on an earlier run.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(FindRateValue(str)), "", AppHelpers.EnumLookup.GetInt(44208) <> 0) <> 0 Then
                        ' The target column is a base offset from EnumLookup plus x, turned into a
                        ' column letter and paired with row y. Each step of x therefore maps to
                        ' one sheet column shifted by that offset.
                        AppHelpers.UnderlineSetter.SetUnderline(AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToColumn(AppHelpers.EnumLookup.GetInt(44212) + x)), AppHelpers.IndexFormatter.ToText(y)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value))), CType(AppHelpers.EnumLookup.GetInt(44216), OWC11.XlUnderlineStyle))
                        ' The font is fetched again for the colour step, with its column offset
                        ' taken from its own lookup key.
                        Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToColumn(AppHelpers.EnumLookup.GetInt(44220) + x)), AppHelpers.IndexFormatter.ToText(y)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))
                        ' LinkColorProvider supplies the colour that FontApplier writes onto the
                        ' same font after the underline is set.
                        Dim fontColor As Object = AppHelpers.LinkColorProvider.GetColor()
                        AppHelpers.FontApplier.ApplyColor(cellFont, fontColor)
                    End If
                Next
            Next
        Catch ex As Exception
            ' The failure path used throughout this file is log then Recover, so no exception
            ' leaves this method.
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Sets Button2's enabled state from the record query. The server is queried only when
    ''' WebCombo1's selected index equals one lookup value; any other index sets Button2 from a
    ''' separate flag without contacting the server. On the query path, the state depends on whether
    ''' _exportData has more tables than one threshold and whether the table checked has more rows
    ''' than another.
    ''' </summary>
    Private Sub UpdateRecordButton()
        If AppHelpers.ComboSelectedIndexReader.GetSelectedIndex(WebCombo1) = AppHelpers.EnumLookup.GetInt(44236) Then
            Try
                ' _exportData is reset before anything else, so a failure in building the
                ' statement or connecting cannot leave an earlier call's results behind for the
                ' table checks below.
                _exportData = AppHelpers.DataSetFactory.Create()
                ' The statement is built by joining five pieces: three fixed texts, the current
                ' user name and the Current setting, placed at slot positions from EnumLookup.
                Dim sqls(AppHelpers.EnumLookup.GetInt(44240) - 1) As String
                sqls(AppHelpers.EnumLookup.GetInt(44244)) = AppHelpers.ManifestDataHolder.GetString2(57823)
                sqls(AppHelpers.EnumLookup.GetInt(44248)) = AppHelpers.AppPaths2.GetUserName()
                sqls(AppHelpers.EnumLookup.GetInt(44252)) = AppHelpers.ManifestDataHolder.GetString2(58025)
                sqls(AppHelpers.EnumLookup.GetInt(44256)) = AppHelpers.AppSettings.Current
                sqls(AppHelpers.EnumLookup.GetInt(44260)) = AppHelpers.ManifestDataHolder.GetString2(58046)
                Dim strsql As String = AppHelpers.ArrayJoiner.JoinValues(sqls)
                ' connlisting starts empty, goes to InitialiseConn, and is then the connection
                ' argument for GetDataSet below. The other loaders pass AppSettings.Connection
                ' there instead.
                Dim connlisting As String = ""
                ' FilterBuilder3 combines the built statement with the company id and a fixed
                ' string before connecting. This uses _remoteServer2 as it stands, so the field
                ' must already hold a server when this method runs.
                _remoteServer2.InitialiseConn(connlisting, AppHelpers.FilterBuilder3.BuildFilter(strsql, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetUserName(), AppHelpers.EnumLookup.GetInt(44264))
                Try
                    ' This is the same report query, keyed by ReportName, that the other loaders
                    ' use to fill LookupData.
                    Dim sql As String = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45172), ReportName, AppHelpers.ManifestDataHolder.GetString2(58051))
                    _exportData = AppHelpers.DataSetFactory.Create()
                    ' _exportData is reset a second time right before the fetch, so only this
                    ' query's result is in it when the checks below run.
                    _remoteServer2.GetDataSet(connlisting, sql, AppHelpers.AppSettings.ConnectionStatus, _exportData, ReportName)
                Catch ex As Exception
                    ' An inner failure logs, resets _exportData and calls Recover. Control then
                    ' falls through to the button checks, which read the reset dataset.
                    AppHelpers.ErrorLogger.LogException(ex)
                    _exportData = AppHelpers.DataSetFactory.Create()
                    AppHelpers.ErrorHandler.Recover()
                End Try
            Catch ex As Exception
                ' The outer handler covers statement building and connection setup, with the same
                ' reset, so the checks after End Try always read a dataset from this call.
                AppHelpers.ErrorLogger.LogException(ex)
                _exportData = AppHelpers.DataSetFactory.Create()
                AppHelpers.ErrorHandler.Recover()
            End Try
            ' These checks sit outside both Try blocks, so an exception thrown while reading
            ' tables or rows here goes to the caller.
            If AppHelpers.RowCounter.CountTables(AppHelpers.DataSetAccessor.GetTables(_exportData)) > AppHelpers.EnumLookup.GetInt(44268) Then
                If AppHelpers.RowCounter.CountRows(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_exportData), AppHelpers.EnumLookup.GetInt(44272)))) > AppHelpers.EnumLookup.GetInt(44276) Then
                    AppHelpers.VisibilitySetter.SetEnabled(Button2, AppHelpers.EnumLookup.GetInt(44280) <> 0)
                Else
                    AppHelpers.VisibilitySetter.SetEnabled(Button2, AppHelpers.EnumLookup.GetInt(44284) <> 0)
                End If
            Else
                AppHelpers.VisibilitySetter.SetEnabled(Button2, AppHelpers.EnumLookup.GetInt(44288) <> 0)
            End If
        Else
            ' Any other selected index skips the server entirely and applies its own enabled flag.
            AppHelpers.VisibilitySetter.SetEnabled(Button2, AppHelpers.EnumLookup.GetInt(44292) <> 0)
        End If
    End Sub

    ''' <summary>
    ''' Prepares the record button, then opens a new RemoteServer and fills LookupData with the
    ''' report query. UpdateRecordButton runs before _remoteServer2 is replaced here, so it works
    ''' with whichever server the field held at that moment.
    ''' </summary>
    Private Sub LoadInitialDataSet()
        UpdateRecordButton()
        Dim con As String = AppHelpers.AppSettings.LogPath
        ' A new RemoteServer replaces the previous instance held in _remoteServer2.
        _remoteServer2 = New RemoteClass.RemoteServer
        ' The connection call is outside the Try, so a failure while connecting is not handled by
        ' this method.
        _remoteServer2.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetUserName(), AppHelpers.EnumLookup.GetInt(44296))
        Try
            ' LookupData is reset inside the Try before the fetch, so a failed query leaves it as
            ' the new dataset instead of an older result.
            LookupData = AppHelpers.DataSetFactory.Create()
            Dim sql As String = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45172), ReportName, AppHelpers.ManifestDataHolder.GetString2(58051))
            _remoteServer2.GetDataSet(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, LookupData, ReportName)
        Catch ex As Exception
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Main load sequence. It fills LookupData, reads a year value from a scheme query to choose
    ''' number formats for both worksheets, then hands off to LoadDataTable, FillExcelSheet and
    ''' LoadSecondaryDataSet. Unlike LoadInitialDataSet, it passes the existing LookupData to
    ''' GetDataSet without resetting it first.
    ''' </summary>
    Private Sub LoadSheetData()
        Dim con As String = AppHelpers.AppSettings.LogPath
        _remoteServer2 = New RemoteClass.RemoteServer
        ' InitialiseConn runs outside the Try, so a connection failure here is not handled by this
        ' method's message box.
        _remoteServer2.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetUserName(), AppHelpers.EnumLookup.GetInt(44300))
        Try
            Dim sql As String = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45172), ReportName, AppHelpers.ManifestDataHolder.GetString2(58051))
            _remoteServer2.GetDataSet(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, LookupData, ReportName)
            ' The second query fills its own local dataset under a separate table name. One row of
            ' it supplies the year.
            sql = AppHelpers.ManifestDataHolder.GetString2(58140)
            Dim dsrptscheme As DataSet = AppHelpers.DataSetFactory.Create()
            _remoteServer2.GetDataSet(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, dsrptscheme, AppHelpers.ManifestDataHolder.GetString2(58217))
            ' _currentYear comes from one named column of a row chosen by table and row index. It
            ' passes through KeyConverter, NumberConverter and IntegerConverter, then CInt. A
            ' missing table or row throws, which lands in the Catch below and shows the error to
            ' the user.
            _currentYear = CInt(AppHelpers.IntegerConverter.ToNumber(AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.DataRowAccessor.GetRow(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(dsrptscheme), AppHelpers.EnumLookup.GetInt(44304))), AppHelpers.EnumLookup.GetInt(44308)), AppHelpers.ManifestDataHolder.GetString2(58238))))))
            ' When Original equals a fixed string, the format depends on whether _currentYear
            ' matches either of two lookup values; in every other case the second format is used.
            ' Both worksheets receive the same format string in each branch, so they always share
            ' one format.
            If AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.Original, AppHelpers.ManifestDataHolder.GetString2(42025), AppHelpers.EnumLookup.GetInt(44312) <> 0) = 0 Then
                If _currentYear = AppHelpers.EnumLookup.GetInt(44316) Or _currentYear = AppHelpers.EnumLookup.GetInt(44320) Then
                    AppHelpers.NumberFormatSetter.SetNumberFormat(AppHelpers.SheetCellsGetter.GetCells(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), AppHelpers.ManifestDataHolder.GetString2(58269))
                    AppHelpers.NumberFormatSetter.SetNumberFormat(AppHelpers.SheetCellsGetter.GetCells(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1)), AppHelpers.ManifestDataHolder.GetString2(58269))
                Else
                    AppHelpers.NumberFormatSetter.SetNumberFormat(AppHelpers.SheetCellsGetter.GetCells(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), AppHelpers.ManifestDataHolder.GetString2(58274))
                    AppHelpers.NumberFormatSetter.SetNumberFormat(AppHelpers.SheetCellsGetter.GetCells(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1)), AppHelpers.ManifestDataHolder.GetString2(58274))
                End If
            Else
                AppHelpers.NumberFormatSetter.SetNumberFormat(AppHelpers.SheetCellsGetter.GetCells(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), AppHelpers.ManifestDataHolder.GetString2(58274))
                AppHelpers.NumberFormatSetter.SetNumberFormat(AppHelpers.SheetCellsGetter.GetCells(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1)), AppHelpers.ManifestDataHolder.GetString2(58274))
            End If
            ' LoadDataTable runs before the LookupData check. FillExcelSheet and
            ' LoadSecondaryDataSet run only when LookupData is not Nothing, and they reuse the
            ' server opened above.
            LoadDataTable()
            If LookupData IsNot Nothing Then
                FillExcelSheet()
                LoadSecondaryDataSet(_remoteServer2)
            End If
        Catch ex As Exception
            AppHelpers.ErrorLogger.LogException(ex)
            ' Unlike the other loaders, a failure here is also shown to the user with the
            ' exception's formatted message before Recover is called.
            Dim msg As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.ExceptionFormatter.FormatMessage(ex), CType(AppHelpers.EnumLookup.GetInt(44324), MsgBoxStyle), Nothing)
            AppHelpers.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Queries the report's values, renames the result table, and adds it to _assetDataSet2. It
    ''' then writes twelve values from one row of the result into fixed cells on AxSpreadsheet1,
    ''' each passed through ComputeAdjustedValue.
    ''' </summary>
    Private Sub LoadRemoteData(ByVal objremoteserver As RemoteClass.RemoteServer)
        Try
            Dim sqlselect As String = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45172), ReportName, AppHelpers.ManifestDataHolder.GetString2(58285))
            Dim exlds As DataSet = AppHelpers.DataSetFactory.Create()
            ' The query uses the server passed in and fills a local dataset, so repeated calls do
            ' not share results through a field.
            objremoteserver.GetDataSet(AppHelpers.AppSettings.Connection, sqlselect, AppHelpers.AppSettings.ConnectionStatus, exlds, ReportName)
            If exlds IsNot Nothing Then
                Dim row As DataRow
                Try
                    ' Renaming the table first lets the lookup by name on the next line find it.
                    ' That table is then passed through DataTableDuplicator.Copy and added to
                    ' _assetDataSet2.
                    AppHelpers.DataTableNameSetter.SetTableName(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(exlds), AppHelpers.EnumLookup.GetInt(44328)), AppHelpers.ManifestDataHolder.GetString2(58431))
                    AppHelpers.TableAdder.Add(AppHelpers.DataSetAccessor.GetTables(_assetDataSet2), AppHelpers.DataTableDuplicator.Copy(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(exlds), AppHelpers.ManifestDataHolder.GetString2(58431))))
                Catch ex As Exception
                    ' A failure in the rename or add is logged and recovered here, so the cell
                    ' writes below still run.
                    AppHelpers.ErrorLogger.LogException(ex)
                    AppHelpers.ErrorHandler.Recover()
                End Try
                ' This one row is the source for all twelve writes. If exlds lacks that table or
                ' row, this line throws and the outer Catch skips every write.
                row = AppHelpers.DataRowAccessor.GetRow(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(exlds), AppHelpers.EnumLookup.GetInt(44332))), AppHelpers.EnumLookup.GetInt(44336))
                ' Each write targets a column key and a lookup-supplied row number, and takes its
                ' value from a named column of the row. The same column keys are later scanned on
                ' ExcelObj by ColorAlertRows.
                AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(44340))), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(46634)))))
                AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(44344))), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(46671)))))
                AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43513), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(44348))), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(46756)))))
                AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(3179), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(44352))), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(46818)))))
                AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43634), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(44356))), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(46857)))))
                AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43682), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(44360))), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(46977)))))
                AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44524), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(44364))), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(47103)))))
                AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44527), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(44368))), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(47251)))))
                AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(3176), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(44372))), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(47652)))))
                AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44530), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(44376))), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(47625)))))
                AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44533), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(44380))), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(47685)))))
                AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44536), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(44384))), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(47778)))))
            End If
        Catch ex As Exception
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the asset dataset into a freshly reset AssetData. It picks between two query strings
    ''' by whether Original equals the same fixed string that LoadSheetData tests.
    ''' </summary>
    Private Sub LoadSecondaryDataSet(ByVal objremoteserver As RemoteClass.RemoteServer)
        Try
            AssetData = AppHelpers.DataSetFactory.Create()
            Dim str1 As String
            If AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.Original, AppHelpers.ManifestDataHolder.GetString2(42025), AppHelpers.EnumLookup.GetInt(44388) <> 0) = 0 Then
                str1 = AppHelpers.ManifestDataHolder.GetString2(58436)
            Else
                str1 = AppHelpers.ManifestDataHolder.GetString2(58487)
            End If
            ' The last argument gives the result a fixed table name instead of ReportName.
            objremoteserver.GetDataSet(AppHelpers.AppSettings.Connection, str1, AppHelpers.AppSettings.ConnectionStatus, AssetData, AppHelpers.ManifestDataHolder.GetString2(45816))
        Catch ex As Exception
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Load order is data first, then FillReportHeaders and ResetStep with lookup-supplied
    ''' arguments, and finally FormatRowFonts.
    ''' </summary>
    Private Sub OnFormLoad2(ByVal sender As Object, ByVal e As EventArgs)
        LoadSheetData()
        FillReportHeaders(AppHelpers.EnumLookup.GetInt(44392))
        ResetStep(AppHelpers.EnumLookup.GetInt(44396))
        FormatRowFonts()
    End Sub

    ''' <summary>
    ''' Button1 handler. For each row in a lookup-bounded range whose first-column text is longer
    ''' than a threshold, it checks the eleven value columns and recolours each cell whose value is
    ''' not a separated code list. A completion message is shown at the end.
    ''' </summary>
    Private Sub ColorAlertRows(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' The bounds and step are evaluated once at loop entry, like any VB For loop.
        For xc As Integer = AppHelpers.EnumLookup.GetInt(44400) To AppHelpers.EnumLookup.GetInt(44416) Step AppHelpers.EnumLookup.GetInt(44412)
            ' The length test uses the first-column cell's text through RangeContentReader, while
            ' the checks below use each cell's value.
            If AppHelpers.CountChecker.Length(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))))) > AppHelpers.EnumLookup.GetInt(44404) Then
                If Not IsSeparatedCodeList(AppHelpers.StringConverter.ToText(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))) Then
                    ApplyUnderline(CType(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), Excel.Range))
                End If
                If Not IsSeparatedCodeList(AppHelpers.StringConverter.ToText(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43513), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))) Then
                    ApplyUnderline(CType(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43513), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), Excel.Range))
                End If
                If Not IsSeparatedCodeList(AppHelpers.StringConverter.ToText(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(3179), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))) Then
                    ApplyUnderline(CType(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(3179), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), Excel.Range))
                End If
                If Not IsSeparatedCodeList(AppHelpers.StringConverter.ToText(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43634), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))) Then
                    ApplyUnderline(CType(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43634), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), Excel.Range))
                End If
                If Not IsSeparatedCodeList(AppHelpers.StringConverter.ToText(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43682), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))) Then
                    ApplyUnderline(CType(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43682), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), Excel.Range))
                End If
                If Not IsSeparatedCodeList(AppHelpers.StringConverter.ToText(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44524), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))) Then
                    ApplyUnderline(CType(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44524), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), Excel.Range))
                End If
                If Not IsSeparatedCodeList(AppHelpers.StringConverter.ToText(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44527), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))) Then
                    ApplyUnderline(CType(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44527), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), Excel.Range))
                End If
                If Not IsSeparatedCodeList(AppHelpers.StringConverter.ToText(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(3176), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))) Then
                    ApplyUnderline(CType(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(3176), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), Excel.Range))
                End If
                If Not IsSeparatedCodeList(AppHelpers.StringConverter.ToText(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44530), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))) Then
                    ApplyUnderline(CType(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44530), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), Excel.Range))
                End If
                If Not IsSeparatedCodeList(AppHelpers.StringConverter.ToText(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44533), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))) Then
                    ApplyUnderline(CType(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44533), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), Excel.Range))
                End If
                If Not IsSeparatedCodeList(AppHelpers.StringConverter.ToText(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44536), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))) Then
                    ApplyUnderline(CType(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44536), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), Excel.Range))
                End If
                ' Adding to xc inside the body advances the For counter on top of Step, so a
                ' matched row also skips the rows covered by this extra amount. For example, with
                ' Step 1 and an extra 1, a match at row 5 makes row 7 the next one checked.
                xc = xc + AppHelpers.EnumLookup.GetInt(44408)
            End If
        Next
        ' Shown once after the scan, whether or not any cell changed.
        Dim msg As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.ManifestDataHolder.GetString2(58544), CType(AppHelpers.EnumLookup.GetInt(44420), MsgBoxStyle), Nothing)
    End Sub

    ''' <summary>
    ''' Sets the cell's font colour to the AlertStyle colour converted by ColorFactory5. No
    ''' underline style is set here.
    ''' </summary>
    Private Sub ApplyUnderline(ByVal cell As Excel.Range)
        cell.Font.Color = AppHelpers.ColorFactory5.FromColor(AppHelpers.AlertStyle.GetColor())
    End Sub

    ''' <summary>
    ''' Scans the same row range as MarkBlankRows, but with no extra advance of xc, so every row in
    ''' the range is visited. For rows passing the length test, a first-column value that is not a
    ''' separated code list recolours the second column. Otherwise the second column's text, with a
    ''' fixed substring removed, goes through NormalizeStatus and CodeConverter.
    ''' </summary>
    Private Sub ProcessSheetRows()
        For xc As Integer = AppHelpers.EnumLookup.GetInt(44424) To AppHelpers.EnumLookup.GetInt(44436) Step AppHelpers.EnumLookup.GetInt(44432)
            If AppHelpers.CountChecker.Length(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))))) > AppHelpers.EnumLookup.GetInt(44428) Then
                If Not IsSeparatedCodeList(AppHelpers.StringConverter.ToText(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))) Then
                    ' The code-list test reads the first column, but the recolour goes to the
                    ' second column of the same row.
                    ApplyUnderline(CType(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), Excel.Range))
                Else
                    Dim status As Integer = AppHelpers.CodeConverter.ToInteger(NormalizeStatus(AppHelpers.StringReplacer.Replace(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))), AppHelpers.ManifestDataHolder.GetString2(44521), "")))
                End If
            End If
        Next
        ' The summary message follows the full scan regardless of how many cells were recoloured.
        Dim msg As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.ManifestDataHolder.GetString2(58575), CType(AppHelpers.EnumLookup.GetInt(44440), MsgBoxStyle), Nothing)
    End Sub

    ''' <summary>
    ''' Recolours the second column of each qualifying row whose first-column value is not a
    ''' separated code list. It has no alternative branch, and it adds the extra advance to xc after
    ''' every row that passes the length test.
    ''' </summary>
    Private Sub MarkBlankRows()
        For xc As Integer = AppHelpers.EnumLookup.GetInt(44444) To AppHelpers.EnumLookup.GetInt(44460) Step AppHelpers.EnumLookup.GetInt(44456)
            If AppHelpers.CountChecker.Length(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))))) > AppHelpers.EnumLookup.GetInt(44448) Then
                ' As in ProcessSheetRows, the first column is tested and the second column
                ' receives the colour.
                If Not IsSeparatedCodeList(AppHelpers.StringConverter.ToText(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)))) Then
                    ApplyUnderline(CType(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexFormatter.ToText(xc)), AppHelpers.ValueUnwrapper.GetObject(Missing.Value)), Excel.Range))
                End If
                ' Like ColorAlertRows, this moves the loop counter beyond Step, so the rows right
                ' after a qualifying row are skipped.
                xc = xc + AppHelpers.EnumLookup.GetInt(44452)
            End If
        Next
        ' The summary message is shown once the loop ends.
        Dim msg As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.ManifestDataHolder.GetString2(58650), CType(AppHelpers.EnumLookup.GetInt(44464), MsgBoxStyle), Nothing)
    End Sub
End Class
