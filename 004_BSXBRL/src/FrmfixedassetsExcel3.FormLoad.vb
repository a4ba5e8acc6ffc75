Imports System.Reflection
Imports RemoteClass
Imports App

Partial Public Class FrmfixedassetsExcel3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reached through InitializeForm, which FormLoad calls after choosing _assetKey. It opens a
    ''' new connection, fetches the asset rows for _assetKey into _activeDataSet, and reads an
    ''' integer mode from a second, fixed query. It then sets a number format on both sheets
    ''' according to that mode, and fills the sheets and _reportData. Everything from the first
    ''' query onward shares one Try, so the first failure skips every later step inside it.
    ''' </summary>
    Private Sub LoadReportData()
        Dim logPath = AppSettings.LogPath
        ' A new RemoteServer is created and initialised on each load and kept in _remoteServer;
        ' LoadAssetData is handed this same instance.
        _remoteServer = New RemoteServer()
        ' InitialiseConn runs before the Try, so an exception thrown while opening the connection
        ' is not handled by the catch in this method and travels up to InitializeForm and
        ' FormLoad. Its second argument is built by FilterBuilder3.BuildFilter from the connection
        ' string, the company id and a fixed fragment.
        _remoteServer.InitialiseConn(AppSettings.Connection, FilterBuilder3.BuildFilter(AppSettings.ConnectionString, AppSettings.CompanyId, ManifestDataHolder.GetString2(45517)), AppPaths2.GetConfigPath(), EnumLookup.GetInt(69020))
        Try
            ' The first query places _assetKey between two fixed fragments, so it selects whatever
            ' key FormLoad left in that field. When none of FormLoad's branches matched, this is
            ' the value _assetKey held before.
            Dim query As String = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(45172), _assetKey, ManifestDataHolder.GetString2(58051))
            ' The rows are fetched into the _activeDataSet field, not a local, so the Nothing test
            ' further down and FillSpreadsheet both see the result of this call. _assetKey is
            ' passed again as the last argument.
            _remoteServer.GetDataSet(AppSettings.Connection, query, AppSettings.ConnectionStatus, _activeDataSet, _assetKey)

            ' The second query is a fixed string that does not involve _assetKey, so the mode read
            ' from it does not vary with the provider chosen in FormLoad.
            query = ManifestDataHolder.GetString2(58140)
            ' amountData is a fresh local DataSet, and this method uses it only to read the mode.
            Dim amountData As DataSet = DataSetFactory.Create()
            _remoteServer.GetDataSet(AppSettings.Connection, query, AppSettings.ConnectionStatus, amountData, ManifestDataHolder.GetString2(58217))
            ' The mode comes from one named field of one row of the amounts result. If that table
            ' or row is absent, the lookup throws and the catch below reports it, so neither sheet
            ' is cleared or filled.
            _assetMode = CInt(IntegerConverter.Round(NumberConverter.Format(KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetItem(DataSetAccessor.GetTables(amountData), EnumLookup.GetInt(69024))), EnumLookup.GetInt(69028)), ManifestDataHolder.GetString2(58238))))))
            ' Both sheets have the same cell cleared in either branch, so the two sheets stay in
            ' step; only the address depends on the mode.
            If _assetMode = EnumLookup.GetInt(69032) Or _assetMode = EnumLookup.GetInt(69036) Then
                ' The format is set on the Cells of each worksheet, ExcelObj before
                ' AxSpreadsheet1. If the call for ExcelObj throws, the call for AxSpreadsheet1 is
                ' skipped and the catch below reports the error.
                NumberFormatSetter.SetNumberFormat(SheetCellsGetter.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestDataHolder.GetString2(58269))
                NumberFormatSetter.SetNumberFormat(SheetCellsGetter.GetCells(SheetAccessor.GetWorksheet(AxSpreadsheet1)), ManifestDataHolder.GetString2(58269))
            Else
                ' Any mode other than the two tested values, zero included, takes this branch.
                NumberFormatSetter.SetNumberFormat(SheetCellsGetter.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestDataHolder.GetString2(58274))
                NumberFormatSetter.SetNumberFormat(SheetCellsGetter.GetCells(SheetAccessor.GetWorksheet(AxSpreadsheet1)), ManifestDataHolder.GetString2(58274))
            End If
            ' FillSpreadsheet and LoadAssetData run only when the active data set is set.
            ' Otherwise the sheets keep just the cleared cell, and _reportData keeps whatever it
            ' held before.
            If Not _activeDataSet Is Nothing Then
                ' FillSpreadsheet runs first, then LoadAssetData. LoadAssetData is handed the
                ' connection opened at the top, so no second InitialiseConn happens. If
                ' FillSpreadsheet throws, LoadAssetData is skipped and the catch below reports the
                ' error.
                FillSpreadsheet()
                LoadAssetData(_remoteServer)
            End If
        Catch ex As Exception
            ' Any failure after the connection is opened ends here: the exception is logged, its
            ' formatted message is shown, and ErrorHandler.Recover runs. The method then returns
            ' normally, which is what lets InitializeForm carry on with its remaining steps.
            ErrorLogger.LogException(ex)
            Dim ObjResult As Microsoft.VisualBasic.MsgBoxResult
            ' The message box style is an EnumLookup integer cast to MsgBoxStyle, and the text
            ' comes from ExceptionFormatter.FormatMessage applied to the caught exception.
            ObjResult = MessageBoxHelper.Show(ExceptionFormatter.FormatMessage(ex), CType(EnumLookup.GetInt(69040), MsgBoxStyle), Nothing)
            ErrorHandler.Recover()
        End Try

    End Sub

    ''' <summary>
    ''' Runs a second _assetKey query through the given server into a local DataSet. It adds the
    ''' table returned by DataTableDuplicator.Copy to _exportData under a fixed table name, and
    ''' writes twelve fields from one row into fixed cells of AxSpreadsheet1. Errors here are only
    ''' logged, never shown to the user, unlike in LoadReportData.
    ''' </summary>
    Private Sub LoadAssetDataSet(ByVal server As RemoteServer)
        Try
            ' The query shares its leading fragment and _assetKey with the first query in
            ' LoadReportData but ends in a different fragment, so both fetches select the same key
            ' with different trailing text.
            Dim query As String = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(45172), _assetKey, ManifestDataHolder.GetString2(58285))
            Dim assetData As DataSet = DataSetFactory.Create()
            ' The server argument is used, not the _remoteServer field, so the caller decides
            ' which connection serves this query.
            server.GetDataSet(AppSettings.Connection, query, AppSettings.ConnectionStatus, assetData, _assetKey)

            If Not assetData Is Nothing Then
                Dim assetRow As DataRow
                ' The inner Try lets the sheet cells below still be filled when renaming or
                ' copying the table into _exportData fails.
                Try
                    ' A table chosen by an index from EnumLookup is renamed to a fixed name. The
                    ' next line finds it again by that name, so the rename must come first or that
                    ' lookup fails.
                    DataTableNameSetter.SetTableName(TableAccess.GetItem(DataSetAccessor.GetTables(assetData), EnumLookup.GetInt(69044)), ManifestDataHolder.GetString2(58431))
                    ' The result of DataTableDuplicator.Copy is added to _exportData's table
                    ' collection. _exportData is not emptied in this method, so tables added by
                    ' earlier calls remain alongside this one.
                    TableAdder.Add(DataSetAccessor.GetTables(_exportData), DataTableDuplicator.Copy(TableLookup.GetTable(DataSetAccessor.GetTables(assetData), ManifestDataHolder.GetString2(58431))))
                Catch ex As Exception
                    ' A failure while renaming, copying or adding is logged and
                    ' ErrorHandler.Recover is called, but the method still goes on to read the row
                    ' and write the cells.
                    ErrorLogger.LogException(ex)
                    ErrorHandler.Recover()
                End Try

                ' All twelve cells come from this single row. If it is missing, the outer catch
                ' logs the error and no cell is written. A failure partway through leaves earlier
                ' cells written and later ones unchanged.
                assetRow = DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetItem(DataSetAccessor.GetTables(assetData), EnumLookup.GetInt(69048))), EnumLookup.GetInt(69052))
                ' Each write goes to AxSpreadsheet1 at a column plus row index, and the value
                ' passes through ParseCellValue first.
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(EnumLookup.GetInt(69056))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ParseCellValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(46634)))))
                ' Each write pairs one column fragment with one field name, and each cell takes
                ' its row index from its own EnumLookup entry. HighlightFilledRows checks the same
                ' eleven column fragments in this same order, starting with this one.
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(EnumLookup.GetInt(69060))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ParseCellValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(46671)))))
                ' Missing.Value, passed through ValueUnwrapper.GetObject, fills the optional
                ' arguments of the range lookup and of the value setter. This is the usual way to
                ' omit optional parameters in COM interop.
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(EnumLookup.GetInt(69064))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ParseCellValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(46756)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3179), IndexFormatter.ToText(EnumLookup.GetInt(69068))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ParseCellValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(46818)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(EnumLookup.GetInt(69072))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ParseCellValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(46857)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(EnumLookup.GetInt(69076))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ParseCellValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(46977)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44524), IndexFormatter.ToText(EnumLookup.GetInt(69080))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ParseCellValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(47103)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44527), IndexFormatter.ToText(EnumLookup.GetInt(69084))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ParseCellValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(47251)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3176), IndexFormatter.ToText(EnumLookup.GetInt(69088))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ParseCellValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(47652)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44530), IndexFormatter.ToText(EnumLookup.GetInt(69092))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ParseCellValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(47625)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44533), IndexFormatter.ToText(EnumLookup.GetInt(69096))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ParseCellValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(47685)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(EnumLookup.GetInt(69100))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ParseCellValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(assetRow, ManifestDataHolder.GetString2(47778)))))
            End If

        Catch ex As Exception
            ' Unlike in LoadReportData, this catch only logs and calls Recover. The user sees no
            ' message, and any cells written before the failure stay in place.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try

    End Sub

    ''' <summary>
    ''' Called by LoadReportData after FillSpreadsheet, and only when _activeDataSet is set. It
    ''' replaces _reportData with the result of one of two fixed queries, chosen by the Original
    ''' setting and run through the server passed in.
    ''' </summary>
    Private Sub LoadAssetData(ByVal server As RemoteServer)
        Try
            ' A fresh DataSet is created before the query, so results from an earlier call are
            ' dropped even when the fetch below fails.
            _reportData = DataSetFactory.Create()
            Dim query As String

            ' The query depends on whether the Original setting matches this string. FormLoad
            ' tests the same setting against the same string to pick _assetKey.
            If AppHelpers.StringComparer.CompareString(AppSettings.Original, ManifestDataHolder.GetString2(42025), EnumLookup.GetInt(69104) <> 0) = 0 Then
                query = ManifestDataHolder.GetString2(58436)
            Else
                query = ManifestDataHolder.GetString2(58487)
            End If

            ' Neither query contains _assetKey, and the last argument is a fixed string rather
            ' than _assetKey, so the rows that arrive in _reportData depend only on the Original
            ' setting.
            server.GetDataSet(AppSettings.Connection, query, AppSettings.ConnectionStatus, _reportData, ManifestDataHolder.GetString2(45816))
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Has event-handler parameters but no Handles clause. FormLoad calls it directly with Me and
    ''' EventArgs.Empty after choosing _assetKey, which LoadReportData needs.
    ''' </summary>
    Private Sub InitializeForm(ByVal sender As Object, ByVal e As System.EventArgs)
        ' LoadReportData catches and reports its own exceptions, so the header, label and
        ' formatting steps below still run after a failed load.
        LoadReportData()
        ' The three steps after loading run in this fixed order, each with an index from
        ' EnumLookup. None of them sits inside a Try here, so an exception from one stops the rest
        ' and travels up to FormLoad.
        WriteSheetHeaders(EnumLookup.GetInt(69108))
        RefreshLabelsForIndex(EnumLookup.GetInt(69112))
        FormatDataRows()
    End Sub

    ''' <summary>
    ''' Runs when Button1 is clicked and walks the rows of ExcelObj between two bounds from
    ''' EnumLookup. For each row whose first column has enough text, it checks eleven further cells
    ''' with IsValidIdList and recolours each failing cell through SetRangeFontColor. Cells that
    ''' pass keep their existing colour, and nothing here resets colouring from an earlier scan.
    ''' </summary>
    Private Sub HighlightFilledRows(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The starting row, both step sizes and the end bound are all read from EnumLookup, not
        ' from the sheet's contents, so rows beyond the end bound are never examined however full
        ' they are.
        Dim row As Integer = EnumLookup.GetInt(69116)
        ' Do...Loop While tests the bound after the body, so the starting row is always processed
        ' once, even if it is past the end row.
        Do
            ' A row is checked only when its first-column text is longer than the threshold. The
            ' eleven checks below cover the same columns LoadAssetDataSet writes after its first
            ' cell, here read from ExcelObj.
            If CountChecker.GetLength(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)))))) > EnumLookup.GetInt(69120) Then
                ' Validation reads the cell through RangeValueReader.GetValue and
                ' StringConverter.ToText, while the row test above uses
                ' RangeContentReader.GetText. The cell that gets coloured is the same one whose
                ' value failed.
                If Not IsValidIdList(StringConverter.ToText(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    ' The range is fetched again and cast to an Excel interop Range for
                    ' SetRangeFontColor. There is no Try in this method, so an exception from any
                    ' read or cast ends the scan at that row and the closing message is not shown.
                    SetRangeFontColor(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                If Not IsValidIdList(StringConverter.ToText(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    SetRangeFontColor(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                If Not IsValidIdList(StringConverter.ToText(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3179), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    SetRangeFontColor(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3179), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                If Not IsValidIdList(StringConverter.ToText(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    SetRangeFontColor(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                If Not IsValidIdList(StringConverter.ToText(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    SetRangeFontColor(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                If Not IsValidIdList(StringConverter.ToText(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44524), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    SetRangeFontColor(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44524), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                If Not IsValidIdList(StringConverter.ToText(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44527), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    SetRangeFontColor(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44527), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                If Not IsValidIdList(StringConverter.ToText(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3176), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    SetRangeFontColor(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3176), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                If Not IsValidIdList(StringConverter.ToText(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44530), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    SetRangeFontColor(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44530), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                If Not IsValidIdList(StringConverter.ToText(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44533), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    SetRangeFontColor(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44533), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                ' This last check covers the final column fragment that LoadAssetDataSet writes. A
                ' row whose eleven cells all pass is left with no colour change.
                If Not IsValidIdList(StringConverter.ToText(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    SetRangeFontColor(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                row = row + EnumLookup.GetInt(69124)
            End If

            ' Row advances by this step on every pass, and a row whose first column has text has
            ' already advanced once at 196, so the row right after a filled row is never examined.
            ' For example, with both steps 1 and row 5 filled, the next row looked at is 7.
            row = row + EnumLookup.GetInt(69128)
        Loop While row <= EnumLookup.GetInt(69132)

        Dim ObjResult As Microsoft.VisualBasic.MsgBoxResult
        ' This message is shown after every scan, whether or not any cell was coloured.
        ObjResult = MessageBoxHelper.Show(ManifestDataHolder.GetString2(58544), CType(EnumLookup.GetInt(69136), MsgBoxStyle), Nothing)

    End Sub

    ''' <summary>
    ''' Used by HighlightFilledRows, ClearEmptyRows and ValidateRows, so every flagged cell in all
    ''' three scans gets the one colour from AlertStyle.GetColor. That colour passes through
    ''' ColorFactory5.FromColor before it is assigned to Font.Color.
    ''' </summary>
    Private Sub SetRangeFontColor(ByVal xcell As Microsoft.Office.Interop.Excel.Range)

        ' Only the font colour changes; the cell value and other formatting are left as they are.
        xcell.Font.Color = ColorFactory5.FromColor(AlertStyle.GetColor())

    End Sub

    ''' <summary>
    ''' Walks ExcelObj rows between its own bounds from EnumLookup. For each row whose first column
    ''' has enough text, it validates that first column with IsValidIdList. A failing row has its
    ''' second-column cell recoloured; a passing row has its second-column text turned into an
    ''' Integer code.
    ''' </summary>
    Private Sub ClearEmptyRows()
        ' As in the other scans, Do...Loop While processes the starting row once before the end
        ' bound is tested.
        Dim row As Integer = EnumLookup.GetInt(69140)
        Do
            ' The row test reads the same first-column fragment as HighlightFilledRows, with its
            ' own threshold from EnumLookup. A row whose first-column text is no longer than that
            ' threshold only takes the regular step.
            If CountChecker.GetLength(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)))))) > EnumLookup.GetInt(69144) Then
                ' Here the first column's own value is validated, but the cell that gets coloured
                ' is the one in the second column of the same row.
                If Not IsValidIdList(StringConverter.ToText(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    SetRangeFontColor(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                Else
                    ' The second column's text has a fixed fragment replaced with an empty string
                    ' and goes through NormalizeText, and CodeConverter.ToCode turns the result
                    ' into an Integer. With no Try in this method, a conversion that throws ends
                    ' the scan before the closing message.
                    Dim code As Integer = CodeConverter.ToCode(NormalizeText(StringReplacer.Replace(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)))), ManifestDataHolder.GetString2(44521), "")))
                End If
            End If

            ' ClearEmptyRows has only this one step per pass, so unlike the other two scans it
            ' visits every row in the range.
            row = row + EnumLookup.GetInt(69148)
        Loop While row <= EnumLookup.GetInt(69152)

        Dim ObjResult As Microsoft.VisualBasic.MsgBoxResult
        ' Each scan shows its own fixed message, and only when its loop reaches the end bound
        ' without an exception.
        ObjResult = MessageBoxHelper.Show(ManifestDataHolder.GetString2(58575), CType(EnumLookup.GetInt(69156), MsgBoxStyle), Nothing)

    End Sub

    ''' <summary>
    ''' Checks only the first column of each filled row between its own EnumLookup bounds. It shares
    ''' ClearEmptyRows's test and colouring target but computes no code.
    ''' </summary>
    Private Sub ValidateRows()
        Dim row As Integer = EnumLookup.GetInt(69160)
        Do
            ' The threshold is compared with the length of the first column's text, so a row whose
            ' first cell is empty or no longer than the threshold is passed over with only the
            ' regular step.
            If CountChecker.GetLength(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)))))) > EnumLookup.GetInt(69164) Then
                ' As in ClearEmptyRows, the value of the first column decides, and the second
                ' column's cell is the one recoloured.
                If Not IsValidIdList(StringConverter.ToText(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    SetRangeFontColor(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                ' This extra step runs only for filled rows, so, as in HighlightFilledRows, the
                ' row after a filled one is skipped.
                row = row + EnumLookup.GetInt(69168)
            End If

            ' With both steps equal to 1, a filled row 10 moves the scan to row 12, while an empty
            ' row 10 moves it to row 11.
            row = row + EnumLookup.GetInt(69172)
        Loop While row <= EnumLookup.GetInt(69176)

        Dim ObjResult As Microsoft.VisualBasic.MsgBoxResult
        ' Shown once the loop passes the end bound, however many cells were recoloured.
        ObjResult = MessageBoxHelper.Show(ManifestDataHolder.GetString2(58650), CType(EnumLookup.GetInt(69180), MsgBoxStyle), Nothing)

    End Sub

    ''' <summary>
    ''' Lays out the amount panel: Label3 and Label23 at fixed points, then seventeen pairs, each a
    ''' caption label and a value label, with every value label emptied. Every y coordinate, width
    ''' and multiplier is read from EnumLookup, so the only shared values are the two left edges and
    ''' the offset below.
    ''' </summary>
    Private Sub LayoutLabels()
        ' Label131 receives the pointer's cell position from ShowMousePosition, so its visibility
        ' decides whether that readout is seen.
        VisibilitySetter.SetVisible(Label131, EnumLookup.GetInt(69184) <> 0)

        ' Label3 is only moved and sized. Its text is left as it is, unlike Label23 and the other
        ' value labels.
        LocationSetter.SetLocation(Label3, New Point(EnumLookup.GetInt(69188), EnumLookup.GetInt(69192)))
        ControlWidthSetter.SetWidth(Label3, EnumLookup.GetInt(69196))
        LocationSetter.SetLocation(Label23, New Point(EnumLookup.GetInt(69200), EnumLookup.GetInt(69204)))
        ' Value labels are emptied as they are placed, so no amount from an earlier layout stays
        ' on screen.
        LabelTextSetter.SetText(Label23, "")
        ControlWidthSetter.SetWidth(Label23, EnumLookup.GetInt(69208))

        ' Each caption label is placed at labelLeft and each value label at valueLeft, both
        ' shifted by offset times a per-row multiplier. For example, labelLeft 10, offset 20 and
        ' multiplier 3 give x = 70.
        Dim labelLeft As Integer = EnumLookup.GetInt(69212)
        Dim valueLeft As Integer = EnumLookup.GetInt(69216)
        ' offset is shared by every row, so changing it moves each label sideways by its own
        ' multiplier times the change. With multiplier 3, raising offset by 5 moves that label 15
        ' pixels to the right.
        Dim offset As Integer = EnumLookup.GetInt(69220)

        ' A caption and its value label take separate multipliers, so they shift by the same
        ' amount when offset changes only if both multipliers are equal.
        LocationSetter.SetLocation(Label4, New Point(labelLeft + offset * EnumLookup.GetInt(69224), EnumLookup.GetInt(69228)))
        ControlWidthSetter.SetWidth(Label4, EnumLookup.GetInt(69232))
        LocationSetter.SetLocation(Label22, New Point(valueLeft + offset * EnumLookup.GetInt(69236), EnumLookup.GetInt(69240)))
        LabelTextSetter.SetText(Label22, "")
        ControlWidthSetter.SetWidth(Label22, EnumLookup.GetInt(69244))

        LocationSetter.SetLocation(Label5, New Point(labelLeft + offset * EnumLookup.GetInt(69248), EnumLookup.GetInt(69252)))
        ControlWidthSetter.SetWidth(Label5, EnumLookup.GetInt(69256))
        LocationSetter.SetLocation(Label21, New Point(valueLeft + offset * EnumLookup.GetInt(69260), EnumLookup.GetInt(69264)))
        LabelTextSetter.SetText(Label21, "")
        ControlWidthSetter.SetWidth(Label21, EnumLookup.GetInt(69268))

        LocationSetter.SetLocation(Label24, New Point(labelLeft + offset * EnumLookup.GetInt(69272), EnumLookup.GetInt(69276)))
        ControlWidthSetter.SetWidth(Label24, EnumLookup.GetInt(69280))
        ' lbl_Acquisitions is the value label of the Label24 row. It is handled like the numbered
        ' value labels: placed from valueLeft, emptied and sized.
        LocationSetter.SetLocation(lbl_Acquisitions, New Point(valueLeft + offset * EnumLookup.GetInt(69284), EnumLookup.GetInt(69288)))
        LabelTextSetter.SetText(lbl_Acquisitions, "")
        ControlWidthSetter.SetWidth(lbl_Acquisitions, EnumLookup.GetInt(69292))

        LocationSetter.SetLocation(Label26, New Point(labelLeft + offset * EnumLookup.GetInt(69296), EnumLookup.GetInt(69300)))
        ControlWidthSetter.SetWidth(Label26, EnumLookup.GetInt(69304))
        LocationSetter.SetLocation(Label25, New Point(valueLeft + offset * EnumLookup.GetInt(69308), EnumLookup.GetInt(69312)))
        LabelTextSetter.SetText(Label25, "")
        ControlWidthSetter.SetWidth(Label25, EnumLookup.GetInt(69316))

        LocationSetter.SetLocation(Label30, New Point(labelLeft + offset * EnumLookup.GetInt(69320), EnumLookup.GetInt(69324)))
        ControlWidthSetter.SetWidth(Label30, EnumLookup.GetInt(69328))
        LocationSetter.SetLocation(Label2, New Point(valueLeft + offset * EnumLookup.GetInt(69332), EnumLookup.GetInt(69336)))
        LabelTextSetter.SetText(Label2, "")
        ControlWidthSetter.SetWidth(Label2, EnumLookup.GetInt(69340))

        LocationSetter.SetLocation(Label34, New Point(labelLeft + offset * EnumLookup.GetInt(69344), EnumLookup.GetInt(69348)))
        ControlWidthSetter.SetWidth(Label34, EnumLookup.GetInt(69352))
        LocationSetter.SetLocation(Label33, New Point(valueLeft + offset * EnumLookup.GetInt(69356), EnumLookup.GetInt(69360)))
        LabelTextSetter.SetText(Label33, "")
        ControlWidthSetter.SetWidth(Label33, EnumLookup.GetInt(69364))

        LocationSetter.SetLocation(Label32, New Point(labelLeft + offset * EnumLookup.GetInt(69368), EnumLookup.GetInt(69372)))
        ControlWidthSetter.SetWidth(Label32, EnumLookup.GetInt(69376))
        LocationSetter.SetLocation(Label31, New Point(valueLeft + offset * EnumLookup.GetInt(69380), EnumLookup.GetInt(69384)))
        LabelTextSetter.SetText(Label31, "")
        ControlWidthSetter.SetWidth(Label31, EnumLookup.GetInt(69388))

        LocationSetter.SetLocation(Label6, New Point(labelLeft + offset * EnumLookup.GetInt(69392), EnumLookup.GetInt(69396)))
        ControlWidthSetter.SetWidth(Label6, EnumLookup.GetInt(69400))
        LocationSetter.SetLocation(Label20, New Point(valueLeft + offset * EnumLookup.GetInt(69404), EnumLookup.GetInt(69408)))
        ControlWidthSetter.SetWidth(Label20, EnumLookup.GetInt(69412))
        LabelTextSetter.SetText(Label20, "")

        LocationSetter.SetLocation(Label7, New Point(labelLeft + offset * EnumLookup.GetInt(69416), EnumLookup.GetInt(69420)))
        ControlWidthSetter.SetWidth(Label7, EnumLookup.GetInt(69424))
        LocationSetter.SetLocation(Label19, New Point(valueLeft + offset * EnumLookup.GetInt(69428), EnumLookup.GetInt(69432)))
        LabelTextSetter.SetText(Label19, "")
        ControlWidthSetter.SetWidth(Label19, EnumLookup.GetInt(69436))

        LocationSetter.SetLocation(Label8, New Point(labelLeft + offset * EnumLookup.GetInt(69440), EnumLookup.GetInt(69444)))
        ControlWidthSetter.SetWidth(Label8, EnumLookup.GetInt(69448))
        LocationSetter.SetLocation(Label18, New Point(valueLeft + offset * EnumLookup.GetInt(69452), EnumLookup.GetInt(69456)))
        LabelTextSetter.SetText(Label18, "")
        ControlWidthSetter.SetWidth(Label18, EnumLookup.GetInt(69460))

        LocationSetter.SetLocation(Label9, New Point(labelLeft + offset * EnumLookup.GetInt(69464), EnumLookup.GetInt(69468)))
        ControlWidthSetter.SetWidth(Label9, EnumLookup.GetInt(69472))
        LocationSetter.SetLocation(Label17, New Point(valueLeft + offset * EnumLookup.GetInt(69476), EnumLookup.GetInt(69480)))
        LabelTextSetter.SetText(Label17, "")
        ControlWidthSetter.SetWidth(Label17, EnumLookup.GetInt(69484))

        LocationSetter.SetLocation(Label10, New Point(labelLeft + offset * EnumLookup.GetInt(69488), EnumLookup.GetInt(69492)))
        ControlWidthSetter.SetWidth(Label10, EnumLookup.GetInt(69496))
        LocationSetter.SetLocation(Label16, New Point(valueLeft + offset * EnumLookup.GetInt(69500), EnumLookup.GetInt(69504)))
        LabelTextSetter.SetText(Label16, "")
        ControlWidthSetter.SetWidth(Label16, EnumLookup.GetInt(69508))

        LocationSetter.SetLocation(Label36, New Point(labelLeft + offset * EnumLookup.GetInt(69512), EnumLookup.GetInt(69516)))
        ControlWidthSetter.SetWidth(Label36, EnumLookup.GetInt(69520))
        LocationSetter.SetLocation(Label35, New Point(valueLeft + offset * EnumLookup.GetInt(69524), EnumLookup.GetInt(69528)))
        LabelTextSetter.SetText(Label35, "")
        ControlWidthSetter.SetWidth(Label35, EnumLookup.GetInt(69532))

        LocationSetter.SetLocation(Label11, New Point(labelLeft + offset * EnumLookup.GetInt(69536), EnumLookup.GetInt(69540)))
        ControlWidthSetter.SetWidth(Label11, EnumLookup.GetInt(69544))
        LocationSetter.SetLocation(Label15, New Point(valueLeft + offset * EnumLookup.GetInt(69548), EnumLookup.GetInt(69552)))
        LabelTextSetter.SetText(Label15, "")
        ControlWidthSetter.SetWidth(Label15, EnumLookup.GetInt(69556))

        LocationSetter.SetLocation(Label12, New Point(labelLeft + offset * EnumLookup.GetInt(69560), EnumLookup.GetInt(69564)))
        ControlWidthSetter.SetWidth(Label12, EnumLookup.GetInt(69568))
        LocationSetter.SetLocation(Label27, New Point(valueLeft + offset * EnumLookup.GetInt(69572), EnumLookup.GetInt(69576)))
        LabelTextSetter.SetText(Label27, "")
        ControlWidthSetter.SetWidth(Label27, EnumLookup.GetInt(69580))

        LocationSetter.SetLocation(Label13, New Point(labelLeft + offset * EnumLookup.GetInt(69584), EnumLookup.GetInt(69588)))
        ControlWidthSetter.SetWidth(Label13, EnumLookup.GetInt(69592))
        LocationSetter.SetLocation(Label28, New Point(valueLeft + offset * EnumLookup.GetInt(69596), EnumLookup.GetInt(69600)))
        LabelTextSetter.SetText(Label28, "")
        ControlWidthSetter.SetWidth(Label28, EnumLookup.GetInt(69604))

        LocationSetter.SetLocation(Label14, New Point(labelLeft + offset * EnumLookup.GetInt(69608), EnumLookup.GetInt(69612)))
        ControlWidthSetter.SetWidth(Label14, EnumLookup.GetInt(69616))
        LocationSetter.SetLocation(Label29, New Point(valueLeft + offset * EnumLookup.GetInt(69620), EnumLookup.GetInt(69624)))
        LabelTextSetter.SetText(Label29, "")
        ControlWidthSetter.SetWidth(Label29, EnumLookup.GetInt(69628))

    End Sub

    Private Overloads Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The form is disposed from inside its own closing event, so nothing that runs later in
        ' the close may use its controls or either spreadsheet.
        Me.Dispose(EnumLookup.GetInt(69632) <> 0)
    End Sub

    ''' <summary>
    ''' Handles Load. It sets the window state, protects ExcelObj, gives both group boxes the same
    ''' text, and chooses _assetKey and _pendingOption from the settings. It then loads data through
    ''' InitializeForm, applies cell colours, and runs CopyAiRows if the additions box is checked.
    ''' None of this is in a Try, so an exception from InitialiseConn or a later step leaves the
    ''' rest of the load undone.
    ''' </summary>
    Private Sub FormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        WindowStateSetter.SetWindowState(Me, CType(EnumLookup.GetInt(69636), FormWindowState))
        ' Only ExcelObj is protected here; AxSpreadsheet1 is left as it is.
        SheetProtectionSetter.Protect(ExcelObj, EnumLookup.GetInt(69640) <> 0)
        ' Both group boxes receive the same fixed string through ComponentTagSetter.SetText.
        ComponentTagSetter.SetText(GroupBox1, ManifestDataHolder.GetString2(58699))
        ComponentTagSetter.SetText(GroupBox2, ManifestDataHolder.GetString2(58699))

        ' _assetKey must be chosen before InitializeForm, because the loading queries are built
        ' from it. Original is tested first and takes precedence over ProviderName. When nothing
        ' matches, _assetKey keeps its previous value. _pendingOption is set only in the two
        ' provider branches.
        If AppHelpers.StringComparer.CompareString(AppSettings.Original, ManifestDataHolder.GetString2(42025), EnumLookup.GetInt(69644) <> 0) = 0 Then
            _assetKey = ManifestDataHolder.GetString2(42034)
        ElseIf AppHelpers.StringComparer.CompareString(AppSettings.ProviderName, ManifestDataHolder.GetString2(42057), EnumLookup.GetInt(69648) <> 0) = 0 Then
            ' Each provider branch compares ProviderName with its own string and sets _assetKey
            ' and _pendingOption together, so the two values stay matched to one provider.
            _assetKey = ManifestDataHolder.GetString2(42074)
            _pendingOption = ManifestDataHolder.GetString2(23327)
        ElseIf AppHelpers.StringComparer.CompareString(AppSettings.ProviderName, ManifestDataHolder.GetString2(42105), EnumLookup.GetInt(69652) <> 0) = 0 Then
            _assetKey = ManifestDataHolder.GetString2(42126)
            _pendingOption = ManifestDataHolder.GetString2(23425)
        End If
        ' Called directly rather than through an event, so the data is loaded and the sheets are
        ' filled before ApplyCellColors runs on the next line.
        InitializeForm(Me, EventArgs.Empty)
        ' ApplyCellColors runs after InitializeForm even when LoadReportData has reported a failed
        ' query, because that method handles those errors itself and returns normally.
        ApplyCellColors()
        ' CopyAiRows runs only when the additions box is already checked at load, and only after
        ' data loading and cell colouring.
        If CheckBoxStateReader.IsChecked(AdditionsCheckBox) Then
            ' The Load event's sender, passed through ValueUnwrapper.GetObject, and its event
            ' arguments are forwarded unchanged.
            CopyAiRows(ValueUnwrapper.GetObject(sender), e)
        End If
    End Sub

    ''' <summary>
    ''' Attached to ExcelObj's MouseMove event. The text joins a fixed prefix, through
    ''' FilterBuilder.BuildFilter, to the ToString form of the cell that MousePositionReader.GetCell
    ''' reports for the event.
    ''' </summary>
    Private Sub ShowMousePosition(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ExcelObj.MouseMove
        ' The label is rewritten on each mouse event with the cell under the pointer.
        LabelTextSetter.SetText(Label131, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(67122), MousePositionReader.GetCell(e).ToString()))
    End Sub

    ''' <summary>
    ''' btn_Close leaves the closing to FormCloser.CloseForm, passing it this form.
    ''' </summary>
    Private Sub OnCloseClick(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Click

        FormCloser.CloseForm(Me)

    End Sub

    ''' <summary>
    ''' Attached to ExcelObj's BeforeContextMenu event. ByRefSetter.Assign receives the event's menu
    ''' argument and Nothing.
    ''' </summary>
    Private Sub OnBeforeContextMenu(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_BeforeContextMenuEvent) Handles ExcelObj.BeforeContextMenu
        ' The event's menu is set to Nothing before the sheet shows it.
        ByRefSetter.Assign(e.menu, Nothing)
    End Sub

End Class
