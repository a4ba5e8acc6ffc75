' Fills an Excel worksheet with report values fetched from a remote server, and shows or hides a
' load button depending on whether data exists for another year. FILL_CORE_DATA first picks the
' year to query (_convertedYear) from _refreshMode or the cmb_year selection, and may probe a
' second company/year source to set btn_Load's visibility and caption. It then loads _dataSet2
' through _remoteServer for _reportType and that year, and takes the last sheet row from the
' active cell address in ExcelObj. Finally it walks rows and columns, matching each column's key
' against _dataSet2, and writes serial numbers, values and underline formatting into the sheet.
' The two pattern helpers wrap a regex match on a pattern text read from manifest data.
Imports System.Data.OleDb
Imports System.Reflection

Partial Public Class Frm_FillTypedTable
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Control runs in three stages: choose _convertedYear, load _dataSet2 with that year, then
    ''' fill the sheet. _convertedYear must be set before the load at the end of the branching,
    ''' because that load's query uses it.
    ''' </summary>
    Private Sub FILL_CORE_DATA()
        Dim intRow As Integer
        Dim strValue As String
        Dim intSerialNo As Integer
        Dim gstrUnit As String
        Dim intNewcount As Integer
        Dim intNewCount1 As Integer
        Dim gdsData As DataSet
        Dim strConnSource As String
        Dim connectionString As String
        Dim dblYear As Double

        ' In refresh mode the year is always taken from AppSettings.Original. The other two
        ' branches take it from the year chosen in cmb_year.
        If _refreshMode = AppHelpers.EnumLookup.GetInt(109984) Then
            _convertedYear = AppHelpers.CodeConverter.ToNumber(AppHelpers.AppSettings.Original)
            ' btn_Load's visibility is set here first. The nested checks below may override it, or
            ' leave this value in place when a test fails.
            AppHelpers.VisibilitySetter.Apply(btn_Load, AppHelpers.EnumLookup.GetInt(109988) <> 0)
            ' Each side turns a Boolean into 1 or 0 and compares it with a looked-up flag. The
            ' probe runs only when both the Original-year threshold test and the grp_year shown
            ' state match their expected flags.
            If (If(Not (AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.Original) >= AppHelpers.EnumLookup.GetConstant(109992)), 1, 0) = AppHelpers.EnumLookup.GetInt(110000)) And (If(AppHelpers.ControlStateChecker.IsShown(grp_year), 1, 0) = AppHelpers.EnumLookup.GetInt(110004)) Then
                ' The array size and every slot index come from EnumLookup. JoinValues below
                ' builds the existence-check text from these parts in slot order, not in the order
                ' the lines are written.
                Dim strQueryParts(AppHelpers.EnumLookup.GetInt(110008) - 1) As String
                strQueryParts(AppHelpers.EnumLookup.GetInt(110012)) = AppHelpers.AppPaths2.GetPath()
                strQueryParts(AppHelpers.EnumLookup.GetInt(110016)) = AppHelpers.ManifestDataHolder.GetString2(58025)
                strQueryParts(AppHelpers.EnumLookup.GetInt(110020)) = AppHelpers.TextConverter.Normalize(AppHelpers.AppSettings.Current)
                strQueryParts(AppHelpers.EnumLookup.GetInt(110024)) = AppHelpers.ManifestDataHolder.GetString2(58046)
                strQueryParts(AppHelpers.EnumLookup.GetInt(110028)) = AppHelpers.AppSettings.CompanyId
                strQueryParts(AppHelpers.EnumLookup.GetInt(110032)) = AppHelpers.ManifestDataHolder.GetString2(45517)
                ' If the check fails, gdsData is never created and btn_Load keeps the visibility
                ' set above.
                If _remoteServer.CheckIfExists(AppHelpers.AppPaths2.GetPath(), AppHelpers.ArrayJoiner.JoinValues(strQueryParts), AppHelpers.AppSettings.ConnectionStatus) Then
                    gdsData = AppHelpers.DataSetFactory.Create()
                    ' Builds a connection source for the other year by replacing the Original-year
                    ' fragment with the Current-year fragment inside the main connection string.
                    ' Both fragments wrap their year between the same two manifest strings.
                    strConnSource = AppHelpers.StringReplacer.Replace(AppHelpers.AppSettings.ConnectionString, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(80682), AppHelpers.AppSettings.Original, AppHelpers.ManifestDataHolder.GetString2(43345)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(80682), AppHelpers.AppSettings.Current, AppHelpers.ManifestDataHolder.GetString2(43345)))
                    connectionString = ""
                    ' connectionString starts empty and goes to InitialiseConn before GetDataSet
                    ' uses it as its connection argument, so these two calls must keep this order.
                    _remoteServer.InitialiseConn(connectionString, AppHelpers.FilterBuilder3.BuildFilter(strConnSource, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(110036))
                    ' This branch queries for a year offset from _convertedYear. The combo branch
                    ' below queries with _convertedYear itself.
                    dblYear = AppHelpers.DoubleConverter.ToDouble(_convertedYear) - AppHelpers.EnumLookup.GetConstant(110040)
                    ' The result lands in gdsData under the table name from manifest string 13055.
                    ' The row checks below read a table by index, not by that name.
                    _remoteServer.GetDataSet(connectionString, AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(128745), AppHelpers.SessionState.ToStr(_reportType), AppHelpers.ManifestDataHolder.GetString2(42244), dblYear.ToString()) & "", AppHelpers.AppSettings.ConnectionStatus, gdsData, AppHelpers.ManifestDataHolder.GetString2(13055))
                    ' An empty or missing result table takes the Else branch, which sets
                    ' btn_Load's visibility without changing its caption.
                    If AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(gdsData), AppHelpers.EnumLookup.GetInt(110048)))) > AppHelpers.EnumLookup.GetInt(110052) Then
                        ' Reads one cell from one row of the result, cleans it and converts it to
                        ' a number. Only a value above the looked-up constant leads to the caption
                        ' update.
                        If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ColumnReader.GetItem(AppHelpers.DataRowAccessor.GetRow(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(gdsData), AppHelpers.EnumLookup.GetInt(110056))), AppHelpers.EnumLookup.GetInt(110060)), AppHelpers.EnumLookup.GetInt(110064)))) > AppHelpers.EnumLookup.GetConstant(110068) Then
                            ' The caption year is derived from AppSettings.Current, not from
                            ' _convertedYear or the dblYear value used in the query.
                            dblYear = AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.Current) - AppHelpers.EnumLookup.GetConstant(110076)
                            ' Builds the caption from four parts in order: a manifest prefix, the
                            ' derived year, a manifest separator and the Current year text.
                            AppHelpers.ButtonTextSetter.SetText(btn_Load, AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(128840), dblYear.ToString(), AppHelpers.ManifestDataHolder.GetString2(6934), AppHelpers.AppSettings.Current))
                            AppHelpers.VisibilitySetter.Apply(btn_Load, AppHelpers.EnumLookup.GetInt(110084) <> 0)
                        Else
                            AppHelpers.VisibilitySetter.Apply(btn_Load, AppHelpers.EnumLookup.GetInt(110088) <> 0)
                        End If
                    Else
                        AppHelpers.VisibilitySetter.Apply(btn_Load, AppHelpers.EnumLookup.GetInt(110092) <> 0)
                    End If
                End If
            End If
        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.UpperCaseConverter.ToUpper(AppHelpers.ComboSelection.GetSelected(cmb_year)), AppHelpers.ManifestDataHolder.GetString2(128871), AppHelpers.EnumLookup.GetInt(110096) <> 0) = 0 Then
            ' Choosing this combo entry only sets the year. It does not probe for other-year data
            ' or touch btn_Load.
            _convertedYear = AppHelpers.CodeConverter.ToNumber(AppHelpers.AppSettings.Original)
        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.UpperCaseConverter.ToUpper(AppHelpers.ComboSelection.GetSelected(cmb_year)), AppHelpers.ManifestDataHolder.GetString2(128896), AppHelpers.EnumLookup.GetInt(110100) <> 0) = 0 Then
            ' Choosing this combo entry queries the Current year and then runs the same existence
            ' probe as the refresh branch, but under a different guard.
            _convertedYear = AppHelpers.CodeConverter.ToNumber(AppHelpers.AppSettings.Current)
            ' Here the threshold test on Original is applied directly, without the 1/0 flag
            ' comparison or the grp_year condition used in the refresh branch.
            If AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.Original) >= AppHelpers.EnumLookup.GetConstant(110104) Then
                Dim strQueryParts(AppHelpers.EnumLookup.GetInt(110112) - 1) As String
                strQueryParts(AppHelpers.EnumLookup.GetInt(110116)) = AppHelpers.AppPaths2.GetPath()
                strQueryParts(AppHelpers.EnumLookup.GetInt(110120)) = AppHelpers.ManifestDataHolder.GetString2(58025)
                strQueryParts(AppHelpers.EnumLookup.GetInt(110124)) = AppHelpers.TextConverter.Normalize(AppHelpers.AppSettings.Current)
                strQueryParts(AppHelpers.EnumLookup.GetInt(110128)) = AppHelpers.ManifestDataHolder.GetString2(58046)
                strQueryParts(AppHelpers.EnumLookup.GetInt(110132)) = AppHelpers.AppSettings.CompanyId
                strQueryParts(AppHelpers.EnumLookup.GetInt(110136)) = AppHelpers.ManifestDataHolder.GetString2(45517)
                If _remoteServer.CheckIfExists(AppHelpers.AppPaths2.GetPath(), AppHelpers.ArrayJoiner.JoinValues(strQueryParts), AppHelpers.AppSettings.ConnectionStatus) Then
                    ' The OE-suffixed locals keep this probe apart from the variables declared at
                    ' the top of the method. dblYear is still shared with the refresh branch and
                    ' is overwritten below.
                    Dim gdsDataOE As DataSet = AppHelpers.DataSetFactory.Create()
                    Dim strConnSourceOE As String = AppHelpers.StringReplacer.Replace(AppHelpers.AppSettings.ConnectionString, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(80682), AppHelpers.AppSettings.Original, AppHelpers.ManifestDataHolder.GetString2(43345)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(80682), AppHelpers.AppSettings.Current, AppHelpers.ManifestDataHolder.GetString2(43345)))
                    Dim connectionStringOE As String = ""
                    ' As in the refresh branch, InitialiseConn must run before GetDataSet, which
                    ' reuses connectionStringOE.
                    _remoteServer.InitialiseConn(connectionStringOE, AppHelpers.FilterBuilder3.BuildFilter(strConnSourceOE, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(110140))
                    ' Unlike the refresh branch, the year in this query is _convertedYear
                    ' formatted by IndexFormatter, with no offset.
                    _remoteServer.GetDataSet(connectionStringOE, AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(128745), AppHelpers.SessionState.ToStr(_reportType), AppHelpers.ManifestDataHolder.GetString2(42244), AppHelpers.IndexFormatter.ToText(_convertedYear)) & "", AppHelpers.AppSettings.ConnectionStatus, gdsDataOE, AppHelpers.ManifestDataHolder.GetString2(13055))
                    If AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(gdsDataOE), AppHelpers.EnumLookup.GetInt(110144)))) > AppHelpers.EnumLookup.GetInt(110148) Then
                        ' Same single-cell threshold test as in the refresh branch. Only a value
                        ' above the constant changes the button caption.
                        If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ColumnReader.GetItem(AppHelpers.DataRowAccessor.GetRow(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(gdsDataOE), AppHelpers.EnumLookup.GetInt(110152))), AppHelpers.EnumLookup.GetInt(110156)), AppHelpers.EnumLookup.GetInt(110160)))) > AppHelpers.EnumLookup.GetConstant(110164) Then
                            dblYear = AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.Current) - AppHelpers.EnumLookup.GetConstant(110172)
                            AppHelpers.ButtonTextSetter.SetText(btn_Load, AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(128840), dblYear.ToString(), AppHelpers.ManifestDataHolder.GetString2(6934), AppHelpers.AppSettings.Current))
                            AppHelpers.VisibilitySetter.Apply(btn_Load, AppHelpers.EnumLookup.GetInt(110180) <> 0)
                        Else
                            AppHelpers.VisibilitySetter.Apply(btn_Load, AppHelpers.EnumLookup.GetInt(110184) <> 0)
                        End If
                    Else
                        AppHelpers.VisibilitySetter.Apply(btn_Load, AppHelpers.EnumLookup.GetInt(110188) <> 0)
                    End If
                End If
            End If
        End If
        ' Every path reaches this point. _dataSet2 is rebuilt on each call, so values from an
        ' earlier fill never carry over.
        _dataSet2 = AppHelpers.DataSetFactory.Create()
        ' Unlike the probes, this load uses the shared AppSettings.Connection and the unmodified
        ' connection string for the current company.
        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(110192))
        ' The result table is named with manifest string 13055. Every TableLookup in the fill loop
        ' uses that same name, so the two must stay in step.
        _remoteServer.GetDataSet(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(128923), AppHelpers.SessionState.ToStr(_reportType), AppHelpers.ManifestDataHolder.GetString2(42244), AppHelpers.IndexFormatter.ToText(_convertedYear)) & "", AppHelpers.AppSettings.ConnectionStatus, _dataSet2, AppHelpers.ManifestDataHolder.GetString2(13055))
        Try
            ' Derives the last row to fill from the active cell's address text. It takes the part
            ' after a manifest separator, plus a looked-up offset, and rounds that to an integer.
            AppHelpers.AppSettings.ScrollOffsetY = CInt(AppHelpers.IntegerConverter.Round(AppHelpers.NumberConverter.Format(AppHelpers.StringSlicer.Substring(AppHelpers.ActiveCellAddressReader.ReadText(ExcelObj), AppHelpers.CharIndexFinder.IndexOf(AppHelpers.ActiveCellAddressReader.ReadText(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(58819)) + AppHelpers.EnumLookup.GetInt(110196)))))
        Catch ex As Exception
            ' If the address text cannot be sliced or converted, the last row falls back to a
            ' fixed looked-up value instead of stopping the fill.
            AppHelpers.AppSettings.ScrollOffsetY = AppHelpers.EnumLookup.GetInt(110200)
        End Try

        strValue = ""
        _insertCommand = AppHelpers.CommandFactory.Create()
        _clearCommand = AppHelpers.CommandFactory.Create()
        ' intSerialNo holds the running number written into the first column. It starts from a
        ' looked-up value and advances once per sheet row.
        intSerialNo = AppHelpers.EnumLookup.GetInt(110204)
        gstrUnit = ""
        ' intNewCount1 is the base column. Every column letter in the loop is intNewCount1 plus
        ' the inner counter, and the serial number goes into the base column itself.
        intNewCount1 = AppHelpers.EnumLookup.GetInt(110208)
        Try
            ' Any exception inside these loops ends the fill and is shown to the user. Cells
            ' written so far stay in the sheet.
            For intRow = AppHelpers.EnumLookup.GetInt(110212) To AppHelpers.AppSettings.ScrollOffsetY Step AppHelpers.EnumLookup.GetInt(110256)
                ' The inner loop visits each data column up to _columnSpan for the current sheet
                ' row.
                For intNewcount = AppHelpers.EnumLookup.GetInt(110220) To _columnSpan Step AppHelpers.EnumLookup.GetInt(110248)
                    ' The row number used to build the lookup key is offset from intRow by a
                    ' looked-up amount.
                    Dim intPrevRow As Integer = intRow - AppHelpers.EnumLookup.GetInt(110224)
                    ' Builds the lookup key by joining a text made from intPrevRow and a manifest
                    ' suffix with the value of this column's cell at a fixed row part. For
                    ' example, two columns with different values in that cell give different keys
                    ' on the same row.
                    gstrUnit = AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner.Join(AppHelpers.FilterBuilder.BuildFilter(intPrevRow.ToString(), AppHelpers.ManifestDataHolder.GetString2(126228)), AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(intNewCount1 + intNewcount), AppHelpers.ManifestDataHolder.GetString2(12221)), Missing.Value), Missing.Value)))
                    ' A column is written only when _dataSet2 has rows matching the key. Cells
                    ' with no match are left untouched, including their formatting.
                    If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet2), AppHelpers.ManifestDataHolder.GetString2(13055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(129004), AppHelpers.SessionState.ToStr(gstrUnit), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(110228) Then
                        ' If the column's heading cell, once normalized, contains the normalized
                        ' manifest marker, the value gets a manifest prefix. Otherwise it is
                        ' written as is.
                        If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(intNewCount1 + intNewcount), AppHelpers.ManifestDataHolder.GetString2(128674)), Missing.Value)))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(129031))) Then
                            ' The same Select with the same filter runs up to three times per
                            ' cell, so a change to the filter must be made in all three places.
                            strValue = AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner.Join(AppHelpers.ManifestDataHolder.GetString2(12688), AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet2), AppHelpers.ManifestDataHolder.GetString2(13055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(129004), AppHelpers.SessionState.ToStr(gstrUnit), AppHelpers.ManifestDataHolder.GetString2(12688)))(AppHelpers.EnumLookup.GetInt(110232)), AppHelpers.ManifestDataHolder.GetString2(21383))))
                        Else
                            strValue = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet2), AppHelpers.ManifestDataHolder.GetString2(13055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(129004), AppHelpers.SessionState.ToStr(gstrUnit), AppHelpers.ManifestDataHolder.GetString2(12688)))(AppHelpers.EnumLookup.GetInt(110236)), AppHelpers.ManifestDataHolder.GetString2(21383)))
                        End If
                        ' The serial number is written only into an empty first-column cell, so
                        ' existing entries there are kept. It is written once per row, and only
                        ' after some column on that row has matched.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(intNewCount1), intRow.ToString()), Missing.Value), Missing.Value))), "", AppHelpers.EnumLookup.GetInt(110240) <> 0) = 0 Then
                            AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(intNewCount1), intRow.ToString()), Missing.Value), Missing.Value, intSerialNo.ToString())
                        End If
                        ' Overwrites the data cell with the normalized value, whatever it held
                        ' before.
                        AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(intNewCount1 + intNewcount), intRow.ToString()), Missing.Value), Missing.Value, AppHelpers.TextConverter.Normalize(strValue))
                        Try
                            ' Reads the written cell back so the underline choice is based on what
                            ' the sheet actually shows.
                            Dim strCellText As String = ReadCellText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(intNewCount1 + intNewcount), intRow.ToString()), Missing.Value))
                            ' An empty LookupValue result gives a double underline, and any other
                            ' result gives a single underline.
                            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(LookupValue(strCellText)), "", AppHelpers.EnumLookup.GetInt(110244) <> 0) = 0 Then
                                SetDoubleUnderline(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(intNewCount1 + intNewcount), intRow.ToString()), Missing.Value))
                            Else
                                SetSingleUnderline(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(intNewCount1 + intNewcount), intRow.ToString()), Missing.Value))
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                Next
                ' The serial number advances after every row, even when no column on that row
                ' matched, so a gap appears for each unmatched row.
                intSerialNo += AppHelpers.EnumLookup.GetInt(110252)
            Next
        Catch ex As Exception
            ' Only the message is shown. Rows already filled before the error stay in the sheet
            ' and are not rolled back.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the regex match result for a pattern text read from manifest data, converted to
    ''' Boolean by BoolParser.
    ''' </summary>
    Private Function MatchesFirstPattern(value As String) As Boolean
        Return AppHelpers.BoolParser.Parse(AppHelpers.StringOps.Match(AppHelpers.RegexFactory.GetPattern(AppHelpers.ManifestDataHolder.GetString2(129060)), value))
    End Function

    ''' <summary>
    ''' Works like MatchesFirstPattern but reads its pattern text from a different manifest entry.
    ''' </summary>
    Private Function MatchesSecondPattern(value As String) As Boolean
        Return AppHelpers.BoolParser.Parse(AppHelpers.StringOps.Match(AppHelpers.RegexFactory.GetPattern(AppHelpers.ManifestDataHolder.GetString2(50092)), value))
    End Function

End Class
