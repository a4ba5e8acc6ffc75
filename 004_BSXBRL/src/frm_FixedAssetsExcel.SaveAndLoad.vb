Imports App
Partial Public Class frm_FixedAssetsExcel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the spreadsheet's edited asset rows back through the remote server. For each entry in
    ''' Items it finds the related key OutInt in ResultData and takes the first stored row for that
    ''' item. It then runs one of two statements, depending on whether a row keyed by OutInt already
    ''' exists. Entries whose key is not above the threshold, or that have no stored row, are
    ''' skipped. Once the loop finishes, the method may reload Items and call itself once more.
    ''' </summary>
    Private Sub SaveAssetRows(ByVal e As RemoteClass.RemoteServer)
        Dim Str As String
        Dim i As Integer
        Dim OutInt As Double
        Dim Str_F, Str_C As String
        Dim SQLADD As String = ""
        Dim ds As DataSet = New DataSet()

        Try
            ' Visual Basic evaluates the To bound once when the loop starts, so the bound comes
            ' from Items.Count at that moment. Items is only replaced after the loop ends.
            For i = EnumLookup.GetInt(290316) To Items.Count - EnumLookup.GetInt(290312) Step EnumLookup.GetInt(290816)

                Command = New OleDbCommand()
                ' The query text depends only on FilePath, not on i. Each pass therefore re-reads
                ' the same source, and it also picks up rows written by earlier passes. The
                ' existence check at 31 relies on this fresh copy.
                Str = ManifestDataHolder.GetString2(55143) & FilePath & ManifestDataHolder.GetString2(4552)
                Command.CommandTimeout = EnumLookup.GetInt(290320)
                Command.CommandType = CType(EnumLookup.GetInt(290324), CommandType)
                ds = New DataSet()
                e.GetDataSet(AppSettings.Connection, Str, AppSettings.ConnectionStatus, ds, FilePath)

                ' Val turns empty or non-numeric text into 0, and Convert.ToString maps DBNull to
                ' an empty string, so a blank key cell yields 0. If Select finds no row for the
                ' item, the indexing throws. The outer Catch then shows the message and abandons
                ' every remaining item, not just this one.
                OutInt = Val(Convert.ToString(ResultData.Tables(EnumLookup.GetInt(290328)).Select(ManifestDataHolder.GetString2(55172) & Items(i).ToString)(EnumLookup.GetInt(290332))(ManifestDataHolder.GetString2(55183))))
                If OutInt > EnumLookup.GetConstant(290336) Then
                    ' Str_C and Str_F come from rows in ResultData that match OutInt rather than
                    ' the item itself. Both are passed through SessionState.ToText before they
                    ' enter the second statement.
                    Str_C = ResultData.Tables(EnumLookup.GetInt(290344)).Select(ManifestDataHolder.GetString2(55172) & OutInt)(EnumLookup.GetInt(290348))(EnumLookup.GetInt(290352)).ToString
                    Str_F = ResultData.Tables(EnumLookup.GetInt(290356)).Select(ManifestDataHolder.GetString2(55172) & OutInt)(EnumLookup.GetInt(290360))(EnumLookup.GetInt(290364)).ToString
                    ' The same filter is run twice, first to count matches and then at 30 to take
                    ' a single row. Only rows that pass this count are written back.
                    If ds.Tables(EnumLookup.GetInt(290368)).Select(ManifestDataHolder.GetString2(55200) & Items(i) & ManifestDataHolder.GetString2(12688)).Length > EnumLookup.GetInt(290372) Then
                        ' This inner Try has an empty Catch, so a failure on one item is dropped
                        ' silently and the loop carries on with the next item.
                        Try
                            Dim dr As Data.DataRow = ds.Tables(EnumLookup.GetInt(290376)).Select(ManifestDataHolder.GetString2(55200) & Items(i) & ManifestDataHolder.GetString2(12688))(EnumLookup.GetInt(290380))
                            ' The choice of statement turns on whether ds already holds a row
                            ' keyed by OutInt. If it does, the first form is built; if not, the
                            ' second form at 51 is built.
                            If ds.Tables(EnumLookup.GetInt(290384)).Select(ManifestDataHolder.GetString2(55200) & OutInt & ManifestDataHolder.GetString2(12688)).Length > EnumLookup.GetInt(290388) Then
                                ' This form carries fifteen values from dr, each through Val, so
                                ' non-numeric cells become 0. Twelve are read by column index and
                                ' three by column name, and OutInt comes last, after them. The
                                ' three named columns are the same ones LoadWorkbook writes into
                                ' the Excel_AI sheet.
                                SQLADD = ManifestDataHolder.GetString2(55258) & FilePath &
                                    ManifestDataHolder.GetString2(55273) & Val(dr(EnumLookup.GetInt(290412)).ToString) &
                                    ManifestDataHolder.GetString2(55360) & Val(dr(EnumLookup.GetInt(290424)).ToString) &
                                    ManifestDataHolder.GetString2(55405) & Val(dr(EnumLookup.GetInt(290436)).ToString) &
                                    ManifestDataHolder.GetString2(55452) & Val(dr(EnumLookup.GetInt(290448)).ToString) &
                                    ManifestDataHolder.GetString2(55535) & Val(dr(EnumLookup.GetInt(290460)).ToString) &
                                    ManifestDataHolder.GetString2(55604) & Val(dr(EnumLookup.GetInt(290472)).ToString) &
                                    ManifestDataHolder.GetString2(55681) & Val(dr(EnumLookup.GetInt(290484)).ToString) &
                                    ManifestDataHolder.GetString2(55730) & Val(dr(EnumLookup.GetInt(290496)).ToString) &
                                    ManifestDataHolder.GetString2(55773) & Val(dr(EnumLookup.GetInt(290508)).ToString) &
                                    ManifestDataHolder.GetString2(55834) & Val(dr(EnumLookup.GetInt(290520)).ToString) &
                                    ManifestDataHolder.GetString2(55905) & Val(dr(EnumLookup.GetInt(290532)).ToString) &
                                    ManifestDataHolder.GetString2(55998) & Val(dr(EnumLookup.GetInt(290544)).ToString) &
                                    ManifestDataHolder.GetString2(56471) & Val(dr(ManifestDataHolder.GetString2(47385)).ToString) &
                                    ManifestDataHolder.GetString2(56500) & Val(dr(ManifestDataHolder.GetString2(47457)).ToString) &
                                    ManifestDataHolder.GetString2(56529) & Val(dr(ManifestDataHolder.GetString2(47531)).ToString) &
                                    ManifestDataHolder.GetString2(56761) & OutInt &
                                    ManifestDataHolder.GetString2(12688)
                            Else
                                ' This form carries OutInt, Str_F, Str_C, AppSettings.Original and
                                ' the same fifteen Val-converted values. The twelve indexed values
                                ' are read from a different set of column indexes than the first
                                ' form uses.
                                SQLADD = ManifestDataHolder.GetString2(50254) & FilePath &
                                    ManifestDataHolder.GetString2(418489) & OutInt.ToString &
                                    ManifestDataHolder.GetString2(57649) & SessionState.ToText(Str_F) &
                                    ManifestDataHolder.GetString2(57649) & SessionState.ToText(Str_C) &
                                    ManifestDataHolder.GetString2(57656) & Val(dr(EnumLookup.GetInt(290628)).ToString) &
                                    ManifestDataHolder.GetString2(4555) & Val(dr(EnumLookup.GetInt(290640)).ToString) &
                                    ManifestDataHolder.GetString2(4555) & Val(dr(EnumLookup.GetInt(290652)).ToString) &
                                    ManifestDataHolder.GetString2(4555) & Val(dr(EnumLookup.GetInt(290664)).ToString) &
                                    ManifestDataHolder.GetString2(4555) & Val(dr(EnumLookup.GetInt(290676)).ToString) &
                                    ManifestDataHolder.GetString2(4555) & Val(dr(EnumLookup.GetInt(290688)).ToString) &
                                    ManifestDataHolder.GetString2(4555) & Val(dr(EnumLookup.GetInt(290700)).ToString) &
                                    ManifestDataHolder.GetString2(4555) & Val(dr(EnumLookup.GetInt(290712)).ToString) &
                                    ManifestDataHolder.GetString2(4555) & Val(dr(EnumLookup.GetInt(290724)).ToString) &
                                    ManifestDataHolder.GetString2(4555) & Val(dr(EnumLookup.GetInt(290736)).ToString) &
                                    ManifestDataHolder.GetString2(4555) & Val(dr(EnumLookup.GetInt(290748)).ToString) &
                                    ManifestDataHolder.GetString2(4555) & Val(dr(EnumLookup.GetInt(290760)).ToString) &
                                    ManifestDataHolder.GetString2(4555) & AppSettings.Original &
                                    ManifestDataHolder.GetString2(4555) & Val(dr(ManifestDataHolder.GetString2(47385)).ToString) &
                                    ManifestDataHolder.GetString2(4555) & Val(dr(ManifestDataHolder.GetString2(47457)).ToString) &
                                    ManifestDataHolder.GetString2(4555) & Val(dr(ManifestDataHolder.GetString2(47531)).ToString) &
                                    ManifestDataHolder.GetString2(43345)
                            End If

                            Command.CommandText = SQLADD
                            ' A write counts as successful only when the return value equals the
                            ' expected constant and ConnectionStatus is blank after trimming.
                            ' Otherwise the status text is shown, but the loop still continues.
                            ' Because And does not short-circuit, both tests are always evaluated.
                            If Not (e.ExecuteNonQueryNew(AppSettings.Connection, SQLADD, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(290800) And Trim(AppSettings.ConnectionStatus) = "") Then
                                MessageBox.Show(AppSettings.ConnectionStatus)
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Next
            ' This follow-up block runs only when SelectedRow equals the given value. It is where
            ' the method reloads Items and makes its second pass.
            If SelectedRow = EnumLookup.GetInt(290820) Then
                Str = ManifestDataHolder.GetString2(57681) & FilePath & ManifestDataHolder.GetString2(419029)
                ds = New DataSet()
                e.GetDataSet(AppSettings.Connection, Str, AppSettings.ConnectionStatus, ds, FilePath)
                ' Items is rebuilt from one column of the new result, in row order. This
                ' replacement list is what the recursive call at 98 iterates.
                Items = New ArrayList()
                For i = EnumLookup.GetInt(290832) To ds.Tables(EnumLookup.GetInt(290824)).Rows.Count - EnumLookup.GetInt(290828) Step EnumLookup.GetInt(290844)
                    Items.Add(ds.Tables(EnumLookup.GetInt(290836)).Rows(i)(EnumLookup.GetInt(290840)).ToString)
                Next

                ' SelectedRow is advanced before the recursive call. When the call re-enters, the
                ' check at 83 sees the advanced value, so the follow-up block runs again only if
                ' that value still matches.
                SelectedRow += EnumLookup.GetInt(290848)
                Str = ManifestDataHolder.GetString2(48987) & FilePath & ManifestDataHolder.GetString2(419080)

                ' The extra statement on FilePath runs before the second pass. A failure here is
                ' only reported; it does not stop the recursion.
                If Not (e.ExecuteNonQueryNew(AppSettings.Connection, Str, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(290852) And Trim(AppSettings.ConnectionStatus) = "") Then
                    MessageBox.Show(AppSettings.ConnectionStatus)
                End If
                ' The second pass reuses the same server object e. It also reuses ResultData,
                ' which is not reloaded in between.
                SaveAssetRows(e)

            End If
        Catch ex As Exception
            ' This Catch handles everything not caught per item, such as the missing-row lookup at
            ' 24. In each case it shows the exception message and ends the save.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Strips two fixed substrings from the input. Concatenating with "" turns Nothing into "", so
    ''' both Nothing and an empty string return "" directly. The guard matters because Visual
    ''' Basic's Replace returns Nothing for a zero-length input, and callers would otherwise get
    ''' Nothing back instead of "".
    ''' </summary>
    Public Function FILTER_Part(ByVal OldString As String) As String
        If OldString & "" = "" Then
            Return ""
        End If
        ' The inner Replace runs first. Its result is then searched for the second substring, and
        ' every occurrence of each is removed.
        FILTER_Part = Replace(Replace(OldString, ManifestDataHolder.GetString2(12688), ""), ManifestDataHolder.GetString2(7054), "")
    End Function

    ''' <summary>
    ''' Fills the workbook from the server and creates _remoteServer, which is then passed on to
    ''' FillDetailSheet and LoadAssetSet. SaveAssetRows reads ResultData, which LoadAssetSet fills
    ''' at the end of this method, so a save needs this load to have completed. The connection setup
    ''' sits outside the Try, so an exception there leaves this method unhandled.
    ''' </summary>
    Private Sub LoadWorkbook()
        _remoteServer = New RemoteClass.RemoteServer()
        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), EnumLookup.GetInt(290872))
        Dim Str As String
        Dim dsAssets, dsConfig As DataSet
        Dim i As Integer
        Try
            Str = ManifestDataHolder.GetString2(45172) & FilePath & ManifestDataHolder.GetString2(58051)
            dsAssets = New DataSet()
            _remoteServer.GetDataSet(AppSettings.Connection, Str, AppSettings.ConnectionStatus, dsAssets, FilePath)
            ' The target range is cleared before rewriting. This keeps rows from an earlier,
            ' longer load from lingering below the new data.
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(57809), ManifestDataHolder.GetString2(74516)).Value = ""
            Str = ManifestDataHolder.GetString2(58140)
            dsConfig = New DataSet()
            _remoteServer.GetDataSet(AppSettings.Connection, Str, AppSettings.ConnectionStatus, dsConfig, ManifestDataHolder.GetString2(58217))
            ' CInt(Val(...)) gives 0 for a blank or non-numeric setting. If the config table has
            ' no rows, the indexing throws, and the outer Catch ends the load before any asset row
            ' is written.
            ColumnCount = CInt(Val(dsConfig.Tables(EnumLookup.GetInt(290876)).Rows(EnumLookup.GetInt(290880))(ManifestDataHolder.GetString2(58238)).ToString))
            ' The same number format is applied to both ExcelObj and AxSpreadsheet1, so the two
            ' grids always display numbers alike.
            If ColumnCount = EnumLookup.GetInt(290884) Or ColumnCount = EnumLookup.GetInt(290888) Then
                ExcelObj.ActiveSheet.Cells.NumberFormat = ManifestDataHolder.GetString2(58269)
                AxSpreadsheet1.ActiveSheet.Cells.NumberFormat = ManifestDataHolder.GetString2(58269)
            Else
                ExcelObj.ActiveSheet.Cells.NumberFormat = ManifestDataHolder.GetString2(58274)
                AxSpreadsheet1.ActiveSheet.Cells.NumberFormat = ManifestDataHolder.GetString2(58274)
            End If
            If dsAssets IsNot Nothing Then
                i = EnumLookup.GetInt(290892)
                ' Each data row lands on sheet row i, and i grows by a fixed step per row. Sheet
                ' order therefore follows the order of the dataset. The text columns are copied as
                ' strings, and every amount goes through ParseAmount.
                For Each dr As DataRow In dsAssets.Tables(EnumLookup.GetInt(290896)).Rows
                    ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & i).Value = dr(ManifestDataHolder.GetString2(45816)).ToString
                    ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43489) & i).Value = dr(ManifestDataHolder.GetString2(45839)).ToString
                    ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43513) & i).Value = ParseAmount(dr(ManifestDataHolder.GetString2(46634)).ToString)
                    ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(3179) & i).Value = ParseAmount(dr(ManifestDataHolder.GetString2(46671)).ToString)
                    ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43634) & i).Value = ParseAmount(dr(ManifestDataHolder.GetString2(46756)).ToString)
                    ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43682) & i).Value = ParseAmount(dr(ManifestDataHolder.GetString2(46818)).ToString)
                    ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44524) & i).Value = ParseAmount(dr(ManifestDataHolder.GetString2(46857)).ToString)
                    ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44527) & i).Value = ParseAmount(dr(ManifestDataHolder.GetString2(46977)).ToString)
                    ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(3176) & i).Value = ParseAmount(dr(ManifestDataHolder.GetString2(47103)).ToString)
                    ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44530) & i).Value = ParseAmount(dr(ManifestDataHolder.GetString2(47251)).ToString)
                    ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44533) & i).Value = ParseAmount(dr(ManifestDataHolder.GetString2(47652)).ToString)
                    ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44536) & i).Value = ParseAmount(dr(ManifestDataHolder.GetString2(47625)).ToString)
                    ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44174) & i).Value = ParseAmount(dr(ManifestDataHolder.GetString2(47685)).ToString)
                    ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44539) & i).Value = ParseAmount(dr(ManifestDataHolder.GetString2(47778)).ToString)
                    ' Rows whose flag column matches the given value are copied again into
                    ' Excel_AI at the same row number, with three amounts from the named columns.
                    ' A failure here skips only this copy, and loading continues with the next
                    ' row.
                    Try
                        If dr(ManifestDataHolder.GetString2(45859)).ToString = ManifestDataHolder.GetString2(44227) Then
                            Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & i).Value = dr(ManifestDataHolder.GetString2(45816)).ToString
                            Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43489) & i).Value = dr(ManifestDataHolder.GetString2(45839)).ToString
                            Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43513) & i).Value = ParseAmount(dr(ManifestDataHolder.GetString2(47385)).ToString)
                            Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(3179) & i).Value = ParseAmount(dr(ManifestDataHolder.GetString2(47457)).ToString)
                            Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43634) & i).Value = ParseAmount(dr(ManifestDataHolder.GetString2(47531)).ToString)
                            ' The right-hand side is a comparison of constants, so every flagged
                            ' row sets AiCheckBox the same way. Unflagged rows never change it,
                            ' and it is not reset at the start of the load.
                            AiCheckBox.Checked = EnumLookup.GetInt(290904) <> 0
                        End If
                    Catch ex As Exception
                    End Try
                    i += EnumLookup.GetInt(290908)
                Next
                ' These two calls run only after all rows are written. A failure inside either one
                ' is swallowed there, so the load still appears to succeed.
                FillDetailSheet(_remoteServer)
                LoadAssetSet(_remoteServer)
            End If
        Catch ex As Exception
            ' The message box style is taken from an integer cast to MsgBoxStyle.
            MsgBox(ex.Message, CType(EnumLookup.GetInt(290912), MsgBoxStyle))
        End Try
    End Sub

    ''' <summary>
    ''' Fills fixed cells of AxSpreadsheet1 from one summary row. It uses the same twelve amount
    ''' fields, in the same order, that LoadWorkbook writes per asset. Here the column-reference
    ''' strings are shifted so that each field sits two entries earlier in that sequence. Every
    ''' error in this method is swallowed silently, so a missing row leaves the sheet as it was.
    ''' </summary>
    Private Sub FillDetailSheet(ByVal svr As RemoteClass.RemoteServer)

        Command = New OleDbCommand()
        Dim Str As String
        ' dsTmp starts as Nothing. If the fetch does not assign a set, the check at 181 skips all
        ' cell writes.
        Dim dsTmp As DataSet = Nothing
        Try
            Str = ManifestDataHolder.GetString2(45172) & FilePath & ManifestDataHolder.GetString2(58285)
            svr.GetDataSet(AppSettings.Connection, Str, AppSettings.ConnectionStatus, dsTmp, FilePath)
            If dsTmp Is Nothing = False Then
                Dim Info_Row As Data.DataRow
                Try
                    ' Adding a table to SummaryData whose name is already present raises an
                    ' exception. The Try therefore lets a repeat load keep the earlier copy
                    ' without aborting the cell writes that follow.
                    dsTmp.Tables(EnumLookup.GetInt(290916)).TableName = ManifestDataHolder.GetString2(58431)
                    SummaryData.Tables.Add(dsTmp.Tables(ManifestDataHolder.GetString2(58431)).Copy())
                Catch ex As Exception
                End Try
                ' Only the first table's row at the given index is used. The row numbers for the
                ' cells come from separate constants, not from a counter.
                Info_Row = dsTmp.Tables(EnumLookup.GetInt(290920)).Rows(EnumLookup.GetInt(290924))
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & EnumLookup.GetInt(290928)).Value = ParseAmount(Info_Row(ManifestDataHolder.GetString2(46634)).ToString)
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(43489) & EnumLookup.GetInt(290932)).Value = ParseAmount(Info_Row(ManifestDataHolder.GetString2(46671)).ToString)
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(43513) & EnumLookup.GetInt(290936)).Value = ParseAmount(Info_Row(ManifestDataHolder.GetString2(46756)).ToString)
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(3179) & EnumLookup.GetInt(290940)).Value = ParseAmount(Info_Row(ManifestDataHolder.GetString2(46818)).ToString)
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(43634) & EnumLookup.GetInt(290944)).Value = ParseAmount(Info_Row(ManifestDataHolder.GetString2(46857)).ToString)
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(43682) & EnumLookup.GetInt(290948)).Value = ParseAmount(Info_Row(ManifestDataHolder.GetString2(46977)).ToString)
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(44524) & EnumLookup.GetInt(290952)).Value = ParseAmount(Info_Row(ManifestDataHolder.GetString2(47103)).ToString)
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(44527) & EnumLookup.GetInt(290956)).Value = ParseAmount(Info_Row(ManifestDataHolder.GetString2(47251)).ToString)
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(3176) & EnumLookup.GetInt(290960)).Value = ParseAmount(Info_Row(ManifestDataHolder.GetString2(47652)).ToString)
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(44530) & EnumLookup.GetInt(290964)).Value = ParseAmount(Info_Row(ManifestDataHolder.GetString2(47625)).ToString)
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(44533) & EnumLookup.GetInt(290968)).Value = ParseAmount(Info_Row(ManifestDataHolder.GetString2(47685)).ToString)
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(44536) & EnumLookup.GetInt(290972)).Value = ParseAmount(Info_Row(ManifestDataHolder.GetString2(47778)).ToString)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Replaces ResultData, the lookup set that SaveAssetRows searches for each item's key. The
    ''' query is chosen by comparing AppSettings.Original with a fixed value.
    ''' </summary>
    Private Sub LoadAssetSet(ByVal svr As RemoteClass.RemoteServer)
        Try
            Command = New OleDbCommand()
            ' ResultData is replaced before the fetch. If the fetch fails, the swallowed error
            ' leaves an empty set behind, and the table lookups in SaveAssetRows will then throw
            ' and report through their own Catch.
            ResultData = New DataSet()
            Dim Str As String
            If AppSettings.Original = ManifestDataHolder.GetString2(42025) Then
                Str = ManifestDataHolder.GetString2(58436)
            Else
                Str = ManifestDataHolder.GetString2(58487)
            End If
            svr.GetDataSet(AppSettings.Connection, Str, AppSettings.ConnectionStatus, ResultData, ManifestDataHolder.GetString2(45816))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' LoadWorkbook runs first, so the three follow-up calls see the sheets, ResultData and
    ''' _remoteServer as it left them. LoadWorkbook reports its own data errors, so these steps
    ''' still run after a failed fetch. An exception during connection setup, however, stops
    ''' FormLoad here.
    ''' </summary>
    Private Sub FormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoadWorkbook()
        WriteAssetRows(EnumLookup.GetInt(290980))
        RefreshLabelValues(EnumLookup.GetInt(290984))
        FormatRowHeaders()
    End Sub
End Class
