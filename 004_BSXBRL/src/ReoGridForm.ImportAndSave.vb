Imports unvell.ReoGrid

Partial Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Event handler that blanks cells in rows of the current selection, driven by a per-row server
    ''' lookup. It does nothing unless _reportCode equals a stored code. A row is only considered
    ''' when a fixed key column in that row holds non-blank text. Any exception silently ends the
    ''' whole pass, and rows already blanked stay blank.
    ''' </summary>
    Private Sub ImportGridData(sender As Object, e As EventArgs)
        Try
            ' The third argument of CompareString picks the text-compare mode from a lookup value.
            ' A result of zero means the two strings are equal under that mode, and the same
            ' pattern is used for every string comparison in this file.
            If AppHelpers.StringComparer.CompareString(_reportCode, AppHelpers.ManifestDataHolder.GetString2(445205), AppHelpers.EnumLookup.GetInt(420456) <> 0) = 0 Then
                ' One DataSet is shared by every row of the loop below. Tables filled for one row
                ' can still be present when the next row is queried, unless the clear step runs.
                Dim ds As DataSet = AppHelpers.DataSetFactory.Create()
                Dim rowOffset As Integer = AppHelpers.EnumLookup.GetInt(420460)
                ' _cachedItems is emptied on every run before any rows are read.
                AppHelpers.ListClearer.Clear(_cachedItems)
                Dim ranges As Worksheet.ReoGridRangeCollection = AppHelpers.SheetRangesReader.GetRanges(AppHelpers.GridAccessor.GetSheet(ReoGridControl1))
                Dim rowIndex As Integer
                Dim columnLetter, lastColumn As String
                ' The selection position is turned into an address, and that address is the key
                ' into the sheet's range collection. The rows visited are therefore those of the
                ' range registered under the selected address.
                Dim selection As RangePosition = AppHelpers.SheetSelectionRangeReader.GetSelection(AppHelpers.GridAccessor.GetSheet(ReoGridControl1))
                Dim range As ReferenceRange = AppHelpers.AddressRangeResolver.GetRange(ranges, AppHelpers.RangeAddressFormatter.ToAddress(selection))
                columnLetter = ""
                ' The stop column comes from _selectedRange, not from the current selection. Its
                ' end column plus a lookup offset is turned into a column name, and the blanking
                ' loop treats that name as its last column, inclusive.
                lastColumn = ToColumnName(AppHelpers.RangeEndColumnReader.GetEndColumn(_selectedRange) + AppHelpers.EnumLookup.GetInt(420464))
                ' Both loop bounds are the range's first and last rows shifted by lookup offsets,
                ' so changing either offset moves the whole window of rows processed.
                Dim firstRow As Integer = AppHelpers.RangeFirstRowReader.GetFirstRow(range) + AppHelpers.EnumLookup.GetInt(420468)
                Dim lastRow As Integer = AppHelpers.EndRowReader.GetLastRow(range) + AppHelpers.EnumLookup.GetInt(420472)
                For rowIndex = firstRow To lastRow Step AppHelpers.EnumLookup.GetInt(420512)
                    ' rowOffset holds the base value set before the loop or by the reset at the
                    ' end of the previous pass, so the result is rowIndex minus that base. With a
                    ' base of 2, row 10 sends 8 to the server. This only works because the reset
                    ' at the end of the loop body restores the base every time.
                    rowOffset = rowIndex - rowOffset
                    ' The key cell address is a fixed column text joined with the row number. Its
                    ' data is converted to text and trimmed, so a cell holding only spaces counts
                    ' as empty and the row is skipped.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.TextTrimmer.TrimText(AppHelpers.StringConverter.ToText(AppHelpers.GridCellDataReader.GetData(AppHelpers.AddressedCellReader.GetCell(AppHelpers.SheetAccessor2.GetCells(AppHelpers.GridAccessor.GetSheet(ReoGridControl1)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexBoxer.ToText(rowIndex)))))), "", AppHelpers.EnumLookup.GetInt(420476) <> 0) <> 0 Then
                        ' The query text is built from fixed pieces, the computed offset and
                        ' CurrentRound, and the result is loaded into ds under a stored table
                        ' name. The table inspected next is looked up under a separate stored
                        ' name.
                        _remoteServer.GetDataSet(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(494909), AppHelpers.IndexBoxer.ToText(rowOffset), AppHelpers.ManifestDataHolder.GetString2(533462), AppHelpers.IndexBoxer.ToText(CurrentRound)), AppHelpers.AppSettings.ConnectionStatus, ds, AppHelpers.ManifestDataHolder.GetString2(19943))
                        ' When the returned table has more rows than the threshold, the row keeps
                        ' its cells and ds is emptied. Otherwise blanking happens only for rows
                        ' past a second threshold, so rows whose index is not past it are never
                        ' cleared.
                        If AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ds), AppHelpers.ManifestDataHolder.GetString2(20119)))) > AppHelpers.EnumLookup.GetInt(420480) Then
                            AppHelpers.DataSetClearer.Clear(ds)
                        ElseIf rowIndex > AppHelpers.EnumLookup.GetInt(420484) Then
                            ' Columns run from a lookup start to a lookup end. Every cell visited
                            ' in this row, including the one matching lastColumn, is set to an
                            ' empty string.
                            For col As Integer = AppHelpers.EnumLookup.GetInt(420488) To AppHelpers.EnumLookup.GetInt(420504) Step AppHelpers.EnumLookup.GetInt(420500)
                                ' Each column number is added to a base character code, so
                                ' consecutive col values give consecutive letters. The cell
                                ' address is that letter followed by the row number.
                                Dim letter As Char = AppHelpers.CharConverter.ToChar(AppHelpers.EnumLookup.GetInt(420492) + col)
                                columnLetter = AppHelpers.CharToString.ToText(letter)
                                AppHelpers.CellDataWriter.SetData(AppHelpers.AddressedCellReader.GetCell(AppHelpers.SheetAccessor2.GetCells(AppHelpers.GridAccessor.GetSheet(ReoGridControl1)), AppHelpers.FilterBuilder.BuildFilter(columnLetter, AppHelpers.IndexFormatter.ToText(rowIndex))), "")
                                ' The loop exits after the cell named lastColumn has been blanked.
                                ' If no single letter in the loop range equals lastColumn,
                                ' blanking runs on to the loop's upper bound instead.
                                If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(columnLetter), AppHelpers.StringConverter2.AsString(lastColumn), AppHelpers.EnumLookup.GetInt(420496) <> 0) = 0 Then
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    ' rowOffset is set back to the base before the next row, so each row's offset
                    ' comes from the base and not from the previous row's offset.
                    rowOffset = AppHelpers.EnumLookup.GetInt(420508)
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs two server commands for reportCode after checking that a matching file record exists,
    ''' then may refresh the local export table and offer a reload. The first step finds a row for
    ''' _currentRow and EntityId in an ImportData table, and nothing happens if none is found. The
    ''' existence check uses a server query when AppSettings.ExportData is Nothing and a local table
    ''' filter otherwise; a failed check returns early. Errors are shown to the user with a fixed
    ''' prefix.
    ''' </summary>
    Private Sub SaveReportData(reportCode As String)
        Try
            ' This is the same ImportData table that OpenReportTables searches for parent rows.
            Dim table As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ImportData), AppHelpers.ManifestDataHolder.GetString2(36402))
            ' The filter is built by filling an array at lookup-given positions and joining the
            ' pieces in array order. The fixed text pieces and the two values must sit in matching
            ' slots for the filter to parse.
            Dim parts As String() = New String(AppHelpers.EnumLookup.GetInt(420532) - 1) {}
            parts(AppHelpers.EnumLookup.GetInt(420536)) = AppHelpers.ManifestDataHolder.GetString2(26326)
            parts(AppHelpers.EnumLookup.GetInt(420540)) = AppHelpers.IndexBoxer.ToText(_currentRow)
            parts(AppHelpers.EnumLookup.GetInt(420544)) = AppHelpers.ManifestDataHolder.GetString2(495305)
            parts(AppHelpers.EnumLookup.GetInt(420548)) = AppHelpers.IndexFormatter.ToText(EntityId)
            parts(AppHelpers.EnumLookup.GetInt(420552)) = AppHelpers.ManifestDataHolder.GetString2(27954)
            ' Only the first matching row is used. A stored string is passed to SelectRows
            ' alongside the filter.
            Dim rows As DataRow() = AppHelpers.RowSelector.SelectRows(table, AppHelpers.ArrayJoiner.JoinValues(parts), AppHelpers.ManifestDataHolder.GetString2(26335))
            If rows.Length > AppHelpers.EnumLookup.GetInt(420556) Then
                ' fileName is read as text from a named column of the first matching row. It is
                ' later put into the existence check twice, each time passed through
                ' SessionState.AsText.
                Dim fileName As String = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(rows(AppHelpers.EnumLookup.GetInt(420560)), AppHelpers.ManifestDataHolder.GetString2(21130)))
                If AppHelpers.AppSettings.ExportData Is Nothing Then
                    ' The shared _remoteServer connection is pointed at the report path for this
                    ' check. Every exit from this branch, including the early return, is followed
                    ' by pointing it back at the company database.
                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ReportPath, AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(420564))
                    Dim server As RemoteClass.RemoteServer = _remoteServer
                    Dim connection As String = AppHelpers.AppSettings.Connection
                    ' The check query alternates fixed text with fileName twice, then with one
                    ' part of _filterText, in the order given by the lookup slot numbers.
                    Dim query As String() = New String(AppHelpers.EnumLookup.GetInt(420568) - 1) {}
                    query(AppHelpers.EnumLookup.GetInt(420572)) = AppHelpers.ManifestDataHolder.GetString2(533624)
                    query(AppHelpers.EnumLookup.GetInt(420576)) = AppHelpers.SessionState.AsText(fileName)
                    query(AppHelpers.EnumLookup.GetInt(420580)) = AppHelpers.ManifestDataHolder.GetString2(533717)
                    query(AppHelpers.EnumLookup.GetInt(420584)) = AppHelpers.SessionState.AsText(fileName)
                    query(AppHelpers.EnumLookup.GetInt(420588)) = AppHelpers.ManifestDataHolder.GetString2(533770)
                    Dim separators As Char() = New Char(AppHelpers.EnumLookup.GetInt(420596) - 1) {}
                    separators(AppHelpers.EnumLookup.GetInt(420600)) = ChrW(AppHelpers.EnumLookup.GetInt(420604))
                    ' _filterText is split on a single separator character and one element of the
                    ' result is kept. If that element does not exist, the failure ends in the
                    ' catch handler below and is shown as an error.
                    query(AppHelpers.EnumLookup.GetInt(420592)) = AppHelpers.SessionState.AsText(AppHelpers.StringConverter2.AsString(AppHelpers.StringSplitter2.Split(_filterText, separators)(AppHelpers.EnumLookup.GetInt(420608))))
                    query(AppHelpers.EnumLookup.GetInt(420612)) = AppHelpers.ManifestDataHolder.GetString2(14665)
                    ' When the check query returns no more than the threshold number of rows, the
                    ' method restores the company connection and stops, so no server commands run.
                    If AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(server.GetDataTableNew1(connection, AppHelpers.ArrayJoiner.JoinValues(query), AppHelpers.AppSettings.ConnectionStatus))) <= AppHelpers.EnumLookup.GetInt(420616) Then
                        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(420620))
                        Return
                    End If
                Else
                    ' When export data are already loaded, the same style of check runs locally
                    ' against a stored table of ExportData. It uses the same piece order and
                    ' separator handling as the server branch.
                    Dim exportTable As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(307736))
                    Dim filter As String() = New String(AppHelpers.EnumLookup.GetInt(420624) - 1) {}
                    filter(AppHelpers.EnumLookup.GetInt(420628)) = AppHelpers.ManifestDataHolder.GetString2(533815)
                    filter(AppHelpers.EnumLookup.GetInt(420632)) = AppHelpers.SessionState.AsText(fileName)
                    filter(AppHelpers.EnumLookup.GetInt(420636)) = AppHelpers.ManifestDataHolder.GetString2(533717)
                    filter(AppHelpers.EnumLookup.GetInt(420640)) = AppHelpers.SessionState.AsText(fileName)
                    filter(AppHelpers.EnumLookup.GetInt(420644)) = AppHelpers.ManifestDataHolder.GetString2(533770)
                    Dim separators As Char() = New Char(AppHelpers.EnumLookup.GetInt(420652) - 1) {}
                    separators(AppHelpers.EnumLookup.GetInt(420656)) = ChrW(AppHelpers.EnumLookup.GetInt(420660))
                    filter(AppHelpers.EnumLookup.GetInt(420648)) = AppHelpers.SessionState.AsText(AppHelpers.StringConverter2.AsString(AppHelpers.StringSplitter2.Split(_filterText, separators)(AppHelpers.EnumLookup.GetInt(420664))))
                    filter(AppHelpers.EnumLookup.GetInt(420668)) = AppHelpers.ManifestDataHolder.GetString2(14665)
                    ' No matching local row ends the method here, leaving the connection as it
                    ' was.
                    If AppHelpers.RowSelector2.Select(exportTable, AppHelpers.ArrayJoiner.JoinValues(filter)).Length <= AppHelpers.EnumLookup.GetInt(420672) Then
                        Return
                    End If
                End If
                ' Both successful checks arrive here. The connection target is the company
                ' database, built by joining ConnectionString, CompanyId and a fixed suffix; the
                ' other methods in this file use the same target.
                _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(420676))
                ' The first command has reportCode spliced between two fixed pieces. Its returned
                ' count is converted, but only the second command's count decides what happens
                ' next.
                Dim deletedCount As Integer = AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(382008), AppHelpers.SessionState.ToStr(reportCode), AppHelpers.ManifestDataHolder.GetString2(12688)), AppHelpers.AppSettings.ConnectionStatus, Nothing))
                ' A count above the threshold means the second command changed rows. Only then is
                ' the export data refreshed and the reload prompt shown.
                If AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(533848), AppHelpers.SessionState.ToStr(reportCode), AppHelpers.ManifestDataHolder.GetString2(322526)), AppHelpers.AppSettings.ConnectionStatus, Nothing)) > AppHelpers.EnumLookup.GetInt(420680) Then
                    If AppHelpers.AppSettings.ExportData IsNot Nothing Then
                        ' A fresh table is read from the server and renamed before insertion, so
                        ' it takes the place of the copy held in ExportData under that name.
                        Dim newTable As DataTable = _remoteServer.GetDataTableNew1(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(382093), AppHelpers.AppSettings.ConnectionStatus)
                        AppHelpers.DataTableNameSetter.Tag(newTable, AppHelpers.ManifestDataHolder.GetString2(381899))
                        ' Any existing table of the same name is removed, and the data set is
                        ' passed to TableCleaner, before the new table is added. ExportData
                        ' therefore ends with one table under that name.
                        If AppHelpers.TableExistenceChecker.Check(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(381899)) Then
                            AppHelpers.DataTableRemover.Remove(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(381899))
                            AppHelpers.TableCleaner.Clean(AppHelpers.AppSettings.ExportData)
                        End If
                        AppHelpers.TableAdder.Add(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), newTable)
                    End If
                    ' The prompt's buttons and icon come from lookup values cast to the WinForms
                    ' enums. Only the answer equal to the lookup value resets session state and
                    ' calls ReOpenExcel.
                    If CInt(AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(533941), AppHelpers.ManifestDataHolder.GetString2(99458), CType(AppHelpers.EnumLookup.GetInt(420684), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(420688), MessageBoxIcon))) = AppHelpers.EnumLookup.GetInt(420692) Then
                        AppHelpers.SessionState.Reset()
                        AppHelpers.FormRegistry.LicenseConfig.ReOpenExcel()
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure, including a missing table or column, is shown with a fixed prefix and
            ' the formatted exception text.
            AppHelpers.SessionState.ShowError(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(534087), AppHelpers.ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

    ''' <summary>
    ''' Chooses between letting the Excel form refresh itself and saving through SaveReportData.
    ''' Delegation happens only when the Excel form exists, is visible and its caption equals a
    ''' stored text. In every other case, including a hidden form or a different caption, the data
    ''' are saved directly for _reportCode.
    ''' </summary>
    Private Sub RefreshTable()
        Try
            If AppHelpers.FormRegistry.ExcelForm IsNot Nothing Then
                If AppHelpers.FormVisibleChecker.IsVisible(AppHelpers.FormRegistry.ExcelForm) Then
                    If AppHelpers.StringComparer.CompareString(AppHelpers.FormTextReader.GetText(AppHelpers.FormRegistry.ExcelForm), AppHelpers.ManifestDataHolder.GetString2(152028), AppHelpers.EnumLookup.GetInt(420696) <> 0) = 0 Then
                        ' The return skips SaveReportData, so exactly one of the two actions runs
                        ' per call.
                        AppHelpers.FormRegistry.ExcelForm.GetTableRefresh(_reportCode)
                        Return
                    End If
                End If
                SaveReportData(_reportCode)
            Else
                SaveReportData(_reportCode)
            End If
        Catch ex As Exception
            AppHelpers.SessionState.ShowError(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(534128), AppHelpers.ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

    ''' <summary>
    ''' Fills _selectedRange from a server result set, one data row per grid row, using a
    ''' key-to-column map. Loading and filling have separate error handlers. A load failure is shown
    ''' and exits before the grid is touched, while a fill failure is shown after some cells may
    ''' already be written. The outer handler swallows anything else silently.
    ''' </summary>
    Private Sub PopulateGrid(sender As Object, e As EventArgs)
        Dim ds As DataSet
        Dim query As String
        Dim companyKey As Integer
        Dim columnMap As Hashtable
        Dim address, fileName, filePath, connectionString As String
        Try
            ds = AppHelpers.DataSetFactory.Create()
            query = ""
            ' companyKey starts at a lookup default and is replaced only when the first-branch
            ' lookup finds a row.
            companyKey = AppHelpers.EnumLookup.GetInt(420700)
            Try
                ' The report code and the stored code are normalised by two different helpers
                ' before comparison. This branch is taken only when both normalised forms match.
                If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(_reportCode), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(126992)), AppHelpers.EnumLookup.GetInt(420704) <> 0) = 0 Then
                    fileName = AppHelpers.ManifestDataHolder.GetString2(101799)
                    ' The file path is the application path joined with a fixed folder and file
                    ' name. The connection string is a fixed prefix followed by that path.
                    filePath = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppPaths2.GetPath(), AppHelpers.ManifestDataHolder.GetString2(101818), fileName)
                    connectionString = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(57823), filePath)
                    query = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(139344), AppHelpers.IndexFormatter.ToText(AppHelpers.AppSettings.CompanyName2))
                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, connectionString, AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(420708))
                    ' The first query, filtered by AppSettings.CompanyName2, loads into a staging
                    ' table. Its first row supplies companyKey for the second query.
                    _remoteServer.GetDataSet(AppHelpers.AppSettings.Connection, query, AppHelpers.AppSettings.ConnectionStatus, ds, AppHelpers.ManifestDataHolder.GetString2(102027))
                    ' If the staging query does not return more rows than the threshold, the
                    ' second query never runs, so the result table read by the fill loop is not
                    ' loaded on this path.
                    If AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ds), AppHelpers.ManifestDataHolder.GetString2(102027)))) > AppHelpers.EnumLookup.GetInt(420712) Then
                        companyKey = AppHelpers.IntConverter.ToInteger(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.DataRowAccessor.GetRow(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ds), AppHelpers.ManifestDataHolder.GetString2(102027))), AppHelpers.EnumLookup.GetInt(420716)), AppHelpers.ManifestDataHolder.GetString2(104587)))
                        ' The second query is keyed by companyKey and loads into the result table
                        ' name that the fill loop reads.
                        _remoteServer.GetDataSet(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(534169), AppHelpers.IndexFormatter.ToText(companyKey)), AppHelpers.AppSettings.ConnectionStatus, ds, AppHelpers.ManifestDataHolder.GetString2(534417))
                    End If
                Else
                    ' The other branch appends one of two fixed suffixes to a base query, chosen
                    ' by a second report code. It loads from the company database into the same
                    ' result table name.
                    query = AppHelpers.ManifestDataHolder.GetString2(534424)
                    If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(_reportCode), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(127061)), AppHelpers.EnumLookup.GetInt(420720) <> 0) = 0 Then
                        query = AppHelpers.FilterBuilder.BuildFilter(query, AppHelpers.ManifestDataHolder.GetString2(535058))
                    Else
                        query = AppHelpers.FilterBuilder.BuildFilter(query, AppHelpers.ManifestDataHolder.GetString2(535093))
                    End If
                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(420724))
                    _remoteServer.GetDataSet(AppHelpers.AppSettings.Connection, query, AppHelpers.AppSettings.ConnectionStatus, ds, AppHelpers.ManifestDataHolder.GetString2(534417))
                End If
            Catch ex As Exception
                ' A failure while loading is shown, and the method exits before
                ' ClearSelectedCells, so the existing grid contents stay intact.
                AppHelpers.SessionState.ShowError(AppHelpers.ExceptionFormatter.FormatMessage(ex))
                Exit Sub
            End Try
            ' Maps each grid field key to a result column name. Several keys share a column name,
            ' so the same value can be written to more than one cell in a row.
            columnMap = AppHelpers.HashtableFactory.Create()
            AppHelpers.HashAdder.AddEntry(columnMap, AppHelpers.ManifestDataHolder.GetString2(493419), AppHelpers.ManifestDataHolder.GetString2(535156))
            AppHelpers.HashAdder.AddEntry(columnMap, AppHelpers.ManifestDataHolder.GetString2(521811), AppHelpers.ManifestDataHolder.GetString2(535156))
            AppHelpers.HashAdder.AddEntry(columnMap, AppHelpers.ManifestDataHolder.GetString2(493500), AppHelpers.ManifestDataHolder.GetString2(87892))
            AppHelpers.HashAdder.AddEntry(columnMap, AppHelpers.ManifestDataHolder.GetString2(521900), AppHelpers.ManifestDataHolder.GetString2(6331))
            AppHelpers.HashAdder.AddEntry(columnMap, AppHelpers.ManifestDataHolder.GetString2(522042), AppHelpers.ManifestDataHolder.GetString2(88989))
            AppHelpers.HashAdder.AddEntry(columnMap, AppHelpers.ManifestDataHolder.GetString2(522172), AppHelpers.ManifestDataHolder.GetString2(88996))
            AppHelpers.HashAdder.AddEntry(columnMap, AppHelpers.ManifestDataHolder.GetString2(522279), AppHelpers.ManifestDataHolder.GetString2(87892))
            AppHelpers.HashAdder.AddEntry(columnMap, AppHelpers.ManifestDataHolder.GetString2(493152), AppHelpers.ManifestDataHolder.GetString2(38350))
            AppHelpers.HashAdder.AddEntry(columnMap, AppHelpers.ManifestDataHolder.GetString2(493197), AppHelpers.ManifestDataHolder.GetString2(38361))
            AppHelpers.HashAdder.AddEntry(columnMap, AppHelpers.ManifestDataHolder.GetString2(493244), AppHelpers.ManifestDataHolder.GetString2(38372))
            AppHelpers.HashAdder.AddEntry(columnMap, AppHelpers.ManifestDataHolder.GetString2(493287), AppHelpers.ManifestDataHolder.GetString2(87892))
            AppHelpers.HashAdder.AddEntry(columnMap, AppHelpers.ManifestDataHolder.GetString2(493334), AppHelpers.ManifestDataHolder.GetString2(6331))
            AppHelpers.HashAdder.AddEntry(columnMap, AppHelpers.ManifestDataHolder.GetString2(101680), AppHelpers.ManifestDataHolder.GetString2(102052))
            AppHelpers.HashAdder.AddEntry(columnMap, AppHelpers.ManifestDataHolder.GetString2(101619), AppHelpers.ManifestDataHolder.GetString2(102071))
            AppHelpers.HashAdder.AddEntry(columnMap, AppHelpers.ManifestDataHolder.GetString2(139648), AppHelpers.ManifestDataHolder.GetString2(102155))
            AppHelpers.HashAdder.AddEntry(columnMap, AppHelpers.ManifestDataHolder.GetString2(139502), AppHelpers.ManifestDataHolder.GetString2(535173))
            AppHelpers.HashAdder.AddEntry(columnMap, AppHelpers.ManifestDataHolder.GetString2(139541), AppHelpers.ManifestDataHolder.GetString2(102182))
            ' The selected range is cleared only after loading succeeded. Cells for which no value
            ' is written below stay empty.
            ClearSelectedCells()
            Try
                ' Rows are filled only when the result table has more rows than the threshold. The
                ' loop ends at the row count less a lookup value.
                If AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ds), AppHelpers.ManifestDataHolder.GetString2(534417)))) > AppHelpers.EnumLookup.GetInt(420728) Then
                    For rowIndex As Integer = AppHelpers.EnumLookup.GetInt(420736) To AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ds), AppHelpers.ManifestDataHolder.GetString2(534417)))) - AppHelpers.EnumLookup.GetInt(420732) Step AppHelpers.EnumLookup.GetInt(420836)
                        For Each key As String In AppHelpers.MapKeysReader.GetKeys(columnMap)
                            ' _cellMap maps a normalised key to a cell address; keys with no entry
                            ' are skipped.
                            address = AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(_cellMap, AppHelpers.TextNormalizer.Normalize(key)))
                            If address IsNot Nothing Then
                                ' The address only locates the column. The cell found there is
                                ' replaced by the cell in the same column at rowIndex plus an
                                ' offset inside _selectedRange, so data row n goes to range row n
                                ' plus the offset.
                                Dim cell As Cell = AppHelpers.AddressedCellReader.GetCell(AppHelpers.CellCollector.GetCells(_selectedRange), address)
                                If cell IsNot Nothing Then
                                    cell = AppHelpers.IndexedCellReader.GetCellAt(AppHelpers.CellCollector.GetCells(_selectedRange), rowIndex + AppHelpers.EnumLookup.GetInt(420740), AppHelpers.CellColumnIndexReader.GetColumn(cell))
                                    ' One key carries a numeric date that is converted before
                                    ' display; all other keys are written as cleaned values.
                                    If AppHelpers.StringComparer.CompareString(key, AppHelpers.ManifestDataHolder.GetString2(522172), AppHelpers.EnumLookup.GetInt(420744) <> 0) = 0 Then
                                        ' CallByName uses late binding to read the DataRow member
                                        ' named by a stored string, with the mapped column name as
                                        ' its argument.
                                        Dim rawValue As Object = CallByName(AppHelpers.DataRowAccessor.GetRow(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ds), AppHelpers.ManifestDataHolder.GetString2(534417))), rowIndex), AppHelpers.ManifestDataHolder.GetString2(334167), CallType.Get, AppHelpers.HashLookup.GetValue(columnMap, key))
                                        ' A blank or short value leaves the date cell empty, since
                                        ' the range was cleared earlier.
                                        If AppHelpers.TextLengthReader.GetLength(AppHelpers.SessionState.Clean(rawValue)) > AppHelpers.EnumLookup.GetInt(420776) Then
                                            Dim dateCell As Cell = cell
                                            Dim dateValue As Object = CallByName(AppHelpers.DataRowAccessor.GetRow(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ds), AppHelpers.ManifestDataHolder.GetString2(534417))), rowIndex), AppHelpers.ManifestDataHolder.GetString2(334167), CallType.Get, AppHelpers.HashLookup.GetValue(columnMap, key))
                                            ' The cleaned value is converted with
                                            ' UtilHelper.NumberToDate and written using a stored
                                            ' date format string.
                                            Dim reportDate As DateTime = WebControlCS.UtilHelper.NumberToDate(AppHelpers.SessionState.Clean(dateValue))
                                            AppHelpers.CellDataWriter.SetData(dateCell, AppHelpers.DateTextFormatter.FormatDate(reportDate, AppHelpers.ManifestDataHolder.GetString2(124384)))
                                        End If
                                    Else
                                        Dim valueCell As Cell = cell
                                        Dim value As Object = CallByName(AppHelpers.DataRowAccessor.GetRow(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ds), AppHelpers.ManifestDataHolder.GetString2(534417))), rowIndex), AppHelpers.ManifestDataHolder.GetString2(334167), CallType.Get, AppHelpers.HashLookup.GetValue(columnMap, key))
                                        ' Non-date values are passed through SessionState.Clean
                                        ' before being stored in the cell.
                                        AppHelpers.CellDataWriter.SetData(valueCell, AppHelpers.SessionState.Clean(value))
                                    End If
                                End If
                            End If
                        Next
                    Next
                End If
            Catch ex As Exception
                ' A fill failure is shown, but rows already written stay in the grid.
                AppHelpers.SessionState.ShowError(AppHelpers.ExceptionFormatter.FormatMessage(ex))
            End Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mouse handler that may persist a validation record for the year chosen in cmb_Year. The
    ''' year-filter notice only informs and does not stop the rest. A save happens only when
    ''' _pendingText compares to empty with the expected result, _serverPort holds a lookup value
    ''' and the user gives the expected answer. After a save, _serverPort is set to a lookup value,
    ''' which decides whether later clicks pass the same gate. Errors are swallowed.
    ''' </summary>
    Private Sub ConfirmAndSave(sender As Object, e As MouseEventArgs)
        Try
            If IsYearFilterActive() Then
                AppHelpers.MessageService.Show(AppHelpers.ManifestDataHolder.GetString2(499012), AppHelpers.ManifestDataHolder.GetString2(99458))
            End If
            Dim yearValue As String = ""
            ' Index 0 takes AppSettings.Original, and two further lookup indices take Current and
            ' ElapsedSeconds, each formatted as a number and then as text. Any other index leaves
            ' yearValue empty, and the empty value is passed on.
            If AppHelpers.ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = 0 Then
                yearValue = AppHelpers.DoubleFormatter.ToText(AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.Original))
            ElseIf AppHelpers.ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = AppHelpers.EnumLookup.GetInt(420840) Then
                yearValue = AppHelpers.DoubleFormatter.ToText(AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.Current))
            ElseIf AppHelpers.ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = AppHelpers.EnumLookup.GetInt(420844) Then
                yearValue = AppHelpers.DoubleFormatter.ToText(AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.ElapsedSeconds))
            End If
            ' The conditions are joined with And, not AndAlso, so both are evaluated on every
            ' click.
            If AppHelpers.StringComparer.CompareString(_pendingText, "", AppHelpers.EnumLookup.GetInt(420848) <> 0) <> AppHelpers.EnumLookup.GetInt(420852) And _serverPort = AppHelpers.EnumLookup.GetInt(420856) Then
                Dim separators As Char() = New Char(AppHelpers.EnumLookup.GetInt(420860) - 1) {}
                separators(AppHelpers.EnumLookup.GetInt(420864)) = ChrW(AppHelpers.EnumLookup.GetInt(420868))
                ' The question shows one part of _pendingText, split on one separator, after a
                ' stored message.
                If CInt(AppHelpers.MessageBoxPresenter.Show(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(535188), AppHelpers.StringConverter2.AsString(AppHelpers.StringSplitter2.Split(_pendingText, separators)(AppHelpers.EnumLookup.GetInt(420872)))), AppHelpers.ManifestDataHolder.GetString2(511290), CType(AppHelpers.EnumLookup.GetInt(420876), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(420880), MessageBoxIcon))) = AppHelpers.EnumLookup.GetInt(420884) Then
                    PersistValidationRecord(yearValue)
                    _serverPort = AppHelpers.EnumLookup.GetInt(420888)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Records the cmb_Year index current at the moment of the mouse press, before any new choice
    ''' from the drop-down, in _monthIndex, and sets _changeStage. The index goes through a text
    ''' round trip on the way.
    ''' </summary>
    Private Sub OnYearMouseDown(sender As Object, e As MouseEventArgs) Handles cmb_Year.MouseDown
        Dim index As Integer = AppHelpers.ComboSelectedIndexReader.GetSelectedIndex(cmb_Year)
        _monthIndex = AppHelpers.CodeConverter.ToInt(AppHelpers.IndexBoxer.ToText(index))
        _changeStage = AppHelpers.EnumLookup.GetInt(420892)
    End Sub

    ''' <summary>
    ''' Runs when bkw_promptMsg finishes. It performs three independent checks in order, each of
    ''' which may show a message, and reports any error through SessionState.ShowError.
    ''' RunWorkerCompleted is raised on the synchronization context of the thread that started the
    ''' worker, so when the form started it these dialogs and grid writes run on the UI thread.
    ''' </summary>
    Private Sub OnLoadCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bkw_promptMsg.RunWorkerCompleted
        Try
            ' First check: for codes in _filterItems that have no row in the ImportData table, the
            ' user is offered a load, with the report name chosen by which code matched.
            ' PopulateGrid runs only on the expected answer.
            If AppHelpers.ListContainsChecker.Contains(_filterItems, _reportCode) Then
                If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ImportData), AppHelpers.ManifestDataHolder.GetString2(13055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(535402), AppHelpers.SessionState.ToStr(_reportCode), AppHelpers.ManifestDataHolder.GetString2(12688))).Length = 0 Then
                    Dim reportName As String = ""
                    If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(_reportCode), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(126992)), AppHelpers.EnumLookup.GetInt(420896) <> 0) = 0 Then
                        reportName = AppHelpers.ManifestDataHolder.GetString2(8051)
                    Else
                        reportName = AppHelpers.ManifestDataHolder.GetString2(297844)
                    End If
                    If CInt(AppHelpers.MessageBoxPresenter.Show(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(535425), reportName), AppHelpers.ManifestDataHolder.GetString2(5520), CType(AppHelpers.EnumLookup.GetInt(420900), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(420904), MessageBoxIcon))) = AppHelpers.EnumLookup.GetInt(420908) Then
                        PopulateGrid(Nothing, Nothing)
                    End If
                End If
            End If
            ' The second check does not depend on the first; it shows a notice containing
            ' _roundValue.
            If IsNameUnused() Then
                AppHelpers.MessageBoxPresenter.Show(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(535486), _roundValue), AppHelpers.ManifestDataHolder.GetString2(496129), CType(AppHelpers.EnumLookup.GetInt(420912), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(420916), MessageBoxIcon))
            End If
            ' Third check: the Boolean ShowPrintDialog is turned into 0 or 1 for comparison. The
            ' three conditions are joined with And, so all are evaluated, and the year combo index
            ' must equal a lookup value.
            If If(AppHelpers.AppSettings.ShowPrintDialog, 1, 0) = AppHelpers.EnumLookup.GetInt(420920) And AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.EmptyText, "", AppHelpers.EnumLookup.GetInt(420924) <> 0) = AppHelpers.EnumLookup.GetInt(420928) And AppHelpers.ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = AppHelpers.EnumLookup.GetInt(420932) Then
                ' LoadYearRecord must succeed for EntityId before the prompt built from
                ' _pendingText is considered.
                If LoadYearRecord(AppHelpers.IndexFormatter.ToText(EntityId)) Then
                    If AppHelpers.StringComparer.CompareString(_pendingText, "", AppHelpers.EnumLookup.GetInt(420936) <> 0) <> 0 Then
                        Dim separators As Char() = New Char(AppHelpers.EnumLookup.GetInt(420940) - 1) {}
                        separators(AppHelpers.EnumLookup.GetInt(420944)) = ChrW(AppHelpers.EnumLookup.GetInt(420948))
                        ' The answer has three outcomes. One persists a record for CurrentRound,
                        ' and the other two set _serverPort to different lookup values, which is
                        ' the state ConfirmAndSave later tests.
                        Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(511243), AppHelpers.StringConverter2.AsString(AppHelpers.StringSplitter2.Split(_pendingText, separators)(AppHelpers.EnumLookup.GetInt(420952)))), AppHelpers.ManifestDataHolder.GetString2(511290), CType(AppHelpers.EnumLookup.GetInt(420956), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(420960), MessageBoxIcon))
                        If CInt(answer) = AppHelpers.EnumLookup.GetInt(420964) Then
                            PersistValidationRecord(AppHelpers.IndexFormatter.ToText(CurrentRound))
                        ElseIf CInt(answer) = AppHelpers.EnumLookup.GetInt(420968) Then
                            _serverPort = AppHelpers.EnumLookup.GetInt(420972)
                        Else
                            _serverPort = AppHelpers.EnumLookup.GetInt(420976)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            AppHelpers.SessionState.ShowError(AppHelpers.ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Flips GroupBox3 visibility. The value passed depends on the current state, using two lookup
    ''' values turned into Booleans.
    ''' </summary>
    Private Sub ToggleGroupBox(sender As Object, e As EventArgs) Handles btn_hidevalidate.Click
        If Not AppHelpers.ControlStateChecker.IsVisible(GroupBox3) Then
            AppHelpers.VisibilitySetter.SetVisible(GroupBox3, AppHelpers.EnumLookup.GetInt(420980) <> 0)
        Else
            AppHelpers.VisibilitySetter.SetVisible(GroupBox3, AppHelpers.EnumLookup.GetInt(420984) <> 0)
        End If
    End Sub

    ''' <summary>
    ''' Opens the document list form, creating it when none exists or the registered one is
    ''' disposed; otherwise it activates the existing instance. Both creation paths register the new
    ''' form in FormRegistry before calling sendoption with lookup values and showing it, so later
    ''' clicks find it.
    ''' </summary>
    Private Sub ShowWordDocument(sender As Object, e As EventArgs) Handles Btn_listsofdoc.Click
        If AppHelpers.FormRegistry.WorddocForm Is Nothing Then
            AppHelpers.FormRegistry.WorddocForm = New Frm_worddoc()
            AppHelpers.FormRegistry.WorddocForm.sendoption(AppHelpers.EnumLookup.GetInt(420988), AppHelpers.EnumLookup.GetInt(420992))
            AppHelpers.DialogRunner.ShowModal(AppHelpers.FormRegistry.WorddocForm)
            Return
        End If
        If AppHelpers.FormOpenChecker.IsDisposed(AppHelpers.FormRegistry.WorddocForm) Then
            AppHelpers.FormRegistry.WorddocForm = New Frm_worddoc()
            AppHelpers.FormRegistry.WorddocForm.sendoption(AppHelpers.EnumLookup.GetInt(420996), AppHelpers.EnumLookup.GetInt(421000))
            AppHelpers.DialogRunner.ShowModal(AppHelpers.FormRegistry.WorddocForm)
            Return
        End If
        ' Reached only when a live form is already registered.
        AppHelpers.ControlFocuser.Activate(AppHelpers.FormRegistry.WorddocForm)
    End Sub

    ''' <summary>
    ''' Reports whether code has a row in an ImportData table under either of two filters, trying
    ''' the first filter before the second. These are the same table and filter prefixes that
    ''' OpenReportTables uses to find a report row. Any exception yields False.
    ''' </summary>
    Private Function HasRecord(code As String) As Boolean
        Try
            ' The filter joins a fixed prefix, the code passed through SessionState.ToStr, and a
            ' fixed suffix.
            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ImportData), AppHelpers.ManifestDataHolder.GetString2(359358)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(535662), AppHelpers.SessionState.ToStr(AppHelpers.StringConverter2.AsString(code)), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(421004) Then
                Return AppHelpers.EnumLookup.GetInt(421008) <> 0
            End If
            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ImportData), AppHelpers.ManifestDataHolder.GetString2(359358)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(535691), AppHelpers.SessionState.ToStr(AppHelpers.StringConverter2.AsString(code)), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(421012) Then
                Return AppHelpers.EnumLookup.GetInt(421016) <> 0
            End If
            Return AppHelpers.EnumLookup.GetInt(421020) <> 0
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Opens a new docked ReoGridForm for the tables linked to code. The report row is found by a
    ''' primary filter, with an alternate filter as fallback, and which one matched decides the
    ''' column the table code is read from. A parent row found by that table code supplies parentId
    ''' and a format code that selects the mode. If no report row is found the method does nothing,
    ''' and errors are shown with a fixed prefix.
    ''' </summary>
    Private Sub OpenReportTables(code As String)
        Try
            ' mode, parentId and useAlternate start from lookup defaults; parentId keeps its
            ' default when no parent row exists.
            Dim mode As Integer = AppHelpers.EnumLookup.GetInt(421024)
            Dim parentId As Integer = AppHelpers.EnumLookup.GetInt(421028)
            Dim useAlternate As Integer = AppHelpers.EnumLookup.GetInt(421032)
            Dim tableCode As String = ""
            Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ImportData), AppHelpers.ManifestDataHolder.GetString2(359358)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(535662), AppHelpers.SessionState.ToStr(AppHelpers.StringConverter2.AsString(code)), AppHelpers.ManifestDataHolder.GetString2(12688)))
            ' useAlternate is changed and the alternate filter tried only when the primary filter
            ' finds nothing, so a primary match always wins.
            If rows.Length = 0 Then
                useAlternate = AppHelpers.EnumLookup.GetInt(421036)
                rows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ImportData), AppHelpers.ManifestDataHolder.GetString2(359358)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(535691), AppHelpers.SessionState.ToStr(AppHelpers.StringConverter2.AsString(code)), AppHelpers.ManifestDataHolder.GetString2(12688)))
            End If
            If rows.Length > AppHelpers.EnumLookup.GetInt(421040) Then
                If useAlternate = 0 Then
                    ' Primary and alternate rows store the table code in different columns;
                    ' useAlternate = 0 selects the primary column.
                    tableCode = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(rows(AppHelpers.EnumLookup.GetInt(421044)), AppHelpers.ManifestDataHolder.GetString2(460240)))
                Else
                    tableCode = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(rows(AppHelpers.EnumLookup.GetInt(421048)), AppHelpers.ManifestDataHolder.GetString2(135666)))
                End If
                Dim formatCode As String = ""
                ' Parent rows come from the same table SaveReportData searches, filtered by
                ' tableCode.
                Dim parents As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ImportData), AppHelpers.ManifestDataHolder.GetString2(36402)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(267788), AppHelpers.SessionState.ToStr(AppHelpers.StringConverter2.AsString(tableCode)), AppHelpers.ManifestDataHolder.GetString2(12688)))
                If parents.Length > AppHelpers.EnumLookup.GetInt(421052) Then
                    ' The value is cleaned, formatted and converted to a number, then Fix
                    ' truncates toward zero before CInt. So 12.7 becomes 12, where CInt alone
                    ' would give 13.
                    parentId = CInt(Fix(AppHelpers.IntegerConverter.ToNumber(AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(parents(AppHelpers.EnumLookup.GetInt(421056)), AppHelpers.ManifestDataHolder.GetString2(75992)))))))
                    formatCode = AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(parents(AppHelpers.EnumLookup.GetInt(421060)), AppHelpers.ManifestDataHolder.GetString2(379576)))
                End If
                ' For a stored table code or report code, when the parent row points back to the
                ' current EntityId, parentId and formatCode are read again from the parent row at
                ' another lookup index.
                If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(tableCode), AppHelpers.ManifestDataHolder.GetString2(535714), AppHelpers.EnumLookup.GetInt(421064) <> 0) = 0 OrElse AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(code), AppHelpers.ManifestDataHolder.GetString2(535787), AppHelpers.EnumLookup.GetInt(421068) <> 0) = 0 Then
                    ' parents.Length is tested again because the earlier assignment only happened
                    ' when parents existed; with no parents the defaults stay.
                    If EntityId = parentId AndAlso parents.Length > AppHelpers.EnumLookup.GetInt(421072) Then
                        parentId = CInt(Fix(AppHelpers.IntegerConverter.ToNumber(AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(parents(AppHelpers.EnumLookup.GetInt(421076)), AppHelpers.ManifestDataHolder.GetString2(75992)))))))
                        formatCode = AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(parents(AppHelpers.EnumLookup.GetInt(421080)), AppHelpers.ManifestDataHolder.GetString2(379576)))
                    End If
                End If
                ' A format code equal to a stored text switches mode; otherwise the default mode
                ' is kept.
                If AppHelpers.StringComparer.CompareString(formatCode, AppHelpers.ManifestDataHolder.GetString2(13180), AppHelpers.EnumLookup.GetInt(421084) <> 0) = 0 Then
                    mode = AppHelpers.EnumLookup.GetInt(421088)
                End If
                ' A new form instance is created on every call, so repeated clicks open separate
                ' docked windows.
                Dim reportForm As New ReoGridForm()
                AppHelpers.WindowStateSetter.SetWindowState(reportForm, CType(AppHelpers.EnumLookup.GetInt(421092), FormWindowState))
                ' parentId goes through Clean and CodeConverter before AddTables, and the last
                ' argument is always an empty string.
                reportForm.AddTables(AppHelpers.CodeConverter.ToInt(AppHelpers.SessionState.Clean(parentId)), AppHelpers.SessionState.Clean(tableCode), mode, "")
                AppHelpers.DockPanelAdder.Show(reportForm, AppHelpers.FormRegistry.MdiForm.DockPanel1)
            End If
        Catch ex As Exception
            AppHelpers.SessionState.ShowError(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(535852), AppHelpers.ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

    Private Sub OnOpenTablesClick(sender As Object, e As EventArgs) Handles Btn_LinkTable.Click
        ' Opens the tables for this form's own _reportCode.
        OpenReportTables(_reportCode)
    End Sub
End Class
