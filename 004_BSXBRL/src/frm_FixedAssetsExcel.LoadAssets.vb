' The form's save handler reads every qualifying row of the fixed-asset sheet into a positional
' list and sends each list to the remote server. It then exports the summary, the spreadsheet
' cells and the saved rows. When AppSettings.DefaultDateFormat matches a given value, it loads
' several datasets and rebuilds records through BackupServer. FormatWorkbook styles the ExcelObj
' and AxSpreadsheet1 sheets. GetMainColumnIndex and GetSecondaryColumnIndex read index values from
' FixedAssetData and LoadedData, and BuildFilterClause combines them into a clause that
' SaveAssetRecords inserts into its statements, so those datasets must be loaded first.
Imports System.Data.OleDb
Imports RemoteClass
Imports App

Partial Public Class frm_FixedAssetsExcel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Styles the active sheets of ExcelObj and AxSpreadsheet1: fonts, sizes scaled by Total,
    ''' gridline, header and freeze-pane flags, and the position of AxSpreadsheet1. Any exception in
    ''' the outer block ends formatting at that step without reporting it, so the sheets can be left
    ''' partly formatted.
    ''' </summary>
    Private Sub FormatWorkbook()
        Try
            Dim index As Integer
            ' The font size and colour for all cells have their own Try, so a failure here does
            ' not stop the size and flag settings below.
            Try
                RangeFontSizeSetter.Invoke(SheetCellsGetter.Invoke(ExcelObj.ActiveSheet).Font, EnumLookup.GetConstant(286276))
                FontColorSetter.Invoke(SheetCellsGetter.Invoke(ExcelObj.ActiveSheet).Font, ManifestDataHolder.GetString2(69202))
                RangeFontSizeSetter.Invoke(SheetCellsGetter.Invoke(AxSpreadsheet1.ActiveSheet).Font, EnumLookup.GetConstant(286284))
                FontColorSetter.Invoke(SheetCellsGetter.Invoke(AxSpreadsheet1.ActiveSheet).Font, ManifestDataHolder.GetString2(69202))
            Catch ex As Exception
            End Try

            ' Sets the property named by ManifestDataHolder.GetString2(43724) on single items of
            ' the ExcelObj sheet. The value is a factor times Total, so every size follows Total:
            ' with a factor of 2 and a Total of 10, the value set is 20.
            CallByName(ComInvoker.Invoke(WorksheetRangeReader.Invoke(ExcelObj.ActiveSheet), EnumLookup.GetInt(286292), System.Reflection.Missing.Value), ManifestDataHolder.GetString2(43724), CallType.Let, EnumLookup.GetConstant(286304) * Total)
            CallByName(ComInvoker.Invoke(WorksheetRangeReader.Invoke(ExcelObj.ActiveSheet), EnumLookup.GetInt(286320), System.Reflection.Missing.Value), ManifestDataHolder.GetString2(43724), CallType.Let, EnumLookup.GetConstant(286332) * Total)

            ' Applies the same Total-scaled property to each index in the range on the ExcelObj
            ' sheet. The following loop does the same on the AxSpreadsheet1 sheet with its own
            ' range and factor.
            For index = EnumLookup.GetInt(286348) To EnumLookup.GetInt(286380) Step EnumLookup.GetInt(286376)
                CallByName(ComInvoker.Invoke(WorksheetRangeReader.Invoke(ExcelObj.ActiveSheet), index, System.Reflection.Missing.Value), ManifestDataHolder.GetString2(43724), CallType.Let, EnumLookup.GetConstant(286360) * Total)
            Next index

            For index = EnumLookup.GetInt(286384) To EnumLookup.GetInt(286416) Step EnumLookup.GetInt(286412)
                CallByName(ComInvoker.Invoke(WorksheetRangeReader.Invoke(AxSpreadsheet1.ActiveSheet), index, System.Reflection.Missing.Value), ManifestDataHolder.GetString2(43724), CallType.Let, EnumLookup.GetConstant(286396) * Total)
            Next index

            ' Selects a fixed range, then sets the three boolean display flags. Each flag is the
            ' looked-up integer compared with zero.
            ComRangeSelector.Invoke(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43747)))
            GridlinesToggle.Invoke(ComObjectAccess.Invoke(ExcelObj.ActiveSheet), EnumLookup.GetInt(286420) <> 0)
            HeadersToggle.Invoke(ComObjectAccess.Invoke(ExcelObj.ActiveSheet), EnumLookup.GetInt(286424) <> 0)
            FreezePaneToggle.Invoke(ComObjectAccess.Invoke(ExcelObj.ActiveSheet), EnumLookup.GetInt(286428) <> 0)

            ' For each row in the range, applies the same font argument to five column letters.
            ' Each address is built as a column letter followed by the row number.
            For index = EnumLookup.GetInt(286432) To EnumLookup.GetInt(286440) Step EnumLookup.GetInt(286436)
                FontApplier.Invoke(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43682) & index).Font, ManifestDataHolder.GetString2(43797))
                FontApplier.Invoke(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44533) & index).Font, ManifestDataHolder.GetString2(43797))
                FontApplier.Invoke(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44536) & index).Font, ManifestDataHolder.GetString2(43797))
                FontApplier.Invoke(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44174) & index).Font, ManifestDataHolder.GetString2(43797))
                FontApplier.Invoke(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44539) & index).Font, ManifestDataHolder.GetString2(43797))
            Next index

            ' Reads a sub-object of the AxSpreadsheet1 item by late binding with CallType.Get,
            ' then sets one of its properties to the same value used for the fonts above.
            CallByName(CallByName(ComInvoker.Invoke(WorksheetRangeReader.Invoke(AxSpreadsheet1.ActiveSheet), EnumLookup.GetInt(286444), System.Reflection.Missing.Value), ManifestDataHolder.GetString2(69239), CallType.Get), ManifestDataHolder.GetString2(69248), CallType.Let, ManifestDataHolder.GetString2(43797))
            CallByName(CallByName(ComInvoker.Invoke(WorksheetRangeReader.Invoke(AxSpreadsheet1.ActiveSheet), EnumLookup.GetInt(286468), System.Reflection.Missing.Value), ManifestDataHolder.GetString2(69239), CallType.Get), ManifestDataHolder.GetString2(69248), CallType.Let, ManifestDataHolder.GetString2(43797))
            CallByName(CallByName(ComInvoker.Invoke(WorksheetRangeReader.Invoke(AxSpreadsheet1.ActiveSheet), EnumLookup.GetInt(286492), System.Reflection.Missing.Value), ManifestDataHolder.GetString2(69239), CallType.Get), ManifestDataHolder.GetString2(69248), CallType.Let, ManifestDataHolder.GetString2(43797))
            CallByName(CallByName(ComInvoker.Invoke(WorksheetRangeReader.Invoke(AxSpreadsheet1.ActiveSheet), EnumLookup.GetInt(286516), System.Reflection.Missing.Value), ManifestDataHolder.GetString2(69239), CallType.Get), ManifestDataHolder.GetString2(69248), CallType.Let, ManifestDataHolder.GetString2(43797))

            ' Moves the AxSpreadsheet1 control only after the sheet contents have been styled.
            AxSpreadsheet1.Location = New System.Drawing.Point(EnumLookup.GetInt(286540), EnumLookup.GetInt(286544))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Handles btn_save.Click. It resets the running totals and selection, rewrites and refreshes
    ''' the sheet, and shows the wait form. It then exports each qualifying row and may rebuild
    ''' records through SaveAssetRecords. The wait form is closed on the early exit, on success and
    ''' on any exception.
    ''' </summary>
    Private Sub LoadFixedAssets(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_save.Click
        Depreciation = EnumLookup.GetConstant(286548)
        Balance = EnumLookup.GetConstant(286556)
        Rate = EnumLookup.GetConstant(286564)
        SelectedRow = EnumLookup.GetInt(286572)
        WriteAssetRows(EnumLookup.GetInt(286576))
        RefreshLabelValues(EnumLookup.GetInt(286580))
        FormatRowHeaders()
        AppSettings.WaitForm = New frm_wait()
        FormShower.Invoke(AppSettings.WaitForm)
        PendingEventsProcessor.Invoke()

        ' For each of the three sheets, the flag is set only when EnabledFlagReader returns True
        ' for that sheet's object.
        If EnabledFlagReader.Invoke(ComObjectAccess.Invoke(ExcelObj.ActiveSheet)) Then
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.Invoke(ExcelObj.ActiveSheet), EnumLookup.GetInt(286584) <> 0)
        End If
        If EnabledFlagReader.Invoke(ComObjectAccess.Invoke(Excel_AI.ActiveSheet)) Then
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.Invoke(Excel_AI.ActiveSheet), EnumLookup.GetInt(286588) <> 0)
        End If
        If EnabledFlagReader.Invoke(ComObjectAccess.Invoke(AxSpreadsheet1.ActiveSheet)) Then
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.Invoke(AxSpreadsheet1.ActiveSheet), EnumLookup.GetInt(286592) <> 0)
        End If

        ' If ApplyCellFormatting fails, the wait form is closed and nothing is sent to the server.
        If Not ApplyCellFormatting() Then
            FormCloser.Invoke(AppSettings.WaitForm)
            Exit Sub
        End If

        ' Items is replaced with a new empty list on each save, so no entries carry over from an
        ' earlier click.
        Items = New ArrayList()

        ' The Access connection is opened and ExecuteNonQueryCommand is run once, before any row
        ' is exported.
        ConClass.CreateAccessConnection(AppSettings.ConnectionString, ManifestDataHolder.GetString2(92299), ManifestDataHolder.GetString2(92310), AppSettings.UserName & ManifestDataHolder.GetString2(45517))
        ExecuteNonQueryCommand(_remoteServer)

        Try
            Dim rowIndex As Integer
            rowIndex = EnumLookup.GetInt(286596)
            Dim sql As String

            ' A row is exported only when the text of its key column is longer than the threshold.
            ' Shorter rows, including blank ones, are skipped and do not stop the loop.
            For rowIndex = EnumLookup.GetInt(286600) To EnumLookup.GetInt(286628) Step EnumLookup.GetInt(286624)
                If Len(StringConverter2.AsString(KeyConverter.ToKey(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & rowIndex).Value))) > EnumLookup.GetInt(286604) Then
                    ' The order of the Add calls sets each value's position in the list given to
                    ' ExportFixedAssets. The list holds the key, then the second column with one
                    ' substring removed, then twelve more cells (14 values), then two lookup
                    ' values (16). When AiCheckBox is checked, three Excel_AI cells follow (19).
                    Dim newList As ArrayList = New ArrayList()
                    newList.Add(FILTER_Part(StrConv(StringConverter.ToText(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & rowIndex).Value), CType(EnumLookup.GetInt(286608), VbStrConv), EnumLookup.GetInt(286612))))
                    newList.Add(NormalizeCode(StringReplacer.Replace(KeyConverter.ToKey(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43489) & rowIndex).Value), ManifestDataHolder.GetString2(44521), "")))
                    newList.Add(NormalizeCode(StringConverter.ToText(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43513) & rowIndex).Value)))
                    newList.Add(NormalizeCode(StringConverter.ToText(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(3179) & rowIndex).Value)))
                    newList.Add(NormalizeCode(StringConverter.ToText(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43634) & rowIndex).Value)))
                    newList.Add(NormalizeCode(StringConverter.ToText(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43682) & rowIndex).Value)))
                    newList.Add(NormalizeCode(StringConverter.ToText(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44524) & rowIndex).Value)))
                    newList.Add(NormalizeCode(StringConverter.ToText(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44527) & rowIndex).Value)))
                    newList.Add(NormalizeCode(StringConverter.ToText(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(3176) & rowIndex).Value)))
                    newList.Add(NormalizeCode(StringConverter.ToText(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44530) & rowIndex).Value)))
                    newList.Add(NormalizeCode(StringConverter.ToText(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44533) & rowIndex).Value)))
                    newList.Add(NormalizeCode(StringConverter.ToText(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44536) & rowIndex).Value)))
                    newList.Add(NormalizeCode(StringConverter.ToText(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44174) & rowIndex).Value)))
                    newList.Add(NormalizeCode(StringConverter.ToText(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44539) & rowIndex).Value)))

                    Dim lookupList As ArrayList = New ArrayList()
                    ' LoadLookupList is keyed by the normalized key column. Only two entries of
                    ' its result are copied into the row.
                    lookupList = LoadLookupList(NormalizeCode(StringConverter.ToText(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & rowIndex).Value)))
                    newList.Add(lookupList(EnumLookup.GetInt(286616)))
                    newList.Add(lookupList(EnumLookup.GetInt(286620)))

                    ' The three extra values come from the same row number on the Excel_AI sheet,
                    ' so that sheet's rows must line up with the main sheet.
                    If AiCheckBox.Checked Then
                        newList.Add(NormalizeCode(StringConverter.ToText(Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43513) & rowIndex).Value)))
                        newList.Add(NormalizeCode(StringConverter.ToText(Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(3179) & rowIndex).Value)))
                        newList.Add(NormalizeCode(StringConverter.ToText(Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43634) & rowIndex).Value)))
                    End If

                    ExportFixedAssets(_remoteServer, newList)
                End If
            Next rowIndex

            ' These exports run after all rows are sent, in this order. An exception in any of
            ' them goes to the Catch, which skips the date-format branch.
            ExportSummaryRow(_remoteServer)
            ExportSpreadsheetCells(_remoteServer)
            SaveAssetRows(_remoteServer)

            ' This branch runs only when AppSettings.DefaultDateFormat equals the given value. It
            ' loads FixedAssetData, LoadedData, ReportData and TemplateData, plus ExportData for
            ' FilePath, before SaveAssetRecords, which reads FixedAssetData, LoadedData and
            ' ExportData.
            If AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(42025) Then
                Command = New OleDbCommand()

                LoadedData = New DataSet()
                ReportData = New DataSet()
                TemplateData = New DataSet()

                sql = ManifestDataHolder.GetString2(44800)
                _remoteServer.GetDataSet(AppSettings.ReportSubtitle, sql, AppSettings.LastMessage, FixedAssetData, ManifestDataHolder.GetString2(44861))

                sql = ManifestDataHolder.GetString2(44894)
                _remoteServer.GetDataSet(AppSettings.ReportSubtitle, sql, AppSettings.LastMessage, LoadedData, ManifestDataHolder.GetString2(44953))

                sql = ManifestDataHolder.GetString2(44984)
                _remoteServer.GetDataSet(AppSettings.ReportSubtitle, sql, AppSettings.LastMessage, ReportData, ManifestDataHolder.GetString2(45037))

                sql = ManifestDataHolder.GetString2(45062)
                _remoteServer.GetDataSet(AppSettings.ReportSubtitle, sql, AppSettings.LastMessage, TemplateData, ManifestDataHolder.GetString2(45131))

                ' FilePath is appended to the query text and is also used as the table name for
                ' ExportData.
                sql = ManifestDataHolder.GetString2(45172) & FilePath
                _remoteServer.GetDataSet(AppSettings.ReportSubtitle, sql, AppSettings.LastMessage, ExportData, FilePath)

                SaveAssetRecords()
            End If

            FormCloser.Invoke(AppSettings.WaitForm)
            ' The completion message appears only when every step above finished without an
            ' exception.
            MsgBox(ManifestDataHolder.GetString2(45201), CType(EnumLookup.GetInt(286640), MsgBoxStyle))
        Catch ex As Exception
            FormCloser.Invoke(AppSettings.WaitForm)
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns an integer field from the first FixedAssetData row that matches a filter built
    ''' around columnName. Any exception, including no matching row or a value that cannot be
    ''' converted, returns the fallback value.
    ''' </summary>
    Private Function GetMainColumnIndex(ByVal columnName As String) As Integer
        Dim result As Integer
        Try
            result = CInt(FixedAssetData.Tables(EnumLookup.GetInt(286644)).Select(ManifestDataHolder.GetString2(45226) & columnName & ManifestDataHolder.GetString2(12688))(EnumLookup.GetInt(286648))(ManifestDataHolder.GetString2(26016)))
        Catch ex As Exception
            result = EnumLookup.GetInt(286652)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Works the same way against LoadedData, with its own fallback, so one name can give different
    ''' indexes from the two datasets.
    ''' </summary>
    Private Function GetSecondaryColumnIndex(ByVal columnName As String) As Integer
        Dim result As Integer
        Try
            result = CInt(LoadedData.Tables(EnumLookup.GetInt(286656)).Select(ManifestDataHolder.GetString2(45226) & columnName & ManifestDataHolder.GetString2(12688))(EnumLookup.GetInt(286660))(ManifestDataHolder.GetString2(26016)))
        Catch ex As Exception
            result = EnumLookup.GetInt(286664)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Stores StartRow and EndRow from FixedAssetData and StartColumn and EndColumn from
    ''' LoadedData, using the same two names. These fields change on every call. The clause lists
    ''' the key of each FixedAssetData row selected by EndRow and StartRow, each followed by a
    ''' separator, and then a closing piece.
    ''' </summary>
    Private Function BuildFilterClause() As String
        Dim clause As String = ""
        StartRow = GetMainColumnIndex(ManifestDataHolder.GetString2(45243))
        EndRow = GetMainColumnIndex(ManifestDataHolder.GetString2(45282))
        StartColumn = GetSecondaryColumnIndex(ManifestDataHolder.GetString2(45243))
        EndColumn = GetSecondaryColumnIndex(ManifestDataHolder.GetString2(45282))
        Dim excludedIndex As Integer = GetMainColumnIndex(ManifestDataHolder.GetString2(45365))
        Try
            Dim table As DataTable = FixedAssetData.Tables(EnumLookup.GetInt(286668))
            Dim rows As DataRow() = table.Select(ManifestDataHolder.GetString2(45430) & EndRow & ManifestDataHolder.GetString2(45457) & StartRow & ManifestDataHolder.GetString2(45498))
            For Each row As DataRow In rows
                ' A row is left out when StringMatcher.Contains reports the boxed excluded index
                ' in its text column.
                If Not StringMatcher.Contains(KeyConverter.ToKey(row(ManifestDataHolder.GetString2(45505))), IndexBoxer.Invoke(excludedIndex)) Then
                    clause = clause & KeyConverter.ToKey(row(ManifestDataHolder.GetString2(26016))) & ManifestDataHolder.GetString2(4555)
                End If
            Next
        Catch ex As Exception
        End Try
        ' The closing piece is added even when the Select fails or matches nothing, so the caller
        ' always gets a string that ends with it.
        clause = clause & ManifestDataHolder.GetString2(45514)
        Return clause
    End Function

    ''' <summary>
    ''' Runs two statements wrapped around BuildFilterClause, each on a reinitialised BackupServer
    ''' connection with its own mode value. It then inserts one entry for each remaining cell of the
    ''' selected ExportData rows, and finally calls Button3Click.
    ''' </summary>
    Private Sub SaveAssetRecords()
        BackupServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppPaths2.Invoke(), EnumLookup.GetInt(286704))
        Dim sql As String
        Dim command As OleDbCommand = New OleDbCommand()
        Dim rows As DataRow()
        Try
            sql = ManifestDataHolder.GetString2(45526) & BuildFilterClause() & ManifestDataHolder.GetString2(43345)
            ' Success needs both the expected return value and an empty LastMessage. On failure
            ' the message is shown, but execution goes on to the next statement.
            If Not (BackupServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, sql, AppSettings.LastMessage, Nothing) = EnumLookup.GetInt(286708) And StringConverter2.AsString(AppSettings.LastMessage) = "") Then
                MessageBox.Show(AppSettings.LastMessage)
            End If

            BackupServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppPaths2.Invoke(), EnumLookup.GetInt(286724))
            ' BuildFilterClause is called again here, so the four index fields are recomputed from
            ' the same datasets before the second statement.
            sql = ManifestDataHolder.GetString2(45611) & BuildFilterClause() & ManifestDataHolder.GetString2(43345)
            If Not (BackupServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, sql, AppSettings.LastMessage, Nothing) = EnumLookup.GetInt(286728) And StringConverter2.AsString(AppSettings.LastMessage) = "") Then
                MessageBox.Show(AppSettings.LastMessage)
            End If

            ' Selects the ExportData rows that match DefaultDateFormat, sorted by the given
            ' column. The second argument of Select is the sort order.
            rows = ExportData.Tables(EnumLookup.GetInt(286744)).Select(ManifestDataHolder.GetString2(45712) & AppSettings.DefaultDateFormat, ManifestDataHolder.GetString2(45729))
            For Each row As DataRow In rows
                For Each column As DataColumn In row.Table.Columns
                    ' Eight named columns are skipped. Every other column of a row becomes its own
                    ' entry, named by that column and valued by that cell.
                    If column.ColumnName <> ManifestDataHolder.GetString2(45762) And column.ColumnName <> ManifestDataHolder.GetString2(45787) And column.ColumnName <> ManifestDataHolder.GetString2(45816) And column.ColumnName <> ManifestDataHolder.GetString2(45839) And column.ColumnName <> ManifestDataHolder.GetString2(45848) And column.ColumnName <> ManifestDataHolder.GetString2(45859) And column.ColumnName <> ManifestDataHolder.GetString2(45870) And column.ColumnName <> ManifestDataHolder.GetString2(45881) Then
                        ' CDbl throws on a non-numeric cell, and the Catch then stops all
                        ' remaining inserts and skips Button3Click. One OleDbCommand is shared by
                        ' every InsertAssetEntry call.
                        InsertAssetEntry(CDbl(SessionState.Clean(row(column.ColumnName))), StringConverter2.AsString(SessionState.Clean(row(ManifestDataHolder.GetString2(45787)))), StringConverter2.AsString(SessionState.Clean(column.ColumnName)), command, SessionState.Clean(row(ManifestDataHolder.GetString2(45839))))
                    End If
                Next
            Next

            ' Button3Click runs only after every insert has succeeded.
            Button3Click()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
