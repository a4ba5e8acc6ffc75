' Builds a report screen from data fetched through a remote server object and shown in two
' spreadsheet objects, ExcelObj and AxSpreadsheet1. OnFormLoad calls LoadWorkbookData, which
' connects, fills _depreciationTable, reads _pageIndex from a second query and sets number formats
' on both sheets. It then writes rows and loads lookup data into _assetDataSet. The other methods
' work on those sheets and on form controls: one family scans rows and colours cells whose text
' fails IsDelimitedNumbers, LayoutLabels arranges label pairs, and RefreshButtonState shows or
' hides Button2 from a separate query into _reportSet. The methods share _dataServer, and
' ConnectServer and LoadWorkbookData each replace it with a new instance before querying.
Imports System.Reflection
Imports Microsoft.Office.Interop.Excel
Imports App
Partial Public Class Frm_InTangibleAsstets
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decides whether Button2 is visible. When WebCombo1 holds the looked-up value, it opens its
    ''' own connection and fetches a report into _reportSet, then judges from the tables and rows
    ''' that came back. For any other combo value it skips the server and applies a fixed
    ''' visibility.
    ''' </summary>
    Private Sub RefreshButtonState()
        If ComboSelectedIndexReader.GetComboValue(WebCombo1) = EnumLookup.GetInt(32236) Then
            Try
                ' Starts from an empty set so _reportSet holds a usable object even if the
                ' connection setup below throws.
                _reportSet = DataSetFactory.Create()
                ' Declaring the upper bound as lookup minus one gives exactly that many elements;
                ' with a lookup of 5 the indices are 0 to 4. Each index filled below must fall in
                ' that range, or the outer Catch treats the attempt as no data.
                Dim dic(EnumLookup.GetInt(32240) - 1) As String
                dic(EnumLookup.GetInt(32244)) = ManifestDataHolder.GetString2(57823)
                dic(EnumLookup.GetInt(32248)) = AppPaths2.GetUserId()
                dic(EnumLookup.GetInt(32252)) = ManifestDataHolder.GetString2(58025)
                dic(EnumLookup.GetInt(32256)) = AppSettings.Current
                dic(EnumLookup.GetInt(32260)) = ManifestDataHolder.GetString2(58046)
                ' The five parts are joined into one parameter string and passed to FilterBuilder3
                ' with the company id to build the connection text for this query only.
                Dim sParam As String = ArrayJoiner.JoinValues(dic)

                Dim sRet As String = ""
                ' sRet starts empty and the same variable is passed on to GetDataSet below, so
                ' whatever InitialiseConn leaves in it becomes the connection argument for the
                ' fetch.
                _dataServer.InitialiseConn(sRet, FilterBuilder3.BuildFilter(sParam, AppSettings.CompanyId, ManifestDataHolder.GetString2(45517)), AppPaths2.GetUserId(), EnumLookup.GetInt(32264))
                Try
                    Dim usrParams As String = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(45172), _reportTitle, ManifestDataHolder.GetString2(58051))
                    ' Recreated just before the fetch so GetDataSet fills an empty set rather than
                    ' one left from earlier.
                    _reportSet = DataSetFactory.Create()

                    _dataServer.GetDataSet(sRet, usrParams, AppSettings.ConnectionStatus, _reportSet, _reportTitle)
                Catch ex As Exception
                    ' A failed fetch leaves an empty set behind instead of a partly filled one, so
                    ' the checks below see no tables.
                    _reportSet = DataSetFactory.Create()
                End Try
            Catch ex As Exception
                ' The same fallback covers failures while building parameters or initialising the
                ' connection.
                _reportSet = DataSetFactory.Create()
            End Try

            ' There are three outcomes: enough tables and enough rows in the looked-up table,
            ' enough tables but too few rows, or too few tables. Each applies its own looked-up
            ' visibility flag, turned into a Boolean by comparing it with zero.
            If RowCounter.Count(DataSetAccessor.GetTables(_reportSet)) > EnumLookup.GetInt(32268) Then
                If RowCountHelper.Count(RowCollectionProvider.GetRows(TableAccess.GetItem(DataSetAccessor.GetTables(_reportSet), EnumLookup.GetInt(32272)))) > EnumLookup.GetInt(32276) Then
                    VisibilitySetter.SetVisible(Button2, EnumLookup.GetInt(32280) <> 0)
                Else
                    VisibilitySetter.SetVisible(Button2, EnumLookup.GetInt(32284) <> 0)
                End If
            Else
                VisibilitySetter.SetVisible(Button2, EnumLookup.GetInt(32288) <> 0)
            End If
        Else
            ' Reached only when the combo is not at the target value. No server call is made on
            ' this path.
            VisibilitySetter.SetVisible(Button2, EnumLookup.GetInt(32292) <> 0)
        End If

    End Sub
    ''' <summary>
    ''' Refreshes Button2 and then opens a fresh server connection and loads the report into a new
    ''' _depreciationTable. Errors from the load are shown to the user and not rethrown, so callers
    ''' carry on afterwards.
    ''' </summary>
    Private Sub ConnectServer()
        ' Runs before _dataServer is replaced below, so RefreshButtonState uses whatever instance
        ' the field held when this method was entered. Its own Try blocks absorb any failure
        ' there.
        RefreshButtonState()

        Dim str = AppSettings.LogPath
        ' Each call creates a new server object and overwrites the field. Later methods that use
        ' _dataServer work with this instance.
        _dataServer = New RemoteClass.RemoteServer
        _dataServer.InitialiseConn(AppSettings.Connection, FilterBuilder3.BuildFilter(AppSettings.ConnectionString, AppSettings.CompanyId, ManifestDataHolder.GetString2(45517)), AppPaths2.GetUserId(), EnumLookup.GetInt(32296))

        Try
            ' This is where _depreciationTable gets a fresh object. LoadWorkbookData fills the
            ' existing one without creating it.
            _depreciationTable = DataSetFactory.Create()
            Dim usrParams As String = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(45172), _reportTitle, ManifestDataHolder.GetString2(58051))

            _dataServer.GetDataSet(AppSettings.Connection, usrParams, AppSettings.ConnectionStatus, _depreciationTable, _reportTitle)
        Catch ex As Exception
            ' The message box result is not used. The handler only reports the error so the form
            ' stays open.
            Dim Mss As MsgBoxResult = MsgBox(ExceptionFormatter.FormatMessage(ex), EnumLookup.GetInt(32324))
        End Try

    End Sub
    ''' <summary>
    ''' Main load path called from OnFormLoad. It connects, fills _depreciationTable, reads
    ''' _pageIndex from a second query and picks one number format for both sheets from it and
    ''' AppSettings.Original. It then calls LoadDataTable, and WriteExcelRows and LoadLookupData
    ''' when _depreciationTable is set. Any exception stops the remaining steps and is shown in a
    ''' message box.
    ''' </summary>
    Private Sub LoadWorkbookData()
        Dim st = AppSettings.LogPath
        _dataServer = New RemoteClass.RemoteServer
        _dataServer.InitialiseConn(AppSettings.Connection, FilterBuilder3.BuildFilter(AppSettings.ConnectionString, AppSettings.CompanyId, ManifestDataHolder.GetString2(45517)), AppPaths2.GetUserId(), EnumLookup.GetInt(32300))

        Try
            Dim usrParams As String = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(45172), _reportTitle, ManifestDataHolder.GetString2(58051))

            ' Fills whatever _depreciationTable currently refers to. This method does not create
            ' it, so it depends on ConnectServer or an earlier call having done so.
            _dataServer.GetDataSet(AppSettings.Connection, usrParams, AppSettings.ConnectionStatus, _depreciationTable, _reportTitle)
            ' The second query reuses the same connection but a fixed query string and its own
            ' target set, independent of _reportTitle.
            usrParams = ManifestDataHolder.GetString2(58140)
            Dim versionSet As DataSet = DataSetFactory.Create()
            _dataServer.GetDataSet(AppSettings.Connection, usrParams, AppSettings.ConnectionStatus, versionSet, ManifestDataHolder.GetString2(58217))

            ' _pageIndex comes from one field of one row at looked-up indices. The value is turned
            ' to text, formatted as a number, rounded and cast to Integer. If that table or row is
            ' missing, the exception jumps to the Catch and formatting, LoadDataTable and the
            ' writes are all skipped.
            _pageIndex = CInt(IntegerConverter.Round(NumberConverter.Format(KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetItem(DataSetAccessor.GetTables(versionSet), EnumLookup.GetInt(32304))), EnumLookup.GetInt(32308)), ManifestDataHolder.GetString2(58238))))))

            ' CompareString returns 0 when the strings match. The third argument is a text-compare
            ' flag taken from a lookup and compared with zero.
            If AppHelpers.StringComparer.CompareString(AppSettings.Original, ManifestDataHolder.GetString2(42025), EnumLookup.GetInt(32312) <> 0) = 0 Then

                ' The first format applies only when the Original test matches and _pageIndex
                ' equals one of the two looked-up values. Every other combination gets the second
                ' format.
                If _pageIndex = EnumLookup.GetInt(32316) Or _pageIndex = EnumLookup.GetInt(32320) Then
                    ' Both sheets receive the same format, so values copied between them display
                    ' alike.
                    NumberFormatSetter.SetNumberFormat(SheetCellsGetter.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestDataHolder.GetString2(58269))
                    NumberFormatSetter.SetNumberFormat(SheetCellsGetter.GetCells(SheetAccessor.GetWorksheet(AxSpreadsheet1)), ManifestDataHolder.GetString2(58269))

                Else
                    NumberFormatSetter.SetNumberFormat(SheetCellsGetter.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestDataHolder.GetString2(58274))
                    NumberFormatSetter.SetNumberFormat(SheetCellsGetter.GetCells(SheetAccessor.GetWorksheet(AxSpreadsheet1)), ManifestDataHolder.GetString2(58274))

                End If
            Else
                NumberFormatSetter.SetNumberFormat(SheetCellsGetter.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestDataHolder.GetString2(58274))
                NumberFormatSetter.SetNumberFormat(SheetCellsGetter.GetCells(SheetAccessor.GetWorksheet(AxSpreadsheet1)), ManifestDataHolder.GetString2(58274))

            End If

            ' LoadDataTable runs whether or not _depreciationTable is set. The row writing and
            ' lookup loading that follow need it to be present.
            LoadDataTable()
            If Not _depreciationTable Is Nothing Then
                WriteExcelRows()
                ' Passes the server initialised at the start of this method, so lookup data comes
                ' over the same connection as the report.
                LoadLookupData(_dataServer)
            End If
        Catch ex As Exception
            Dim Mss As MsgBoxResult = MsgBox(ExceptionFormatter.FormatMessage(ex), EnumLookup.GetInt(32324))
        End Try
    End Sub
    ''' <summary>
    ''' Fetches one more query for the report title and copies the returned table into
    ''' _assetDataSet2. It then writes twelve fields of a single row into fixed cells of
    ''' AxSpreadsheet1, each value passed through ParseCellAmount. Errors outside the inner Try are
    ''' shown in a message box.
    ''' </summary>
    Private Sub LoadAssetData(ByVal objRem As RemoteClass.RemoteServer)
        Try
            Dim qur As String = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(45172), _reportTitle, ManifestDataHolder.GetString2(58285))
            Dim ds1 As DataSet = DataSetFactory.Create()

            objRem.GetDataSet(AppSettings.Connection, qur, AppSettings.ConnectionStatus, ds1, _reportTitle)
            ' ds1 was just created, so this check only matters if GetDataSet replaces the
            ' reference it receives.
            If Not ds1 Is Nothing Then
                Dim lastRow As DataRow
                Try
                    ' Renames the table and adds a copy to _assetDataSet2. ADO.NET lets a
                    ' DataTable belong to only one DataSet, so the copy keeps ds1 intact. Any
                    ' failure here is swallowed so the cell writes below still run.
                    DataTableNameSetter.SetTableName(TableAccess.GetItem(DataSetAccessor.GetTables(ds1), EnumLookup.GetInt(32328)), ManifestDataHolder.GetString2(58431))
                    TableAdder.Add(DataSetAccessor.GetTables(_assetDataSet2), DataTableDuplicator.Copy(TableLookup.GetTable(DataSetAccessor.GetTables(ds1), ManifestDataHolder.GetString2(58431))))
                Catch ex As Exception
                End Try

                ' The row comes from looked-up table and row indices, not from a search. A missing
                ' table or row throws to the outer Catch before any cell is written.
                lastRow = DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetItem(DataSetAccessor.GetTables(ds1), EnumLookup.GetInt(32332))), EnumLookup.GetInt(32336))
                ' Each cell address joins a column string with the text of a row number. The
                ' column strings are the key column plus the eleven columns that
                ' HighlightEmptyCells checks. Only AxSpreadsheet1 is written here; ExcelObj is not
                ' touched.
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(EnumLookup.GetInt(32340))), Missing.Value), Missing.Value, ParseCellAmount(KeyConverter.ToKey(RowFieldReader.GetColumnValue(lastRow, ManifestDataHolder.GetString2(46634)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(EnumLookup.GetInt(32344))), Missing.Value), Missing.Value, ParseCellAmount(KeyConverter.ToKey(RowFieldReader.GetColumnValue(lastRow, ManifestDataHolder.GetString2(46671)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(EnumLookup.GetInt(32348))), Missing.Value), Missing.Value, ParseCellAmount(KeyConverter.ToKey(RowFieldReader.GetColumnValue(lastRow, ManifestDataHolder.GetString2(46756)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3179), IndexFormatter.ToText(EnumLookup.GetInt(32352))), Missing.Value), Missing.Value, ParseCellAmount(KeyConverter.ToKey(RowFieldReader.GetColumnValue(lastRow, ManifestDataHolder.GetString2(46818)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(EnumLookup.GetInt(32356))), Missing.Value), Missing.Value, ParseCellAmount(KeyConverter.ToKey(RowFieldReader.GetColumnValue(lastRow, ManifestDataHolder.GetString2(46857)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(EnumLookup.GetInt(32360))), Missing.Value), Missing.Value, ParseCellAmount(KeyConverter.ToKey(RowFieldReader.GetColumnValue(lastRow, ManifestDataHolder.GetString2(46977)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44524), IndexFormatter.ToText(EnumLookup.GetInt(32364))), Missing.Value), Missing.Value, ParseCellAmount(KeyConverter.ToKey(RowFieldReader.GetColumnValue(lastRow, ManifestDataHolder.GetString2(47103)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44527), IndexFormatter.ToText(EnumLookup.GetInt(32368))), Missing.Value), Missing.Value, ParseCellAmount(KeyConverter.ToKey(RowFieldReader.GetColumnValue(lastRow, ManifestDataHolder.GetString2(47251)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3176), IndexFormatter.ToText(EnumLookup.GetInt(32372))), Missing.Value), Missing.Value, ParseCellAmount(KeyConverter.ToKey(RowFieldReader.GetColumnValue(lastRow, ManifestDataHolder.GetString2(47652)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44530), IndexFormatter.ToText(EnumLookup.GetInt(32376))), Missing.Value), Missing.Value, ParseCellAmount(KeyConverter.ToKey(RowFieldReader.GetColumnValue(lastRow, ManifestDataHolder.GetString2(47625)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44533), IndexFormatter.ToText(EnumLookup.GetInt(32380))), Missing.Value), Missing.Value, ParseCellAmount(KeyConverter.ToKey(RowFieldReader.GetColumnValue(lastRow, ManifestDataHolder.GetString2(47685)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(EnumLookup.GetInt(32384))), Missing.Value), Missing.Value, ParseCellAmount(KeyConverter.ToKey(RowFieldReader.GetColumnValue(lastRow, ManifestDataHolder.GetString2(47778)))))
            End If

        Catch ex As Exception
            ' The error is reported, not rethrown, so a failed asset load does not stop the
            ' caller.
            Dim Mss As MsgBoxResult = MsgBox(ExceptionFormatter.FormatMessage(ex), EnumLookup.GetInt(32324))
        End Try
    End Sub
    ''' <summary>
    ''' Replaces _assetDataSet with a new set and fills it from one of two fixed queries. The choice
    ''' uses the same AppSettings.Original test as LoadWorkbookData, so both methods follow the same
    ''' mode.
    ''' </summary>
    Private Sub LoadLookupData(ByVal objRem As RemoteClass.RemoteServer)
        Try
            ' Recreated before the query, so data from an earlier call is discarded even if the
            ' query then fails.
            _assetDataSet = DataSetFactory.Create()
            Dim qur As String
            If AppHelpers.StringComparer.CompareString(AppSettings.Original, ManifestDataHolder.GetString2(42025), EnumLookup.GetInt(32388) <> 0) = 0 Then
                qur = ManifestDataHolder.GetString2(58436)
            Else
                qur = ManifestDataHolder.GetString2(58487)
            End If

            ' The last argument is a fixed table name from ManifestDataHolder, not _reportTitle,
            ' so these results are keyed separately from the report tables.
            objRem.GetDataSet(AppSettings.Connection, qur, AppSettings.ConnectionStatus, _assetDataSet, ManifestDataHolder.GetString2(45816))
        Catch ex As Exception
            Dim Mss As MsgBoxResult = MsgBox(ExceptionFormatter.FormatMessage(ex), EnumLookup.GetInt(32324))
        End Try
    End Sub

    ''' <summary>
    ''' Has the event-handler signature but no Handles clause here. When called, it loads data and
    ''' writes the sheets before FillFormulas, ResetGrid and FormatHeaderRows. Formulas and grid
    ''' formatting therefore act on cells that already hold the loaded values.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoadWorkbookData()
        FillFormulas(EnumLookup.GetInt(32392))
        ResetGrid(EnumLookup.GetInt(32396))
        FormatHeaderRows()

    End Sub

    ''' <summary>
    ''' On Button1 click, walks rows of ExcelObj. For each row whose key-column value is long
    ''' enough, it checks eleven columns one by one and gives the alert font colour to each cell
    ''' whose text fails IsDelimitedNumbers. A message box reports when the walk ends.
    ''' </summary>
    Private Sub HighlightEmptyCells(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim j As Integer
        ' Start, end and step all come from lookups. The loop body can also advance j, so the step
        ' is not the only thing moving it.
        For j = EnumLookup.GetInt(32400) To EnumLookup.GetInt(32416) Step EnumLookup.GetInt(32412)
            ' The key column's value is read as text and its length compared with a threshold.
            ' Rows at or below it are skipped entirely, with no extra advance of j.
            If CountChecker.GetLength(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(j)), Missing.Value))))) > EnumLookup.GetInt(32404) Then
                ' Each column is tested on its own, so a row can end up with any mix of coloured
                ' and uncoloured cells. A passing cell is left as it is and never recoloured back.
                If Not IsDelimitedNumbers(StringConverter.ToText(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(j)), Missing.Value), Missing.Value))) Then
                    ResetRangeFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(j)), Missing.Value))
                End If
                If Not IsDelimitedNumbers(StringConverter.ToText(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(j)), Missing.Value), Missing.Value))) Then
                    ResetRangeFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(j)), Missing.Value))
                End If
                If Not IsDelimitedNumbers(StringConverter.ToText(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3179), IndexFormatter.ToText(j)), Missing.Value), Missing.Value))) Then
                    ResetRangeFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3179), IndexFormatter.ToText(j)), Missing.Value))
                End If
                If Not IsDelimitedNumbers(StringConverter.ToText(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(j)), Missing.Value), Missing.Value))) Then
                    ResetRangeFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(j)), Missing.Value))
                End If
                If Not IsDelimitedNumbers(StringConverter.ToText(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(j)), Missing.Value), Missing.Value))) Then
                    ResetRangeFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(j)), Missing.Value))
                End If
                If Not IsDelimitedNumbers(StringConverter.ToText(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44524), IndexFormatter.ToText(j)), Missing.Value), Missing.Value))) Then
                    ResetRangeFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44524), IndexFormatter.ToText(j)), Missing.Value))
                End If
                If Not IsDelimitedNumbers(StringConverter.ToText(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44527), IndexFormatter.ToText(j)), Missing.Value), Missing.Value))) Then
                    ResetRangeFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44527), IndexFormatter.ToText(j)), Missing.Value))
                End If
                If Not IsDelimitedNumbers(StringConverter.ToText(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3176), IndexFormatter.ToText(j)), Missing.Value), Missing.Value))) Then
                    ResetRangeFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3176), IndexFormatter.ToText(j)), Missing.Value))
                End If
                If Not IsDelimitedNumbers(StringConverter.ToText(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44530), IndexFormatter.ToText(j)), Missing.Value), Missing.Value))) Then
                    ResetRangeFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44530), IndexFormatter.ToText(j)), Missing.Value))
                End If
                If Not IsDelimitedNumbers(StringConverter.ToText(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44533), IndexFormatter.ToText(j)), Missing.Value), Missing.Value))) Then
                    ResetRangeFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44533), IndexFormatter.ToText(j)), Missing.Value))
                End If
                If Not IsDelimitedNumbers(StringConverter.ToText(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(j)), Missing.Value), Missing.Value))) Then
                    ResetRangeFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(j)), Missing.Value))
                End If
                ' The extra advance applies only to processed rows. With a step of 1 and an extra
                ' of 1, a matching row 5 is followed by row 7, while a skipped row 5 is followed
                ' by row 6.
                j = j + EnumLookup.GetInt(32408)
            End If
        Next

        Dim Mss As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(58544), EnumLookup.GetInt(32420))
    End Sub

    ''' <summary>
    ''' Despite the name, it sets the font colour to the AlertStyle colour. ColorFactory5.ToOle
    ''' converts it to the OLE integer that Excel's Font.Color expects.
    ''' </summary>
    Private Sub ResetRangeFormat(ByVal rng As Range)
        rng.Font.Color = ColorFactory5.ToOle(AlertStyle.GetColor())
    End Sub

    ''' <summary>
    ''' Walks the same kind of row range but tests the key column's own text with
    ''' IsDelimitedNumbers. When that fails, the next column's cell gets the alert colour. Unlike
    ''' the click handler there is no extra advance of j, so every stepped row is visited.
    ''' </summary>
    Private Sub ApplyRowFormat()
        Dim j As Integer
        For j = EnumLookup.GetInt(32424) To EnumLookup.GetInt(32436) Step EnumLookup.GetInt(32432)
            If CountChecker.GetLength(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(j)), Missing.Value))))) > EnumLookup.GetInt(32428) Then
                ' Tests the key column itself rather than the eleven data columns, but colours the
                ' neighbouring column's cell.
                If Not IsDelimitedNumbers(StringConverter.ToText(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(j)), Missing.Value), Missing.Value))) Then
                    ResetRangeFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(j)), Missing.Value))
                Else
                    Dim con As Integer = CodeConverter.ToCode(CleanNumericText(StringReplacer.Replace(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(j)), Missing.Value))), ManifestDataHolder.GetString2(44521), "")))
                End If
            End If
        Next

        ' Shown once after the loop finishes, whether or not any cell was coloured.
        Dim Mss As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(58575), EnumLookup.GetInt(32440))
    End Sub

    ''' <summary>
    ''' Same test as ApplyRowFormat without the else branch, plus the extra advance of j after each
    ''' processed row. Rows right after a processed row can therefore be skipped, as in
    ''' HighlightEmptyCells.
    ''' </summary>
    Private Sub MarkFilledCells()
        Dim j As Integer
        For j = EnumLookup.GetInt(32444) To EnumLookup.GetInt(32460) Step EnumLookup.GetInt(32456)
            If CountChecker.GetLength(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(j)), Missing.Value))))) > EnumLookup.GetInt(32448) Then
                If Not IsDelimitedNumbers(StringConverter.ToText(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(j)), Missing.Value), Missing.Value))) Then
                    ResetRangeFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(j)), Missing.Value))
                End If
                ' Moves j past the processed row in addition to the loop step.
                j = j + EnumLookup.GetInt(32452)
            End If
        Next

        Dim Mss As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(58650), EnumLookup.GetInt(32464))
    End Sub

    ''' <summary>
    ''' Hides Label131 and places labels in left/right pairs. Each left label keeps its text and
    ''' gets a width. Each right label is emptied and sized. X positions come from leftCol or
    ''' rightCol plus rowStep times a per-label multiplier, and Y positions are looked up directly.
    ''' </summary>
    Private Sub LayoutLabels()
        VisibilitySetter.SetVisible(Label131, EnumLookup.GetInt(32468) <> 0)
        LocationSetter.SetLocation(Label3, New System.Drawing.Point(EnumLookup.GetInt(32472), EnumLookup.GetInt(32476)))
        ControlWidthSetter.SetSize(Label3, EnumLookup.GetInt(32480))
        LocationSetter.SetLocation(Label23, New System.Drawing.Point(EnumLookup.GetInt(32484), EnumLookup.GetInt(32488)))
        LabelTextSetter.SetText(Label23, "")
        ControlWidthSetter.SetSize(Label23, EnumLookup.GetInt(32492))

        ' These three values drive the horizontal position of every pair below, so changing one
        ' shifts a whole column of labels.
        Dim leftCol As Integer = EnumLookup.GetInt(32496)
        Dim rightCol As Integer = EnumLookup.GetInt(32500)
        Dim rowStep As Integer = EnumLookup.GetInt(32504)

        ' rowStep scales the X coordinate, not Y. With leftCol 10, rowStep 5 and a multiplier of
        ' 2, X becomes 10 + 5 * 2 = 20.
        LocationSetter.SetLocation(Label4, New System.Drawing.Point(leftCol + rowStep * EnumLookup.GetInt(32508), EnumLookup.GetInt(32512)))
        ControlWidthSetter.SetSize(Label4, EnumLookup.GetInt(32516))
        LocationSetter.SetLocation(Label22, New System.Drawing.Point(rightCol + rowStep * EnumLookup.GetInt(32520), EnumLookup.GetInt(32524)))
        ' Right-hand labels are cleared here and are expected to be filled elsewhere. Any text
        ' they held before this call is lost.
        LabelTextSetter.SetText(Label22, "")
        ControlWidthSetter.SetSize(Label22, EnumLookup.GetInt(32528))

        LocationSetter.SetLocation(Label5, New System.Drawing.Point(leftCol + rowStep * EnumLookup.GetInt(32532), EnumLookup.GetInt(32536)))
        ControlWidthSetter.SetSize(Label5, EnumLookup.GetInt(32540))
        LocationSetter.SetLocation(Label21, New System.Drawing.Point(rightCol + rowStep * EnumLookup.GetInt(32544), EnumLookup.GetInt(32548)))
        LabelTextSetter.SetText(Label21, "")
        ControlWidthSetter.SetSize(Label21, EnumLookup.GetInt(32552))

        LocationSetter.SetLocation(Label24, New System.Drawing.Point(leftCol + rowStep * EnumLookup.GetInt(32556), EnumLookup.GetInt(32560)))
        ControlWidthSetter.SetSize(Label24, EnumLookup.GetInt(32564))
        LocationSetter.SetLocation(lbl_Acquisitions, New System.Drawing.Point(rightCol + rowStep * EnumLookup.GetInt(32568), EnumLookup.GetInt(32572)))
        LabelTextSetter.SetText(lbl_Acquisitions, "")
        ControlWidthSetter.SetSize(lbl_Acquisitions, EnumLookup.GetInt(32576))

        LocationSetter.SetLocation(Label26, New System.Drawing.Point(leftCol + rowStep * EnumLookup.GetInt(32580), EnumLookup.GetInt(32584)))
        ControlWidthSetter.SetSize(Label26, EnumLookup.GetInt(32588))
        LocationSetter.SetLocation(Label25, New System.Drawing.Point(rightCol + rowStep * EnumLookup.GetInt(32592), EnumLookup.GetInt(32596)))
        LabelTextSetter.SetText(Label25, "")
        ControlWidthSetter.SetSize(Label25, EnumLookup.GetInt(32600))

        LocationSetter.SetLocation(Label30, New System.Drawing.Point(leftCol + rowStep * EnumLookup.GetInt(32604), EnumLookup.GetInt(32608)))
        ControlWidthSetter.SetSize(Label30, EnumLookup.GetInt(32612))
        LocationSetter.SetLocation(Label2, New System.Drawing.Point(rightCol + rowStep * EnumLookup.GetInt(32616), EnumLookup.GetInt(32620)))
        LabelTextSetter.SetText(Label2, "")
        ControlWidthSetter.SetSize(Label2, EnumLookup.GetInt(32624))

        LocationSetter.SetLocation(Label34, New System.Drawing.Point(leftCol + rowStep * EnumLookup.GetInt(32628), EnumLookup.GetInt(32632)))
        ControlWidthSetter.SetSize(Label34, EnumLookup.GetInt(32636))
        LocationSetter.SetLocation(Label33, New System.Drawing.Point(rightCol + rowStep * EnumLookup.GetInt(32640), EnumLookup.GetInt(32644)))
        LabelTextSetter.SetText(Label33, "")
        ControlWidthSetter.SetSize(Label33, EnumLookup.GetInt(32648))

        LocationSetter.SetLocation(Label32, New System.Drawing.Point(leftCol + rowStep * EnumLookup.GetInt(32652), EnumLookup.GetInt(32656)))
        ControlWidthSetter.SetSize(Label32, EnumLookup.GetInt(32660))
        LocationSetter.SetLocation(Label31, New System.Drawing.Point(rightCol + rowStep * EnumLookup.GetInt(32664), EnumLookup.GetInt(32668)))
        LabelTextSetter.SetText(Label31, "")
        ControlWidthSetter.SetSize(Label31, EnumLookup.GetInt(32672))

        LocationSetter.SetLocation(Label6, New System.Drawing.Point(leftCol + rowStep * EnumLookup.GetInt(32676), EnumLookup.GetInt(32680)))
        ControlWidthSetter.SetSize(Label6, EnumLookup.GetInt(32684))
        LocationSetter.SetLocation(Label20, New System.Drawing.Point(rightCol + rowStep * EnumLookup.GetInt(32688), EnumLookup.GetInt(32692)))
        ControlWidthSetter.SetSize(Label20, EnumLookup.GetInt(32696))
        ' Label20 is sized before its text is cleared, unlike the other pairs. The order does not
        ' change the result because the width is set explicitly.
        LabelTextSetter.SetText(Label20, "")

        LocationSetter.SetLocation(Label7, New System.Drawing.Point(leftCol + rowStep * EnumLookup.GetInt(32700), EnumLookup.GetInt(32704)))
        ControlWidthSetter.SetSize(Label7, EnumLookup.GetInt(32708))
        LocationSetter.SetLocation(Label19, New System.Drawing.Point(rightCol + rowStep * EnumLookup.GetInt(32712), EnumLookup.GetInt(32716)))
        LabelTextSetter.SetText(Label19, "")
        ControlWidthSetter.SetSize(Label19, EnumLookup.GetInt(32720))

        LocationSetter.SetLocation(Label8, New System.Drawing.Point(leftCol + rowStep * EnumLookup.GetInt(32724), EnumLookup.GetInt(32728)))
        ControlWidthSetter.SetSize(Label8, EnumLookup.GetInt(32732))
        LocationSetter.SetLocation(Label18, New System.Drawing.Point(rightCol + rowStep * EnumLookup.GetInt(32736), EnumLookup.GetInt(32740)))
        LabelTextSetter.SetText(Label18, "")
        ControlWidthSetter.SetSize(Label18, EnumLookup.GetInt(32744))

        LocationSetter.SetLocation(Label9, New System.Drawing.Point(leftCol + rowStep * EnumLookup.GetInt(32748), EnumLookup.GetInt(32752)))
        ControlWidthSetter.SetSize(Label9, EnumLookup.GetInt(32756))
        LocationSetter.SetLocation(Label17, New System.Drawing.Point(rightCol + rowStep * EnumLookup.GetInt(32760), EnumLookup.GetInt(32764)))
        LabelTextSetter.SetText(Label17, "")
        ControlWidthSetter.SetSize(Label17, EnumLookup.GetInt(32768))

        LocationSetter.SetLocation(Label10, New System.Drawing.Point(leftCol + rowStep * EnumLookup.GetInt(32772), EnumLookup.GetInt(32776)))
        ControlWidthSetter.SetSize(Label10, EnumLookup.GetInt(32780))
        LocationSetter.SetLocation(Label16, New System.Drawing.Point(rightCol + rowStep * EnumLookup.GetInt(32784), EnumLookup.GetInt(32788)))
        LabelTextSetter.SetText(Label16, "")
        ControlWidthSetter.SetSize(Label16, EnumLookup.GetInt(32792))

        LocationSetter.SetLocation(Label36, New System.Drawing.Point(leftCol + rowStep * EnumLookup.GetInt(32796), EnumLookup.GetInt(32800)))
        ControlWidthSetter.SetSize(Label36, EnumLookup.GetInt(32804))
        LocationSetter.SetLocation(Label35, New System.Drawing.Point(rightCol + rowStep * EnumLookup.GetInt(32808), EnumLookup.GetInt(32812)))
        LabelTextSetter.SetText(Label35, "")
        ControlWidthSetter.SetSize(Label35, EnumLookup.GetInt(32816))

        LocationSetter.SetLocation(Label11, New System.Drawing.Point(leftCol + rowStep * EnumLookup.GetInt(32820), EnumLookup.GetInt(32824)))
        ControlWidthSetter.SetSize(Label11, EnumLookup.GetInt(32828))
        LocationSetter.SetLocation(Label15, New System.Drawing.Point(rightCol + rowStep * EnumLookup.GetInt(32832), EnumLookup.GetInt(32836)))
        LabelTextSetter.SetText(Label15, "")
        ControlWidthSetter.SetSize(Label15, EnumLookup.GetInt(32840))

        LocationSetter.SetLocation(Label12, New System.Drawing.Point(leftCol + rowStep * EnumLookup.GetInt(32844), EnumLookup.GetInt(32848)))
        ControlWidthSetter.SetSize(Label12, EnumLookup.GetInt(32852))
        LocationSetter.SetLocation(Label27, New System.Drawing.Point(rightCol + rowStep * EnumLookup.GetInt(32856), EnumLookup.GetInt(32860)))
        LabelTextSetter.SetText(Label27, "")
        ControlWidthSetter.SetSize(Label27, EnumLookup.GetInt(32864))

        LocationSetter.SetLocation(Label13, New System.Drawing.Point(leftCol + rowStep * EnumLookup.GetInt(32868), EnumLookup.GetInt(32872)))
        ControlWidthSetter.SetSize(Label13, EnumLookup.GetInt(32876))
        LocationSetter.SetLocation(Label28, New System.Drawing.Point(rightCol + rowStep * EnumLookup.GetInt(32880), EnumLookup.GetInt(32884)))
        LabelTextSetter.SetText(Label28, "")
        ControlWidthSetter.SetSize(Label28, EnumLookup.GetInt(32888))

        LocationSetter.SetLocation(Label14, New System.Drawing.Point(leftCol + rowStep * EnumLookup.GetInt(32892), EnumLookup.GetInt(32896)))
        ControlWidthSetter.SetSize(Label14, EnumLookup.GetInt(32900))
        LocationSetter.SetLocation(Label29, New System.Drawing.Point(rightCol + rowStep * EnumLookup.GetInt(32904), EnumLookup.GetInt(32908)))
        LabelTextSetter.SetText(Label29, "")
        ControlWidthSetter.SetSize(Label29, EnumLookup.GetInt(32912))
    End Sub

    ''' <summary>
    ''' Calls the protected Dispose(True) while the close is still in progress, releasing the form
    ''' and its controls, including the spreadsheet objects, at that point.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose(True)
    End Sub

End Class
