' Drives generation and export of the taxonomy report, plus the form's control handlers and its
' startup sequence. Button3_Click checks dates, builds report rows, runs one or two OleDb commands
' per entry in GroupRows through _remoteServer, maps LvlOfRounding to the IndentLevel and TabWidth
' settings, and then either generates records or goes straight to ExportGrid.
' ValidateRoundingTotals reads those settings to scale and compare totals for an Original period
' and then a Current period, and its result can stop the export. A Timer1 tick marshals RunProcess
' onto the form's thread; RunProcess loads settings, data, tables and dates in a fixed order, then
' clears tgv_Taxonomy and starts bkw_FillTree. State is shared through AppHelpers.AppSettings
' (IndentLevel, TabWidth, ShowFooters, IsPreviewOpen, IsAutoSave, TemplateName) and through form
' fields such as GroupRows, dt_taxonomy, NodeIndexPaths and _nodeList.
Imports System.Data.OleDb
Imports System.ComponentModel
Imports AdvancedDataGridView

Partial Public Class frm_GenerateXml2017
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parameterless signature used only to wrap RunProcess, so StartProcessing can hand it to
    ''' BeginInvoke or Invoke.
    ''' </summary>
    Public Delegate Sub DoProcess()

    ''' <summary>
    ''' Filters a table from the ExportData table set by the given index, picks one element of the
    ''' resulting DataRow array by a fixed position, reads a named column, and passes the unwrapped
    ''' value through SessionState.Clean. If the filter matches too few rows for that position, the
    ''' array access throws IndexOutOfRangeException to the caller.
    ''' </summary>
    Private Function ReadEntryValue(index As Integer) As String
        Return AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(20559)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46450), AppHelpers.IndexBoxer.Box(index)))(AppHelpers.EnumLookup.GetInt(555092)), AppHelpers.ManifestDataHolder.GetString2(395374))))
    End Function

    ''' <summary>
    ''' Same lookup chain as ReadEntryValue; only the row position and the column-name string
    ''' differ, so a change to the table or the filter has to be repeated in all nine ReadEntry
    ''' functions.
    ''' </summary>
    Private Function ReadEntryType(index As Integer) As String
        Return AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(20559)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46450), AppHelpers.IndexBoxer.Box(index)))(AppHelpers.EnumLookup.GetInt(555096)), AppHelpers.ManifestDataHolder.GetString2(218176))))
    End Function

    ''' <summary>
    ''' Same chain as the other ReadEntry functions, with its own row position and column string;
    ''' the result is a cleaned string, not a parsed date.
    ''' </summary>
    Private Function ReadEntryDate(index As Integer) As String
        Return AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(20559)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46450), AppHelpers.IndexBoxer.Box(index)))(AppHelpers.EnumLookup.GetInt(555100)), AppHelpers.ManifestDataHolder.GetString2(79519))))
    End Function

    ''' <summary>
    ''' Same chain with its own row position and column string; an index that matches no row throws
    ''' rather than returning an empty string.
    ''' </summary>
    Private Function ReadEntryCode(index As Integer) As String
        Return AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(20559)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46450), AppHelpers.IndexBoxer.Box(index)))(AppHelpers.EnumLookup.GetInt(555104)), AppHelpers.ManifestDataHolder.GetString2(79502))))
    End Function

    ''' <summary>
    ''' Same chain with its own row position and column string; the amount comes back as text, and
    ''' any numeric parsing is left to the caller.
    ''' </summary>
    Private Function ReadEntryAmount(index As Integer) As String
        Return AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(20559)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46450), AppHelpers.IndexBoxer.Box(index)))(AppHelpers.EnumLookup.GetInt(555108)), AppHelpers.ManifestDataHolder.GetString2(219576))))
    End Function

    ''' <summary>
    ''' Same chain as ReadEntryValue, with its own row position and column string.
    ''' </summary>
    Private Function ReadEntryRemark(index As Integer) As String
        Return AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(20559)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46450), AppHelpers.IndexBoxer.Box(index)))(AppHelpers.EnumLookup.GetInt(555112)), AppHelpers.ManifestDataHolder.GetString2(128456))))
    End Function

    ''' <summary>
    ''' Same chain as ReadEntryValue, with its own row position and column string.
    ''' </summary>
    Private Function ReadEntryUnit(index As Integer) As String
        Return AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(20559)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46450), AppHelpers.IndexBoxer.Box(index)))(AppHelpers.EnumLookup.GetInt(555116)), AppHelpers.ManifestDataHolder.GetString2(28060))))
    End Function

    ''' <summary>
    ''' Same chain as ReadEntryValue, with its own row position and column string.
    ''' </summary>
    Private Function ReadEntryStatus(index As Integer) As String
        Return AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(20559)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46450), AppHelpers.IndexBoxer.Box(index)))(AppHelpers.EnumLookup.GetInt(555120)), AppHelpers.ManifestDataHolder.GetString2(395395))))
    End Function

    ''' <summary>
    ''' Same chain as ReadEntryValue, with its own row position and column string.
    ''' </summary>
    Private Function ReadEntryNote(index As Integer) As String
        Return AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(20559)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46450), AppHelpers.IndexBoxer.Box(index)))(AppHelpers.EnumLookup.GetInt(555124)), AppHelpers.ManifestDataHolder.GetString2(219702))))
    End Function

    ''' <summary>
    ''' Main generate action. The order matters: validation and report path first, then per-group
    ''' database updates, then the rounding settings, then either record generation or direct
    ''' export. Every early Return leaves all later steps undone.
    ''' </summary>
    Public Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Resets ShowHiddenColumns at the start of each click, so a choice made in an earlier
        ' run's rounding prompt does not carry into this run.
        AppHelpers.ExportBuffers.ShowHiddenColumns = AppHelpers.EnumLookup.GetInt(555128) <> 0
        Dim connectionText As String
        Dim connectionValue As Object
        Dim firstCommand, secondCommand As OleDbCommand
        Try
            ' Stops before any server call when the date controls fail validation.
            If Not ValidateDates() Then
                Return
            End If
            ' The confirmation prompt appears only when PageSize is zero and the connection is in
            ' server mode. A dialog result equal to the looked-up value aborts the click.
            If AppHelpers.AppSettings.PageSize = 0 Then
                If AppHelpers.RemoteServerConnection.IsServerMode() Then
                    If AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(619062), AppHelpers.ManifestDataHolder.GetString2(99458), CType(AppHelpers.EnumLookup.GetInt(555132), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(555136), MessageBoxIcon)) = AppHelpers.EnumLookup.GetInt(555140) Then
                        Return
                    End If
                End If
            End If
            ' Runs before the ReportName check and the GroupRows loop, so it runs even when the
            ' click later stops for an empty report name.
            BuildReportRows()
            ' An empty ReportName shows a message and returns before any group command is
            ' executed. Otherwise the name becomes ReportStateOne.ReportPath for the later steps.
            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(ReportName), "", AppHelpers.EnumLookup.GetInt(555144) <> 0) <> 0 Then
                AppHelpers.ReportStateOne.ReportPath = ReportName
            Else
                Dim messageResult As DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.ManifestDataHolder.GetString2(619198))
                Return
            End If
            ' Built once, outside the loop, from LogPath and CompanyId. The second command in each
            ' iteration uses it, while the first command builds its own connection text from
            ' ConnectionString.
            connectionText = AppHelpers.FilterBuilder2.Combine(AppHelpers.AppSettings.LogPath, AppHelpers.ManifestDataHolder.GetString2(3019), AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(223549))
            connectionValue = If(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(57823), connectionText), "")
            ' Both commands are created again at the start of each iteration, so parameters never
            ' pile up across groups in one command's collection.
            firstCommand = AppHelpers.CommandFactory.Create()
            secondCommand = AppHelpers.CommandFactory.Create()
            ' Each element of GroupRows is an ArrayList read by position. The positions used for
            ' keys and for the emptiness test must match however the rows were filled.
            For Each groupRow As ArrayList In GroupRows
                firstCommand = AppHelpers.CommandFactory.Create()
                secondCommand = AppHelpers.CommandFactory.Create()
                AppHelpers.CommandTextSetter.SetText(firstCommand, AppHelpers.ManifestDataHolder.GetString2(619305))
                ' OleDb parameters bind by position, not by name, so these two must be added in
                ' the order their placeholders appear in the command text.
                Dim firstParam As OleDbParameter = AppHelpers.ParameterValueAdder.Add(AppHelpers.CommandAccessor.GetParameters(firstCommand), AppHelpers.ManifestDataHolder.GetString2(131084), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(groupRow, AppHelpers.EnumLookup.GetInt(555148))))
                Dim secondParam As OleDbParameter = AppHelpers.ParameterValueAdder.Add(AppHelpers.CommandAccessor.GetParameters(firstCommand), AppHelpers.ManifestDataHolder.GetString2(131124), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(groupRow, AppHelpers.EnumLookup.GetInt(555152))))
                ' The connection is initialised again before every execution, so
                ' AppSettings.Connection is reset for each group rather than kept open across the
                ' loop.
                _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(555156))
                ' VB Or evaluates both sides, so the status comparison runs even when the row
                ' count already passes. The status message appears only when both tests fail, and
                ' the loop continues with this group either way.
                If Not (AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(firstCommand), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetParameterArray(firstCommand))) > AppHelpers.EnumLookup.GetInt(555160) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(555164) <> 0) = AppHelpers.EnumLookup.GetInt(555168)) Then
                    Dim statusResult As DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                End If
                ' An empty cleaned value at this position means no second command is needed, and
                ' the node is only located. A non-empty value triggers the three-parameter second
                ' command.
                If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.IndexedItemReader.GetItem(groupRow, AppHelpers.EnumLookup.GetInt(555172))))), "", AppHelpers.EnumLookup.GetInt(555176) <> 0) = 0 Then
                    Dim foundNode As TreeGridNode = FindTaxonomyNode(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(groupRow, AppHelpers.EnumLookup.GetInt(555180))), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(groupRow, AppHelpers.EnumLookup.GetInt(555184))), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(groupRow, AppHelpers.EnumLookup.GetInt(555188))))
                Else
                    AppHelpers.CommandTextSetter.SetText(secondCommand, AppHelpers.ManifestDataHolder.GetString2(469474))
                    ' Three positional parameters; their order must match the placeholders in the
                    ' second command text, as with the first command.
                    Dim thirdParam As OleDbParameter = AppHelpers.ParameterValueAdder.Add(AppHelpers.CommandAccessor.GetParameters(secondCommand), AppHelpers.ManifestDataHolder.GetString2(131084), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(groupRow, AppHelpers.EnumLookup.GetInt(555192))))
                    Dim fourthParam As OleDbParameter = AppHelpers.ParameterValueAdder.Add(AppHelpers.CommandAccessor.GetParameters(secondCommand), AppHelpers.ManifestDataHolder.GetString2(37926), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(groupRow, AppHelpers.EnumLookup.GetInt(555196))))
                    Dim fifthParam As OleDbParameter = AppHelpers.ParameterValueAdder.Add(AppHelpers.CommandAccessor.GetParameters(secondCommand), AppHelpers.ManifestDataHolder.GetString2(131124), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(groupRow, AppHelpers.EnumLookup.GetInt(555200))))
                    ' Uses the connectionValue built before the loop, not the
                    ' ConnectionString-based text used for the first command.
                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.StringConverter.ToText(connectionValue), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(555204))
                    ' FindTaxonomyNode runs only when the execution result equals the looked-up
                    ' value; any other result skips the node lookup silently.
                    If AppHelpers.ResultChecker.IsEqual(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(secondCommand), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetParameterArray(secondCommand)), AppHelpers.EnumLookup.GetInt(555208), AppHelpers.EnumLookup.GetInt(555212) <> 0) Then
                        Dim updatedNode As TreeGridNode = FindTaxonomyNode(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(groupRow, AppHelpers.EnumLookup.GetInt(555216))), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(groupRow, AppHelpers.EnumLookup.GetInt(555220))), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(groupRow, AppHelpers.EnumLookup.GetInt(555224))))
                    End If
                End If
            Next
            ' LvlOfRounding selects a pair of settings. IndentLevel is later passed as the second
            ' argument to PowerCalculator.Scale in ValidateRoundingTotals, and TabWidth decides
            ' whether that validation runs at all.
            LvlOfRounding = AppHelpers.AppSettings.ItemCount
            ' The comparisons are exact Double equality against looked-up constants, and the first
            ' two constants share a branch. If no branch matches, IndentLevel and TabWidth keep
            ' whatever values they already had, possibly from an earlier click.
            If AppHelpers.DoubleConverter.ToDouble(LvlOfRounding) = AppHelpers.EnumLookup.GetConstant(555228) Or AppHelpers.DoubleConverter.ToDouble(LvlOfRounding) = AppHelpers.EnumLookup.GetConstant(555236) Then
                AppHelpers.AppSettings.IndentLevel = AppHelpers.EnumLookup.GetInt(555244)
                AppHelpers.AppSettings.TabWidth = AppHelpers.EnumLookup.GetInt(555248)
            ElseIf AppHelpers.DoubleConverter.ToDouble(LvlOfRounding) = AppHelpers.EnumLookup.GetConstant(555252) Then
                AppHelpers.AppSettings.IndentLevel = AppHelpers.EnumLookup.GetInt(555260)
                AppHelpers.AppSettings.TabWidth = AppHelpers.EnumLookup.GetInt(555264)
            ElseIf AppHelpers.DoubleConverter.ToDouble(LvlOfRounding) = AppHelpers.EnumLookup.GetConstant(555268) Then
                AppHelpers.AppSettings.IndentLevel = AppHelpers.EnumLookup.GetInt(555276)
                AppHelpers.AppSettings.TabWidth = AppHelpers.EnumLookup.GetInt(555280)
            ElseIf AppHelpers.DoubleConverter.ToDouble(LvlOfRounding) = AppHelpers.EnumLookup.GetConstant(555284) Then
                AppHelpers.AppSettings.IndentLevel = AppHelpers.EnumLookup.GetInt(555292)
                AppHelpers.AppSettings.TabWidth = AppHelpers.EnumLookup.GetInt(555296)
            ElseIf AppHelpers.DoubleConverter.ToDouble(LvlOfRounding) = AppHelpers.EnumLookup.GetConstant(555300) Then
                AppHelpers.AppSettings.IndentLevel = AppHelpers.EnumLookup.GetInt(555308)
                AppHelpers.AppSettings.TabWidth = AppHelpers.EnumLookup.GetInt(555312)
            ElseIf AppHelpers.DoubleConverter.ToDouble(LvlOfRounding) = AppHelpers.EnumLookup.GetConstant(555316) Then
                AppHelpers.AppSettings.IndentLevel = AppHelpers.EnumLookup.GetInt(555324)
                AppHelpers.AppSettings.TabWidth = AppHelpers.EnumLookup.GetInt(555328)
            ElseIf AppHelpers.DoubleConverter.ToDouble(LvlOfRounding) = AppHelpers.EnumLookup.GetConstant(555332) Then
                AppHelpers.AppSettings.IndentLevel = AppHelpers.EnumLookup.GetInt(555340)
                AppHelpers.AppSettings.TabWidth = AppHelpers.EnumLookup.GetInt(555344)
            End If
            ' When ShowFooters is off, records are generated and the error report is checked
            ' first. The other branch skips both, syncs data, and goes straight to validation and
            ' export.
            If Not AppHelpers.AppSettings.ShowFooters Then
                SyncData()
                GenerateXmlRecords()
                ' Any rows left in the report connection's table are shown in Frm_ErrReport
                ' instead of exporting, so export happens only when that count does not exceed the
                ' threshold.
                If AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)) > AppHelpers.EnumLookup.GetInt(555348) Then
                    Dim errorReport As New Frm_ErrReport()
                    errorReport.SendOption(AppHelpers.ReportStateOne.Connection, AppHelpers.ExportState.CreditTable, AppHelpers.EnumLookup.GetInt(555352) <> 0, AppHelpers.AppSettings.ExportData)
                    AppHelpers.FormShower.Show(errorReport)
                Else
                    ' Rounding validation is skipped when TabWidth equals the looked-up value.
                    ' Otherwise a failed validation asks the user with a three-way prompt.
                    If AppHelpers.AppSettings.TabWidth <> AppHelpers.EnumLookup.GetInt(555356) Then
                        If Not ValidateRoundingTotals() Then
                            Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(619457), AppHelpers.ManifestDataHolder.GetString2(5520), CType(AppHelpers.EnumLookup.GetInt(555360), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(555364), MessageBoxIcon))
                            ' Two of the answers set ShowHiddenColumns to different looked-up
                            ' values and go on to export. Any other answer returns before
                            ' SetProgress and ExportGrid.
                            If answer = AppHelpers.EnumLookup.GetInt(555368) Then
                                AppHelpers.ExportBuffers.ShowHiddenColumns = AppHelpers.EnumLookup.GetInt(555372) <> 0
                            ElseIf answer = AppHelpers.EnumLookup.GetInt(555376) Then
                                AppHelpers.ExportBuffers.ShowHiddenColumns = AppHelpers.EnumLookup.GetInt(555380) <> 0
                            Else
                                Return
                            End If
                        End If
                    End If
                    ' The progress range is the taxonomy row count plus a fixed offset, and it is
                    ' set before ExportGrid starts.
                    AppHelpers.SessionState.SetProgress(AppHelpers.EnumLookup.GetInt(555384), AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(dt_taxonomy)) + AppHelpers.EnumLookup.GetInt(555388))
                    AppHelpers.ExportBuffers.ExportGrid(AppHelpers.AppSettings.ExportData, tgv_Taxonomy, dt_taxonomy)
                End If
            Else
                ' ShowFooters is overwritten here, so which branch the next click takes depends on
                ' the value assigned now.
                AppHelpers.AppSettings.ShowFooters = AppHelpers.EnumLookup.GetInt(555392) <> 0
                SyncData()
                ' Same validation and three-way prompt as the other branch, with its own set of
                ' looked-up values.
                If AppHelpers.AppSettings.TabWidth <> AppHelpers.EnumLookup.GetInt(555396) Then
                    If Not ValidateRoundingTotals() Then
                        Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(619457), AppHelpers.ManifestDataHolder.GetString2(5520), CType(AppHelpers.EnumLookup.GetInt(555400), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(555404), MessageBoxIcon))
                        If answer = AppHelpers.EnumLookup.GetInt(555408) Then
                            AppHelpers.ExportBuffers.ShowHiddenColumns = AppHelpers.EnumLookup.GetInt(555412) <> 0
                        ElseIf answer = AppHelpers.EnumLookup.GetInt(555416) Then
                            AppHelpers.ExportBuffers.ShowHiddenColumns = AppHelpers.EnumLookup.GetInt(555420) <> 0
                        Else
                            Return
                        End If
                    End If
                End If
                AppHelpers.SessionState.SetProgress(AppHelpers.EnumLookup.GetInt(555424), AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(dt_taxonomy)) + AppHelpers.EnumLookup.GetInt(555428))
                AppHelpers.ExportBuffers.ExportGrid(AppHelpers.AppSettings.ExportData, tgv_Taxonomy, dt_taxonomy)
            End If
        Catch ex As Exception
            ' Any exception from validation, the loop, generation or export ends the click with
            ' the formatted message. Commands already executed for earlier groups are not undone
            ' here.
            Dim errorResult As DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Returns a looked-up Boolean as soon as either period's net total compares above the
    ''' threshold against its totals. Each period's totals come from rows whose description contains
    ''' one of four keys.
    ''' </summary>
    Private Function ValidateRoundingTotals() As Boolean
        AppHelpers.AppSettings.IsPreviewOpen = AppHelpers.EnumLookup.GetInt(555432) <> 0
        ' The server returns the table as compressed bytes, which DecompressDataTable turns back
        ' into a DataTable. The query text is assembled from three ManifestDataHolder strings.
        Dim tableBytes As Byte() = _remoteServer.GetDataTableNew(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(620001), AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(620647)), AppHelpers.ManifestDataHolder.GetString2(621017)), AppHelpers.AppSettings.ConnectionStatus)
        Dim table As DataTable
        Dim firstTotal, secondTotal, addValue, lessValue, netTotal As Decimal
        Dim rows As DataRow()
        Dim status As Integer = AppHelpers.EnumLookup.GetInt(555436)
        table = WebControlCS.DataSetCodec.DecompressDataTable(tableBytes, status)
        firstTotal = 0D
        secondTotal = 0D
        addValue = 0D
        lessValue = 0D
        netTotal = 0D
        ' A pre-check: if the first selected row's normalised column equals the looked-up string,
        ' the method returns at once and skips both period checks.
        rows = AppHelpers.RowSelector2.Select(table, AppHelpers.ManifestDataHolder.GetString2(621048))
        If rows.Length > AppHelpers.EnumLookup.GetInt(555440) Then
            If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rows(AppHelpers.EnumLookup.GetInt(555444)), AppHelpers.ManifestDataHolder.GetString2(21383)))))), AppHelpers.ManifestDataHolder.GetString2(342809), AppHelpers.EnumLookup.GetInt(555448) <> 0) = 0 Then
                AppHelpers.AppSettings.IsPreviewOpen = AppHelpers.EnumLookup.GetInt(555452) <> 0
                Return AppHelpers.EnumLookup.GetInt(555456) <> 0
            End If
        End If
        ' The table is checked twice with the same sort string, first filtered by
        ' AppSettings.Original and then by AppSettings.Current. The Current pass runs only if the
        ' Original pass returned nothing.
        If AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(table)) > AppHelpers.EnumLookup.GetInt(555460) Then
            rows = AppHelpers.RowSelector.SelectRows(table, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(230533), AppHelpers.AppSettings.Original), AppHelpers.ManifestDataHolder.GetString2(621103))
            If rows.Length >= AppHelpers.EnumLookup.GetInt(555464) Then
                ' Each row's description is tested against four keys in turn, and one row can
                ' match more than one key. The sort order decides which add row pairs with which
                ' less row.
                For index As Integer = AppHelpers.EnumLookup.GetInt(555472) To rows.Length - AppHelpers.EnumLookup.GetInt(555468) Step AppHelpers.EnumLookup.GetInt(555492)
                    If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rows(index), AppHelpers.ManifestDataHolder.GetString2(135666))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(621134))) Then
                        ' firstTotal is assigned, not summed, so the last matching row in sort
                        ' order wins. The amount is parsed, rounded, then multiplied by Scale with
                        ' IndentLevel as its second argument, tying this check to the branch
                        ' chosen in Button3_Click.
                        AppHelpers.DecimalSetter.Assign(firstTotal, ParseRoundedAmount(AppHelpers.DoubleBoxer.Box(AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rows(index), AppHelpers.ManifestDataHolder.GetString2(21383))))))) * AppHelpers.PowerCalculator.Scale(AppHelpers.EnumLookup.GetConstant(555476), AppHelpers.DoubleCaster.ToDouble(AppHelpers.AppSettings.IndentLevel)))
                    End If
                    If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rows(index), AppHelpers.ManifestDataHolder.GetString2(135666))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(621183))) Then
                        ' secondTotal accumulates over all matching rows, using the same parse and
                        ' scale as firstTotal. The sum passes through Double before being assigned
                        ' back to the Decimal.
                        AppHelpers.DecimalSetter.Assign(secondTotal, AppHelpers.DecimalAccessor.ToDouble(secondTotal) + ParseRoundedAmount(AppHelpers.DoubleBoxer.Box(AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rows(index), AppHelpers.ManifestDataHolder.GetString2(21383))))))) * AppHelpers.PowerCalculator.Scale(AppHelpers.EnumLookup.GetConstant(555484), AppHelpers.DoubleCaster.ToDouble(AppHelpers.AppSettings.IndentLevel)))
                    End If
                    If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rows(index), AppHelpers.ManifestDataHolder.GetString2(135666))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(621262))) Then
                        ' addValue holds only the latest add row. A later less row is subtracted
                        ' from it, so an add row must sort before its less row for the pair to
                        ' line up.
                        AppHelpers.DecimalSetter.Assign(addValue, AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rows(index), AppHelpers.ManifestDataHolder.GetString2(21383))))))
                    End If
                    If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rows(index), AppHelpers.ManifestDataHolder.GetString2(135666))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(621361))) Then
                        AppHelpers.DecimalSetter.Assign(lessValue, AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rows(index), AppHelpers.ManifestDataHolder.GetString2(21383))))))
                        ' netTotal grows by addValue minus lessValue at each less row. For
                        ' example, add 500, less 200, add 300, less 100 gives 300 plus 200, a
                        ' netTotal of 500. A less row with no add row before it subtracts from
                        ' zero.
                        netTotal = AppHelpers.ValueAdder.Add(netTotal, AppHelpers.ValueSubtractor.Subtract(addValue, lessValue))
                    End If
                Next
                ' Or evaluates both comparisons. Either one exceeding the threshold returns
                ' immediately, so the Current pass is skipped.
                If AppHelpers.DecimalCompare.Compare(netTotal, secondTotal) > AppHelpers.EnumLookup.GetInt(555496) Or AppHelpers.DecimalCompare.Compare(netTotal, firstTotal) > AppHelpers.EnumLookup.GetInt(555500) Then
                    Return AppHelpers.EnumLookup.GetInt(555504) <> 0
                End If
                ' All five accumulators are cleared so that Original-period values cannot leak
                ' into the Current-period sums.
                firstTotal = 0D
                secondTotal = 0D
                addValue = 0D
                lessValue = 0D
                netTotal = 0D
                rows = AppHelpers.RowSelector.SelectRows(table, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(230533), AppHelpers.AppSettings.Current), AppHelpers.ManifestDataHolder.GetString2(621103))
                If rows.Length >= AppHelpers.EnumLookup.GetInt(555508) Then
                    For rowIndex As Integer = AppHelpers.EnumLookup.GetInt(555516) To rows.Length - AppHelpers.EnumLookup.GetInt(555512) Step AppHelpers.EnumLookup.GetInt(555536)
                        If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rows(rowIndex), AppHelpers.ManifestDataHolder.GetString2(135666))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(621134))) Then
                            AppHelpers.DecimalSetter.Assign(firstTotal, ParseRoundedAmount(AppHelpers.DoubleBoxer.Box(AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rows(rowIndex), AppHelpers.ManifestDataHolder.GetString2(21383))))))) * AppHelpers.PowerCalculator.Scale(AppHelpers.EnumLookup.GetConstant(555520), AppHelpers.DoubleCaster.ToDouble(AppHelpers.AppSettings.IndentLevel)))
                        End If
                        If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rows(rowIndex), AppHelpers.ManifestDataHolder.GetString2(135666))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(621183))) Then
                            AppHelpers.DecimalSetter.Assign(secondTotal, AppHelpers.DecimalAccessor.ToDouble(secondTotal) + ParseRoundedAmount(AppHelpers.DoubleBoxer.Box(AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rows(rowIndex), AppHelpers.ManifestDataHolder.GetString2(21383))))))) * AppHelpers.PowerCalculator.Scale(AppHelpers.EnumLookup.GetConstant(555528), AppHelpers.DoubleCaster.ToDouble(AppHelpers.AppSettings.IndentLevel)))
                        End If
                        If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rows(rowIndex), AppHelpers.ManifestDataHolder.GetString2(135666))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(621262))) Then
                            AppHelpers.DecimalSetter.Assign(addValue, AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rows(rowIndex), AppHelpers.ManifestDataHolder.GetString2(21383))))))
                        End If
                        If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rows(rowIndex), AppHelpers.ManifestDataHolder.GetString2(135666))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(621361))) Then
                            AppHelpers.DecimalSetter.Assign(lessValue, AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rows(rowIndex), AppHelpers.ManifestDataHolder.GetString2(21383))))))
                            netTotal = AppHelpers.ValueAdder.Add(netTotal, AppHelpers.ValueSubtractor.Subtract(addValue, lessValue))
                        End If
                    Next
                    If AppHelpers.DecimalCompare.Compare(netTotal, secondTotal) > AppHelpers.EnumLookup.GetInt(555540) Or AppHelpers.DecimalCompare.Compare(netTotal, firstTotal) > AppHelpers.EnumLookup.GetInt(555544) Then
                        Return AppHelpers.EnumLookup.GetInt(555548) <> 0
                    End If
                End If
            End If
        End If
        ' Reached when neither period triggered a return, including an empty table or too few
        ' selected rows.
        Return AppHelpers.EnumLookup.GetInt(555552) <> 0
    End Function

    Private Sub RunFormAction(sender As Object, e As EventArgs) Handles btn_Close.Click
        AppHelpers.FormCloser.Close(Me)
    End Sub

    ''' <summary>
    ''' Unchecking clears txt_Srn1 as well as disabling it, so a value typed earlier does not stay
    ''' in the disabled box.
    ''' </summary>
    Private Sub SrnCheckChanged(sender As Object, e As EventArgs) Handles chk_srn.CheckedChanged
        If AppHelpers.CheckBoxStateReader.IsChecked(chk_srn) Then
            AppHelpers.EnabledStateSetter.SetEnabled(txt_Srn1, AppHelpers.EnumLookup.GetInt(555556) <> 0)
            AppHelpers.ControlBackColorSetter.SetBackColor(txt_Srn1, AppHelpers.ColorProvider.GetEnabledColor())
        Else
            AppHelpers.ControlTextWriter.SetText(txt_Srn1, "")
            AppHelpers.EnabledStateSetter.SetEnabled(txt_Srn1, AppHelpers.EnumLookup.GetInt(555560) <> 0)
            AppHelpers.ControlBackColorSetter.SetBackColor(txt_Srn1, AppHelpers.BlankColorProvider.GetDefaultColor())
        End If
    End Sub

    ''' <summary>
    ''' Both group boxes always get their enabled state set together.
    ''' </summary>
    Private Sub YrOfOpCheckChanged(sender As Object, e As EventArgs) Handles YearOfOperationCheck.CheckedChanged
        If AppHelpers.CheckBoxStateReader.IsChecked(YearOfOperationCheck) Then
            AppHelpers.EnabledStateSetter.SetEnabled(GroupBox3, AppHelpers.EnumLookup.GetInt(555564) <> 0)
            AppHelpers.EnabledStateSetter.SetEnabled(GroupBox4, AppHelpers.EnumLookup.GetInt(555568) <> 0)
        Else
            AppHelpers.EnabledStateSetter.SetEnabled(GroupBox3, AppHelpers.EnumLookup.GetInt(555572) <> 0)
            AppHelpers.EnabledStateSetter.SetEnabled(GroupBox4, AppHelpers.EnumLookup.GetInt(555576) <> 0)
        End If
    End Sub

    ''' <summary>
    ''' Works with ResetWebTextBox as a placeholder: entering the box clears the prompt text and
    ''' changes the foreground colour.
    ''' </summary>
    Private Sub ClearWebTextBox(sender As Object, e As EventArgs) Handles WebTextBox1.Enter
        AppHelpers.ControlTextWriter.SetText(WebTextBox1, "")
        AppHelpers.ForeColorSetter.SetForeColor(WebTextBox1, AppHelpers.ForeColorProvider.GetColor())
    End Sub

    ''' <summary>
    ''' Each non-empty part of the path is converted through Double to Integer and used as a child
    ''' index. The first such part indexes tgv_Taxonomy.Nodes, and each later one indexes the
    ''' children of the node reached so far. Parts that are empty, such as those from doubled
    ''' separators, are skipped.
    ''' </summary>
    Private Sub ExpandAndSelectNode(path As String, nodeText As String, Optional selectNode As Boolean = False, Optional addToList As Boolean = True)
        Dim pathText As String = path
        ' A single-character separator array is built for the split.
        Dim separators As Char() = New Char(AppHelpers.EnumLookup.GetInt(555580) - 1) {}
        separators(AppHelpers.EnumLookup.GetInt(555584)) = ChrW(AppHelpers.EnumLookup.GetInt(555588))
        Dim parts As Array = AppHelpers.StringSplitter2.Split(pathText, separators)
        Dim currentNode As TreeGridNode = Nothing
        For partIndex As Integer = AppHelpers.ArrayLengthReader.GetLength(parts) - AppHelpers.EnumLookup.GetInt(555592) To AppHelpers.EnumLookup.GetInt(555604) Step AppHelpers.EnumLookup.GetInt(555600)
            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ArrayAccess.GetValue(parts, partIndex)))), "", AppHelpers.EnumLookup.GetInt(555596) <> 0) <> 0 Then
                If currentNode IsNot Nothing Then
                    ' The parent is expanded before the code descends into it, so the child is
                    ' shown in the grid when it is later made the current cell.
                    Dim expanded As Boolean = currentNode.Expand()
                    ' A part that is not numeric throws during conversion, and an index out of
                    ' range throws from Nodes. HandleTreeKeyDown swallows both.
                    currentNode = currentNode.Nodes(CInt(AppHelpers.IntegerConverter.ToInteger(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ArrayAccess.GetValue(parts, partIndex))))))
                Else
                    currentNode = tgv_Taxonomy.Nodes(CInt(AppHelpers.IntegerConverter.ToInteger(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ArrayAccess.GetValue(parts, partIndex))))))
                End If
            End If
        Next
        ' If every part was empty, currentNode is still Nothing at this point.
        Dim nodeCells As Object = AppHelpers.NodeAccessor.GetCells(currentNode)
        Dim arguments As Object() = New Object(AppHelpers.EnumLookup.GetInt(555608) - 1) {}
        arguments(AppHelpers.EnumLookup.GetInt(555612)) = AppHelpers.EnumLookup.GetInt(555616)
        ' The match is a substring test after normalising both sides, not equality, so nodeText
        ' only has to occur inside the cell's text. The cell is read late-bound with one looked-up
        ' index argument.
        If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(nodeCells, arguments, Nothing))), AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(nodeText)))) Then
            If addToList Then
                Dim listIndex As Integer = AppHelpers.ListIndexer.Add(_nodeList, currentNode)
            End If
            ' Selection makes the node's cell current and then scrolls the grid.
            If selectNode Then
                AppHelpers.GridCurrentCellSetter.SetCurrentCell(tgv_Taxonomy, AppHelpers.CellCollectionAccessor.GetCell(currentNode.Cells, AppHelpers.EnumLookup.GetInt(555620)))
                ' The scroll target is a fixed number of rows above the node. Math.Max clamps a
                ' negative result, such as row 1 minus a larger offset, to 0.
                AppHelpers.GridScrollPositioner.SetFirstDisplayedRow(tgv_Taxonomy, Math.Max(0, AppHelpers.CellIndexReader.GetRowIndex(AppHelpers.CellCollectionAccessor.GetCell(currentNode.Cells, AppHelpers.EnumLookup.GetInt(555624))) - AppHelpers.EnumLookup.GetInt(555628)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Typing in WebTextBox1 opens a modal node picker, and only when the tree has more nodes than
    ''' the threshold. The pressed key seeds the picker's search text.
    ''' </summary>
    Private Sub HandleTreeKeyDown(sender As Object, e As KeyEventArgs) Handles WebTextBox1.KeyDown
        If tgv_Taxonomy.Nodes.Count > AppHelpers.EnumLookup.GetInt(555632) Then
            Dim selectForm As New Frm_NewSelectNodeNew()
            ' The KeyCode is cast to a Char; for letter keys this gives the uppercase letter
            ' whether or not Shift is held.
            selectForm.SendOption(AppHelpers.AppSettings.ExportData, AppHelpers.CharToString.ToText(AppHelpers.CharConverter.ToChar(CInt(AppHelpers.KeyCodeReader.GetKeyCode(e)))), dt_taxonomy)
            AppHelpers.ControlLocationSetter.SetLocation(selectForm, New Point(AppHelpers.PointX.Compute(AppHelpers.ControlLocationReader.GetLocation(GroupBox1))))
            Dim dialogResult As DialogResult = AppHelpers.DialogRunner.ShowDialog(selectForm)
            Dim focused As Boolean = AppHelpers.ControlFocuser.Focus(tgv_Taxonomy)
            ' IsAutoSave is cleared before navigation, and TemplateName and OutputFile are cleared
            ' after the empty Catch. All three are reset even when ExpandAndSelectNode throws.
            If AppHelpers.AppSettings.IsAutoSave Then
                AppHelpers.AppSettings.IsAutoSave = AppHelpers.EnumLookup.GetInt(555636) <> 0
                ' The stored index path for TemplateName is looked up in NodeIndexPaths and then
                ' walked by ExpandAndSelectNode.
                Dim nodePath As String = AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(NodeIndexPaths, AppHelpers.AppSettings.TemplateName))
                Try
                    ExpandAndSelectNode(nodePath, AppHelpers.AppSettings.TemplateName, AppHelpers.EnumLookup.GetInt(555640) <> 0, AppHelpers.EnumLookup.GetInt(555644) <> 0)
                Catch ex As Exception
                End Try
                AppHelpers.AppSettings.TemplateName = ""
                AppHelpers.AppSettings.OutputFile = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores the prompt text and the default colour on leaving, which overwrites whatever the
    ''' user typed.
    ''' </summary>
    Private Sub ResetWebTextBox(sender As Object, e As EventArgs) Handles WebTextBox1.Leave
        AppHelpers.ControlTextWriter.SetText(WebTextBox1, AppHelpers.ManifestDataHolder.GetString2(217678))
        AppHelpers.ForeColorSetter.SetForeColor(WebTextBox1, AppHelpers.BlankColorProvider.GetDefaultColor())
    End Sub

    Private Sub HandleWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bkw_FillTree.RunWorkerCompleted
    End Sub

    ''' <summary>
    ''' Forwards to the LicenseConfig handler with Nothing for both sender and e, so that handler
    ''' must not rely on either argument.
    ''' </summary>
    Private Sub HandleTagNotesClick(sender As Object, e As EventArgs) Handles Button1.Click
        AppHelpers.FormRegistry.LicenseConfig.TagNotesToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' This method has no Handles clause, so it runs only if it is attached with AddHandler.
    ''' </summary>
    Private Sub HandleTagClick(sender As Object, e As EventArgs)
        AppHelpers.FormRegistry.LicenseConfig.TagToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The timer is disabled first, so the startup runs once per enable rather than on every tick.
    ''' </summary>
    Private Sub StartProcessing(sender As Object, e As EventArgs) Handles Timer1.Tick
        AppHelpers.TimerEnabler.SetEnabled(Timer1, AppHelpers.EnumLookup.GetInt(555648) <> 0)
        ' Off the form's thread, RunProcess is queued with BeginInvoke and the tick returns
        ' without waiting. On the form's thread, Invoke runs it synchronously.
        If AppHelpers.InvokeChecker.IsInvokeRequired(Me) Then
            Dim asyncResult As IAsyncResult = AppHelpers.AsyncInvoker.BeginInvoke(Me, New DoProcess(AddressOf RunProcess))
            Return
        End If
        Dim invokeResult As Object = AppHelpers.SyncInvoker.Invoke(Me, New DoProcess(AddressOf RunProcess))
    End Sub

    ''' <summary>
    ''' The load steps run in a fixed order, each preceded by a progress status: column indexes,
    ''' report settings, data, data tables, date initialisation, and restoring the date controls.
    ''' Later steps may depend on earlier ones.
    ''' </summary>
    Private Sub RunProcess()
        AppHelpers.ControlBackColorSetter.SetBackColor(txt_Srn1, AppHelpers.BlankColorProvider.GetDefaultColor())
        AppHelpers.VisibilitySetter.SetVisible(YearOfOperationCheck, AppHelpers.EnumLookup.GetInt(555652) <> 0)
        AppHelpers.WindowStateSetter.SetWindowState(Me, CType(AppHelpers.EnumLookup.GetInt(555656), FormWindowState))
        AppHelpers.GridRefresher.Refresh(Me)
        AppHelpers.SessionState.SetProgress(AppHelpers.EnumLookup.GetInt(555660), AppHelpers.EnumLookup.GetInt(555664))
        ' The first exception skips the remaining load steps and shows the formatted error with a
        ' prefix string, but the method still goes on to clear the tree and start the fill worker.
        Try
            AppHelpers.SessionState.ShowError(AppHelpers.ManifestDataHolder.GetString2(621408))
            AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(621457), AppHelpers.EnumLookup.GetInt(555668), AppHelpers.EnumLookup.GetInt(555672))
            LoadColumnIndexes()
            AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(621457), AppHelpers.EnumLookup.GetInt(555676), AppHelpers.EnumLookup.GetInt(555680))
            Dim settings As String = LoadReportSettings()
            AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(321362), AppHelpers.EnumLookup.GetInt(555684), AppHelpers.EnumLookup.GetInt(555688))
            GetData()
            AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(621492), AppHelpers.EnumLookup.GetInt(555692), AppHelpers.EnumLookup.GetInt(555696))
            CreateDataTables()
            InitializeDates()
            AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(621533), AppHelpers.EnumLookup.GetInt(555700), AppHelpers.EnumLookup.GetInt(555704))
            RestoreDateControls()
            Dim focused As Boolean = AppHelpers.ControlFocuser.Focus(tgv_Taxonomy)
        Catch ex As Exception
            AppHelpers.SessionState.ShowError(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(621568), AppHelpers.ExceptionFormatter.FormatMessage(ex)))
        End Try
        AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(82547), AppHelpers.EnumLookup.GetInt(555708), AppHelpers.EnumLookup.GetInt(555712))
        ' The tree is emptied outside the Try, so the background fill always starts from no nodes,
        ' even after a load failure.
        tgv_Taxonomy.Nodes.Clear()
        ' BackgroundWorker.RunWorkerAsync throws InvalidOperationException if bkw_FillTree is
        ' still busy from an earlier run.
        AppHelpers.WorkerRunner.RunWorkerAsync(bkw_FillTree)
    End Sub

End Class
