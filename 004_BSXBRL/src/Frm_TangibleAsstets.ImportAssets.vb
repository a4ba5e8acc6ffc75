' Reads asset rows from a spreadsheet control and sends them to a remote server object one row at
' a time. Then, depending on the period setting in AppSettings, it exports and saves the sheet and
' rebuilds the tangible-asset movements. OnFormLoad drives the whole path: it prepares the form
' and the three spreadsheet controls, calls ExecuteReport for each qualifying sheet row, and may
' reload five data sets before calling ImportTangibleAssets. ImportTangibleAssets gets its key
' list from BuildFilterString, which reads settings through ReadMainValue and ReadSecondaryValue,
' so _acquisitionData and _assetData must be filled before any of them run. A wait form stays open
' during the work and is closed before the handler's early return and before each message it
' shows.
#Region "Imports Directives"
Imports System.Data.OleDb

#End Region

Partial Public Class Frm_TangibleAsstets
    Inherits Form

    ''' <summary>
    ''' Despite its name, this runs on the save button's Click event, as the Handles clause shows.
    ''' Its steps run in a fixed order: reset form state, show the wait form, set the sheet flags,
    ''' export, send the sheet rows, then conditionally export, save and reimport. Only the work
    ''' inside the Try is guarded, so exceptions from the steps before it, including ExecuteUpdate,
    ''' are not caught here and propagate to the caller.
    ''' </summary>
    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles btn_save.Click
        ' The three accumulators and the record count are reset from lookup values on every click,
        ' so values left by an earlier click are overwritten before any row is processed.
        _accumulatedAmount1 = AppHelpers.EnumLookup.GetConstant(39352)
        _accumulatedAmount2 = AppHelpers.EnumLookup.GetConstant(39360)
        _accumulatedAmount3 = AppHelpers.EnumLookup.GetConstant(39368)
        _recordCount = AppHelpers.EnumLookup.GetInt(39376)
        FillReportHeaders(AppHelpers.EnumLookup.GetInt(39380))
        ResetStep(AppHelpers.EnumLookup.GetInt(39384))
        FormatRowFonts()
        ' The wait form is stored in AppSettings so the exit paths below can close the same
        ' instance. ProcessEvents lets it paint before the work that follows runs on the UI
        ' thread.
        AppHelpers.AppSettings.WaitForm = New frm_wait()
        AppHelpers.FormShower.ShowForm(AppHelpers.AppSettings.WaitForm)
        AppHelpers.PendingEventsProcessor.ProcessEvents()
        ' Each of the three spreadsheet controls is checked separately, and SetSheetFlag is called
        ' only on a sheet whose flag reads as enabled, each with its own lookup value. The
        ' worksheet object is fetched again for the call rather than reused.
        If AppHelpers.EnabledFlagReader.IsEnabled(AppHelpers.ComObjectAccess.GetSheetObject(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj))) Then
            AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheetObject(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), AppHelpers.EnumLookup.GetInt(39388) <> 0)
        End If
        If AppHelpers.EnabledFlagReader.IsEnabled(AppHelpers.ComObjectAccess.GetSheetObject(AppHelpers.SheetAccessor.GetWorksheet(Excel_AI))) Then
            AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheetObject(AppHelpers.SheetAccessor.GetWorksheet(Excel_AI)), AppHelpers.EnumLookup.GetInt(39392) <> 0)
        End If
        If AppHelpers.EnabledFlagReader.IsEnabled(AppHelpers.ComObjectAccess.GetSheetObject(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1))) Then
            AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheetObject(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1)), AppHelpers.EnumLookup.GetInt(39396) <> 0)
        End If
        ' When the export reports failure, the handler stops here after closing the wait form, so
        ' no rows are sent and SaveFlag keeps its previous value.
        If Not TryExportTangibleAssets() Then
            AppHelpers.FormCloser.CloseForm(AppHelpers.AppSettings.WaitForm)
            Return
        End If
        ' RowIndexes is replaced with a new empty list on each click before ExecuteUpdate runs
        ' against _remoteServer2, the same server object that receives every row below.
        RowIndexes = AppHelpers.ListFactory.CreateStyle()
        ExecuteUpdate(_remoteServer2)
        ' Any exception in this block is shown after the wait form is closed. The steps after the
        ' one that failed do not run, including the completion message and setting SaveFlag.
        Try
            Dim query As String
            ' pendingExport starts from one lookup value and is reassigned from another only after
            ' a row has been passed to ExecuteReport. Its value in the test after the scan
            ' therefore tells whether at least one row was sent.
            Dim pendingExport As Boolean = AppHelpers.EnumLookup.GetInt(39400) <> 0
            Dim rowIndex As Integer = AppHelpers.EnumLookup.GetInt(39404)
            ' The scan runs only when the key-column cell at a start row taken from a lookup is
            ' not empty. If that cell is blank, no rows are sent, pendingExport keeps its starting
            ' value and control goes straight to the period checks.
            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(39408))), System.Reflection.Missing.Value)))), "", AppHelpers.EnumLookup.GetInt(39412) <> 0) <> 0 Then
                rowIndex = AppHelpers.EnumLookup.GetInt(39416)
                ' A Do...Loop While body runs at least once, so the start row is always examined.
                ' rowIndex then advances by a lookup step until it passes a lookup upper bound, so
                ' the row range is fixed and the scan does not end at the first blank row.
                Do
                    ' Rows whose key cell text is not longer than the lookup threshold are skipped
                    ' without stopping the loop, so gaps in the sheet are passed over.
                    If AppHelpers.CountChecker.GetLength(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value))))) > AppHelpers.EnumLookup.GetInt(39420) Then
                        ' The list carries no names, so each value is identified only by its
                        ' position, and inserting or reordering an Add shifts every later value.
                        ' The Adds below give twenty single-cell values, two category items, two
                        ' more cells and exactly one value from the report-name branch: 25
                        ' entries, or 28 when AiCheckBox is checked.
                        Dim values As ArrayList = AppHelpers.ListFactory.CreateStyle()
                        ' The key cell text goes through StrConv with a conversion mode taken from
                        ' a lookup, so FILTER_Part receives the converted text rather than the raw
                        ' cell.
                        AppHelpers.ListIndexer.Add(values, FILTER_Part(AppHelpers.TextCaseConverter.Convert(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value))), CType(AppHelpers.EnumLookup.GetInt(39424), VbStrConv), AppHelpers.EnumLookup.GetInt(39428))))
                        ' Only this value has a lookup substring removed from its cell text before
                        ' FormatCellValue; the other cells in this block are formatted as read.
                        AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringReplacer.Replace(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value))), AppHelpers.ManifestDataHolder.GetString2(44521), "")))
                        AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43513), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(3179), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43634), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43682), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44524), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44527), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(3176), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44530), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44533), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44536), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44174), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44539), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44542), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44545), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44548), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44551), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(3173), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44227), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        Dim categories As ArrayList = AppHelpers.ListFactory.CreateStyle()
                        ' LoadCategories is given the row's key cell text. The two items taken
                        ' from its result at lookup indices become the 21st and 22nd entries of
                        ' values.
                        categories = LoadCategories(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value))))
                        AppHelpers.ListIndexer.Add(values, AppHelpers.IndexedItemReader.GetItem(categories, AppHelpers.EnumLookup.GetInt(39432)))
                        AppHelpers.ListIndexer.Add(values, AppHelpers.IndexedItemReader.GetItem(categories, AppHelpers.EnumLookup.GetInt(39436)))
                        AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44260), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44278), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        ' Whichever branch of this If/ElseIf/Else runs, it appends exactly one
                        ' value, either a cell value or an empty string, so the list length is the
                        ' same for every report. The first report reads a different column from
                        ' the other two paths.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(ReportName), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(42074)), AppHelpers.EnumLookup.GetInt(39440) <> 0) = 0 Then
                            ' VB's Or does not short-circuit, so all three comparisons run and the
                            ' key cell is read three times. The cell value is added only when the
                            ' row key matches one of the three lookup keys; otherwise an empty
                            ' string holds its position.
                            If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value))))), AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(62287))), AppHelpers.EnumLookup.GetInt(39444) <> 0) = AppHelpers.EnumLookup.GetInt(39448) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value))))), AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.FromString(AppHelpers.ManifestDataHolder.GetString2(62378))), AppHelpers.EnumLookup.GetInt(39452) <> 0) = AppHelpers.EnumLookup.GetInt(39456) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value))))), AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(62449))), AppHelpers.EnumLookup.GetInt(39460) <> 0) = AppHelpers.EnumLookup.GetInt(39464) Then
                                AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43833), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                            Else
                                AppHelpers.ListIndexer.Add(values, "")
                            End If
                        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(ReportName), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(42126)), AppHelpers.EnumLookup.GetInt(39468) <> 0) = 0 Then
                            ' For the second report, only two row keys qualify, and the cell comes
                            ' from the same column as the default branch below.
                            If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value))))), AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(44563))), AppHelpers.EnumLookup.GetInt(39472) <> 0) = AppHelpers.EnumLookup.GetInt(39476) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value))))), AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(44668))), AppHelpers.EnumLookup.GetInt(39480) <> 0) = AppHelpers.EnumLookup.GetInt(39484) Then
                                AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44560), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                            Else
                                AppHelpers.ListIndexer.Add(values, "")
                            End If
                        Else
                            ' Every other report takes this column's value for every row, without
                            ' a key check.
                            AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44560), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        End If
                        ' The three extra values come from Excel_AI at the same row number used
                        ' for ExcelObj, so a row's values from both sheets end up in one list.
                        If AppHelpers.CheckBoxStateReader.IsChecked(AiCheckBox) Then
                            AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(Excel_AI), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43513), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                            AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(Excel_AI), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(3179), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                            AppHelpers.ListIndexer.Add(values, FormatCellValue(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(Excel_AI), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43634), AppHelpers.IndexFormatter.ToText(rowIndex)), System.Reflection.Missing.Value)))))
                        End If
                        ' Each qualifying row is sent as soon as it is built, so an exception at a
                        ' later row leaves the earlier rows already passed to _remoteServer2.
                        ExecuteReport(_remoteServer2, values)
                        pendingExport = AppHelpers.EnumLookup.GetInt(39488) <> 0
                    End If
                    rowIndex = rowIndex + AppHelpers.EnumLookup.GetInt(39492)
                Loop While rowIndex <= AppHelpers.EnumLookup.GetInt(39496)
            End If
            ' The first test converts Original to a number and compares it with a lookup constant,
            ' turning the result into 1 or 0. For example, if Original is below the constant, the
            ' If yields 1, and the branch runs only when the lookup is also 1 and pendingExport
            ' holds True. The ElseIf exports and saves when Original equals a fixed string,
            ' whatever pendingExport holds.
            If (If(Not (AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.Original) >= AppHelpers.EnumLookup.GetConstant(39500)), 1, 0) = AppHelpers.EnumLookup.GetInt(39508)) And pendingExport Then
                ExportWorksheet(_remoteServer2)
                SaveAssetRecords(_remoteServer2)
            ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.Original, AppHelpers.ManifestDataHolder.GetString2(42025), AppHelpers.EnumLookup.GetInt(39512) <> 0) = 0 Then
                ExportWorksheet(_remoteServer2)
                SaveAssetRecords(_remoteServer2)
            End If
            ' This check repeats the ElseIf condition as a separate If, so the reimport runs after
            ' the export and save whenever Original equals that string.
            If AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.Original, AppHelpers.ManifestDataHolder.GetString2(42025), AppHelpers.EnumLookup.GetInt(39516) <> 0) = 0 Then
                ' _command and three of the data sets get fresh instances here. The five
                ' GetDataSet calls fill the data sets in order before ImportTangibleAssets, which
                ' reads _acquisitionData and _assetData through BuildFilterString and
                ' _assetDataSet in its row loops.
                _command = AppHelpers.CommandFactory.CreateCommand()
                _assetData = AppHelpers.DataSetFactory.CreateDataSet()
                _currentData = AppHelpers.DataSetFactory.CreateDataSet()
                _summaryDataSet = AppHelpers.DataSetFactory.CreateDataSet()
                ' Each GetDataSet call uses the shared connection, reports through
                ' AppSettings.ConnectionStatus, and fills the data set passed as the fourth
                ' argument under the table name given last.
                query = AppHelpers.ManifestDataHolder.GetString2(44800)
                _remoteServer2.GetDataSet(AppHelpers.AppSettings.Connection, query, AppHelpers.AppSettings.ConnectionStatus, _acquisitionData, AppHelpers.ManifestDataHolder.GetString2(44861))
                query = AppHelpers.ManifestDataHolder.GetString2(44894)
                _remoteServer2.GetDataSet(AppHelpers.AppSettings.Connection, query, AppHelpers.AppSettings.ConnectionStatus, _assetData, AppHelpers.ManifestDataHolder.GetString2(44953))
                query = AppHelpers.ManifestDataHolder.GetString2(44984)
                _remoteServer2.GetDataSet(AppHelpers.AppSettings.Connection, query, AppHelpers.AppSettings.ConnectionStatus, _currentData, AppHelpers.ManifestDataHolder.GetString2(45037))
                query = AppHelpers.ManifestDataHolder.GetString2(45062)
                _remoteServer2.GetDataSet(AppHelpers.AppSettings.Connection, query, AppHelpers.AppSettings.ConnectionStatus, _summaryDataSet, AppHelpers.ManifestDataHolder.GetString2(45131))
                ' The last query is built from a fixed text and ReportName, and its result table
                ' in _assetDataSet is named after ReportName.
                query = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45172), ReportName)
                _remoteServer2.GetDataSet(AppHelpers.AppSettings.Connection, query, AppHelpers.AppSettings.ConnectionStatus, _assetDataSet, ReportName)
                ' Exceptions inside ImportTangibleAssets' Try are shown there, so the handler
                ' still goes on to LoadInitialDataSet and the completion message when the import
                ' fails part way.
                ImportTangibleAssets()
            End If
            ' LoadInitialDataSet runs on every pass that gets this far, whether or not the export
            ' and reimport branches ran.
            LoadInitialDataSet()
            AppHelpers.FormCloser.CloseForm(AppHelpers.AppSettings.WaitForm)
            AppHelpers.MessageBoxHelper.Show(AppHelpers.ManifestDataHolder.GetString2(45201), CType(AppHelpers.EnumLookup.GetInt(39520), MsgBoxStyle), Nothing)
            ' SaveFlag is set only at the end of a pass that reaches this point without an
            ' exception.
            AppHelpers.AppSettings.SaveFlag = AppHelpers.EnumLookup.GetInt(39524) <> 0
        Catch ex As Exception
            AppHelpers.FormCloser.CloseForm(AppHelpers.AppSettings.WaitForm)
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads one integer setting named by name. It selects rows from a table of _acquisitionData
    ''' with a filter that puts name between two fixed pieces, takes the row at a lookup index and
    ''' converts one column to Integer. Any exception, such as no matching row or a value that
    ''' cannot be converted, yields a lookup fallback instead, so callers cannot tell a missing
    ''' setting from a stored one equal to that fallback.
    ''' </summary>
    Private Function ReadMainValue(name As String) As Integer
        Dim result As Integer
        Try
            result = AppHelpers.IntConverter.ToInteger(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.[Select](AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_acquisitionData), AppHelpers.EnumLookup.GetInt(39528)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45226), name, AppHelpers.ManifestDataHolder.GetString2(12688)))(AppHelpers.EnumLookup.GetInt(39532)), AppHelpers.ManifestDataHolder.GetString2(26016)))
        Catch ex As Exception
            result = AppHelpers.EnumLookup.GetInt(39536)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Does the same lookup as ReadMainValue, with the same filter and column names, but against
    ''' _assetData, which OnFormLoad recreates and fills just before ImportTangibleAssets runs. Its
    ''' fallback on failure comes from its own lookup.
    ''' </summary>
    Private Function ReadSecondaryValue(name As String) As Integer
        Dim result As Integer
        Try
            result = AppHelpers.IntConverter.ToInteger(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.[Select](AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(39540)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45226), name, AppHelpers.ManifestDataHolder.GetString2(12688)))(AppHelpers.EnumLookup.GetInt(39544)), AppHelpers.ManifestDataHolder.GetString2(26016)))
        Catch ex As Exception
            result = AppHelpers.EnumLookup.GetInt(39548)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Builds the key list that ImportTangibleAssets splices into its two statements. As a side
    ''' effect it refreshes _codeColumn, _endRow, _altCodeColumn and _altValueColumn, so each call
    ''' rereads them from the data sets.
    ''' </summary>
    Private Function BuildFilterString() As String
        Dim filter As String = ""
        _codeColumn = ReadMainValue(AppHelpers.ManifestDataHolder.GetString2(45243))
        _endRow = ReadMainValue(AppHelpers.ManifestDataHolder.GetString2(45282))
        _altCodeColumn = ReadSecondaryValue(AppHelpers.ManifestDataHolder.GetString2(45243))
        _altValueColumn = ReadSecondaryValue(AppHelpers.ManifestDataHolder.GetString2(45282))
        ' Rows whose text in one column contains this value are left out of the key list below.
        Dim excludedKey As Integer = ReadMainValue(AppHelpers.ManifestDataHolder.GetString2(45365))
        Try
            Dim table As DataTable = AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_acquisitionData), AppHelpers.EnumLookup.GetInt(39552))
            ' The selection filter is made of five pieces joined in order: fixed text, _endRow,
            ' fixed text, _codeColumn, fixed text. The array length and slot indices all come from
            ' lookups, so they must stay consistent with each other.
            Dim parts As String() = New String(AppHelpers.EnumLookup.GetInt(39556) - 1) {}
            parts(AppHelpers.EnumLookup.GetInt(39560)) = AppHelpers.ManifestDataHolder.GetString2(45430)
            parts(AppHelpers.EnumLookup.GetInt(39564)) = AppHelpers.IndexFormatter.ToText(_endRow)
            parts(AppHelpers.EnumLookup.GetInt(39568)) = AppHelpers.ManifestDataHolder.GetString2(45457)
            parts(AppHelpers.EnumLookup.GetInt(39572)) = AppHelpers.IndexFormatter.ToText(_codeColumn)
            parts(AppHelpers.EnumLookup.GetInt(39576)) = AppHelpers.ManifestDataHolder.GetString2(45498)
            Dim rows As DataRow() = AppHelpers.RowSelector2.[Select](table, AppHelpers.ArrayJoiner.JoinValues(parts))
            Dim index As Integer = AppHelpers.EnumLookup.GetInt(39580)
            ' Each passing row appends its key column value followed by a separator. For example,
            ' with two passing rows whose keys are K1 and K2, filter grows from the empty string
            ' to K1 plus separator, then to that plus K2 plus separator, and the step after the
            ' loop adds the closing text.
            Do While index < rows.Length
                Dim row As DataRow = rows(index)
                If Not AppHelpers.StringMatcher.Contains(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(45505))), AppHelpers.IndexBoxer.ToValue(excludedKey)) Then
                    filter = AppHelpers.FilterBuilder3.BuildFilter(filter, AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(26016))), AppHelpers.ManifestDataHolder.GetString2(4555))
                End If
                index = index + AppHelpers.EnumLookup.GetInt(39584)
            Loop
        Catch ex As Exception
        End Try
        ' An exception during the scan is swallowed and the keys gathered so far are kept. The
        ' closing text is appended either way, so with no passing rows the result is the closing
        ' text alone.
        filter = AppHelpers.FilterBuilder.BuildFilter(filter, AppHelpers.ManifestDataHolder.GetString2(45514))
        Return filter
    End Function

    ''' <summary>
    ''' Runs two statements built from the key filter. It then applies the original-period and
    ''' current-period movements column by column and finally sends the sheet values. Exceptions are
    ''' shown, and a failure part way through skips everything after it.
    ''' </summary>
    Private Sub ImportTangibleAssets()
        ' The connection is set up outside the Try, so an exception here is not shown by this
        ' method's Catch; it reaches the Catch in OnFormLoad.
        _remoteServer3.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(39588))
        Dim query As String
        Dim originalRows As DataRow()
        Dim originalIndex As Integer
        Dim originalRow As DataRow
        Dim currentRows As DataRow()
        Dim currentIndex As Integer
        Dim currentRow As DataRow
        Try
            ' The key list from BuildFilterString sits between a fixed prefix and suffix.
            ' BuildFilterString is called again for the second statement and rereads its four
            ' fields then.
            query = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45526), BuildFilterString(), AppHelpers.ManifestDataHolder.GetString2(43345))
            ' ConnectionStatus is shown unless both the returned result equals a lookup value and
            ' the status comparison with the empty string gives the expected lookup result. Either
            ' way, execution goes on to the next step, so only exceptions stop the method.
            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.CompareEqual(_remoteServer3.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, query, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(39592), AppHelpers.EnumLookup.GetInt(39596) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(39600) <> 0) = AppHelpers.EnumLookup.GetInt(39604))) Then
                AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
            End If
            ' The connection is set up again before the second statement, with its own lookup
            ' flag.
            _remoteServer3.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(39608))
            query = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45611), BuildFilterString(), AppHelpers.ManifestDataHolder.GetString2(43345))
            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.CompareEqual(_remoteServer3.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, query, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(39612), AppHelpers.EnumLookup.GetInt(39616) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(39620) <> 0) = AppHelpers.EnumLookup.GetInt(39624))) Then
                AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
            End If
            ' Rows of the ReportName table are selected where one column equals
            ' AppSettings.Original, with a third fixed text passed to SelectRows. The
            ' current-period pass repeats this with AppSettings.Current, and the original rows are
            ' processed first.
            originalRows = AppHelpers.RowSelector.SelectRows(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetDataSet), AppHelpers.EnumLookup.GetInt(39628)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45712), AppHelpers.AppSettings.Original), AppHelpers.ManifestDataHolder.GetString2(45729))
            originalIndex = AppHelpers.EnumLookup.GetInt(39632)
            Do While originalIndex < originalRows.Length
                originalRow = originalRows(originalIndex)
                ' Every column of the row's table is visited except eight fixed names, and every
                ' other column the query returns is treated as a value column. For example, a
                ' table with ten columns yields two ProcessAssetTree calls per row, so three
                ' original rows make six calls.
                For Each column As DataColumn In AppHelpers.SchemaReader.GetColumns(AppHelpers.RowTableReader.GetTable(originalRow))
                    If (AppHelpers.StringComparer.CompareString(AppHelpers.ColumnName.GetName(column), AppHelpers.ManifestDataHolder.GetString2(45762), AppHelpers.EnumLookup.GetInt(39636) <> 0) <> AppHelpers.EnumLookup.GetInt(39640)) And (AppHelpers.StringComparer.CompareString(AppHelpers.ColumnName.GetName(column), AppHelpers.ManifestDataHolder.GetString2(45787), AppHelpers.EnumLookup.GetInt(39644) <> 0) <> AppHelpers.EnumLookup.GetInt(39648)) And (AppHelpers.StringComparer.CompareString(AppHelpers.ColumnName.GetName(column), AppHelpers.ManifestDataHolder.GetString2(45816), AppHelpers.EnumLookup.GetInt(39652) <> 0) <> AppHelpers.EnumLookup.GetInt(39656)) And (AppHelpers.StringComparer.CompareString(AppHelpers.ColumnName.GetName(column), AppHelpers.ManifestDataHolder.GetString2(45839), AppHelpers.EnumLookup.GetInt(39660) <> 0) <> AppHelpers.EnumLookup.GetInt(39664)) And (AppHelpers.StringComparer.CompareString(AppHelpers.ColumnName.GetName(column), AppHelpers.ManifestDataHolder.GetString2(45848), AppHelpers.EnumLookup.GetInt(39668) <> 0) <> AppHelpers.EnumLookup.GetInt(39672)) And (AppHelpers.StringComparer.CompareString(AppHelpers.ColumnName.GetName(column), AppHelpers.ManifestDataHolder.GetString2(45859), AppHelpers.EnumLookup.GetInt(39676) <> 0) <> AppHelpers.EnumLookup.GetInt(39680)) And (AppHelpers.StringComparer.CompareString(AppHelpers.ColumnName.GetName(column), AppHelpers.ManifestDataHolder.GetString2(45870), AppHelpers.EnumLookup.GetInt(39684) <> 0) <> AppHelpers.EnumLookup.GetInt(39688)) And (AppHelpers.StringComparer.CompareString(AppHelpers.ColumnName.GetName(column), AppHelpers.ManifestDataHolder.GetString2(45881), AppHelpers.EnumLookup.GetInt(39692) <> 0) <> AppHelpers.EnumLookup.GetInt(39696)) Then
                        ' Each call receives the column's value as a number, the row's value in
                        ' one excluded column, the column name, the shared _command and the row's
                        ' value in a second excluded column. Those two excluded columns supply
                        ' context and are not processed themselves.
                        ProcessAssetTree(AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(originalRow, AppHelpers.ColumnName.GetName(column)))), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(originalRow, AppHelpers.ManifestDataHolder.GetString2(45787)))), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ColumnName.GetName(column))), _command, AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(originalRow, AppHelpers.ManifestDataHolder.GetString2(45839))))
                    End If
                Next
                originalIndex = originalIndex + AppHelpers.EnumLookup.GetInt(39700)
            Loop
            currentRows = AppHelpers.RowSelector.SelectRows(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetDataSet), AppHelpers.EnumLookup.GetInt(39704)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45712), AppHelpers.AppSettings.Current), AppHelpers.ManifestDataHolder.GetString2(45729))
            currentIndex = AppHelpers.EnumLookup.GetInt(39708)
            Do While currentIndex < currentRows.Length
                currentRow = currentRows(currentIndex)
                For Each column As DataColumn In AppHelpers.SchemaReader.GetColumns(AppHelpers.RowTableReader.GetTable(currentRow))
                    ' This exclusion list repeats the one in the original-period loop. The two
                    ' must stay identical, or a column would be handled in one period but not the
                    ' other.
                    If (AppHelpers.StringComparer.CompareString(AppHelpers.ColumnName.GetName(column), AppHelpers.ManifestDataHolder.GetString2(45762), AppHelpers.EnumLookup.GetInt(39712) <> 0) <> AppHelpers.EnumLookup.GetInt(39716)) And (AppHelpers.StringComparer.CompareString(AppHelpers.ColumnName.GetName(column), AppHelpers.ManifestDataHolder.GetString2(45787), AppHelpers.EnumLookup.GetInt(39720) <> 0) <> AppHelpers.EnumLookup.GetInt(39724)) And (AppHelpers.StringComparer.CompareString(AppHelpers.ColumnName.GetName(column), AppHelpers.ManifestDataHolder.GetString2(45816), AppHelpers.EnumLookup.GetInt(39728) <> 0) <> AppHelpers.EnumLookup.GetInt(39732)) And (AppHelpers.StringComparer.CompareString(AppHelpers.ColumnName.GetName(column), AppHelpers.ManifestDataHolder.GetString2(45839), AppHelpers.EnumLookup.GetInt(39736) <> 0) <> AppHelpers.EnumLookup.GetInt(39740)) And (AppHelpers.StringComparer.CompareString(AppHelpers.ColumnName.GetName(column), AppHelpers.ManifestDataHolder.GetString2(45848), AppHelpers.EnumLookup.GetInt(39744) <> 0) <> AppHelpers.EnumLookup.GetInt(39748)) And (AppHelpers.StringComparer.CompareString(AppHelpers.ColumnName.GetName(column), AppHelpers.ManifestDataHolder.GetString2(45859), AppHelpers.EnumLookup.GetInt(39752) <> 0) <> AppHelpers.EnumLookup.GetInt(39756)) And (AppHelpers.StringComparer.CompareString(AppHelpers.ColumnName.GetName(column), AppHelpers.ManifestDataHolder.GetString2(45870), AppHelpers.EnumLookup.GetInt(39760) <> 0) <> AppHelpers.EnumLookup.GetInt(39764)) And (AppHelpers.StringComparer.CompareString(AppHelpers.ColumnName.GetName(column), AppHelpers.ManifestDataHolder.GetString2(45881), AppHelpers.EnumLookup.GetInt(39768) <> 0) <> AppHelpers.EnumLookup.GetInt(39772)) Then
                        ' Current-period values go to ApplyAdjustment in the same argument order
                        ' that ProcessAssetTree receives.
                        ApplyAdjustment(AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(currentRow, AppHelpers.ColumnName.GetName(column)))), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(currentRow, AppHelpers.ManifestDataHolder.GetString2(45787)))), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ColumnName.GetName(column))), _command, AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(currentRow, AppHelpers.ManifestDataHolder.GetString2(45839))))
                    End If
                Next
                currentIndex = currentIndex + AppHelpers.EnumLookup.GetInt(39776)
            Loop
            ' This runs only when both passes finish without an exception.
            ExportSheetValuesToServer()
        Catch ex As Exception
            ' Showing the message here instead of rethrowing lets OnFormLoad continue to its
            ' completion message after a failed import.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
