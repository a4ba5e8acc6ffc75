' Holds the XML-generation, rounding-check and taxonomy-grid event handling of the form.
' Button3_Click drives generation. It validates dates, builds contexts, runs one or two
' parameterized commands against the remote server for each SectionList entry, and maps the
' rounding level to IndentLevel and TabWidth. It then syncs data and either opens an error report
' or runs CheckRoundingTolerance before exporting the taxonomy grid. CheckRoundingTolerance scales
' amounts by a power of IndentLevel, so the mapping step must run before it. Timer1's tick
' marshals RunFillTree onto the UI thread, and RunFillTree loads column indexes, report info,
' data, tables and dates in a fixed order. The handlers share state through AppHelpers.AppSettings
' fields such as IndentLevel, TabWidth, ShowFooters, IsAutoSave and TemplateName.
#Region "Imports Namespace"
Imports System.Data.OleDb
Imports RemoteClass
Imports WebControlCS
Imports AdvancedDataGridView
#End Region

Partial Public Class frm_GenerateXmlNewCi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parameterless callback type. StartBackgroundFill wraps RunFillTree in it so the form's
    ''' Invoke or BeginInvoke can run the fill on the UI thread.
    ''' </summary>
    Public Delegate Sub DoProcess()

    ''' <summary>
    ''' Looks up a named table in the ExportData tables and selects its rows with a filter built
    ''' from a fixed key plus the boxed index. It takes one row position from that selection, reads
    ''' a named column, then unwraps and cleans the value. The other Read* functions below repeat
    ''' this chain, and each uses its own row position and column.
    ''' </summary>
    Private Function ReadDescription(ByVal index As Integer) As String
        Return AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(26277)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46450), AppHelpers.IndexBoxer.Box(index)))(AppHelpers.EnumLookup.GetInt(569328)), AppHelpers.ManifestDataHolder.GetString2(395374))))
    End Function

    ''' <summary>
    ''' Same lookup chain as ReadDescription, with a different row position and column.
    ''' </summary>
    Private Function ReadUnit(ByVal index As Integer) As String
        Return AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(26277)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46450), AppHelpers.IndexBoxer.Box(index)))(AppHelpers.EnumLookup.GetInt(569332)), AppHelpers.ManifestDataHolder.GetString2(218176))))
    End Function

    ''' <summary>
    ''' Same lookup chain as ReadDescription, with a different row position and column.
    ''' </summary>
    Private Function ReadCurrency(ByVal index As Integer) As String
        Return AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(26277)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46450), AppHelpers.IndexBoxer.Box(index)))(AppHelpers.EnumLookup.GetInt(569336)), AppHelpers.ManifestDataHolder.GetString2(79519))))
    End Function

    ''' <summary>
    ''' Same lookup chain as ReadDescription, with a different row position and column.
    ''' </summary>
    Private Function ReadSource(ByVal index As Integer) As String
        Return AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(26277)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46450), AppHelpers.IndexBoxer.Box(index)))(AppHelpers.EnumLookup.GetInt(569340)), AppHelpers.ManifestDataHolder.GetString2(79502))))
    End Function

    ''' <summary>
    ''' Same lookup chain as ReadDescription, with a different row position and column.
    ''' </summary>
    Private Function ReadRemarks(ByVal index As Integer) As String
        Return AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(26277)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46450), AppHelpers.IndexBoxer.Box(index)))(AppHelpers.EnumLookup.GetInt(569344)), AppHelpers.ManifestDataHolder.GetString2(219576))))
    End Function

    ''' <summary>
    ''' Same lookup chain as ReadDescription, with a different row position and column.
    ''' </summary>
    Private Function ReadReference(ByVal index As Integer) As String
        Return AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(26277)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46450), AppHelpers.IndexBoxer.Box(index)))(AppHelpers.EnumLookup.GetInt(569348)), AppHelpers.ManifestDataHolder.GetString2(128456))))
    End Function

    ''' <summary>
    ''' Same lookup chain as ReadDescription, with a different row position and column.
    ''' </summary>
    Private Function ReadNote(ByVal index As Integer) As String
        Return AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(26277)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46450), AppHelpers.IndexBoxer.Box(index)))(AppHelpers.EnumLookup.GetInt(569352)), AppHelpers.ManifestDataHolder.GetString2(28060))))
    End Function

    ''' <summary>
    ''' Same lookup chain as ReadDescription, with a different row position and column; the amount
    ''' comes back as a cleaned string, not as a number.
    ''' </summary>
    Private Function ReadAmount(ByVal index As Integer) As String
        Return AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(26277)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46450), AppHelpers.IndexBoxer.Box(index)))(AppHelpers.EnumLookup.GetInt(569356)), AppHelpers.ManifestDataHolder.GetString2(395395))))
    End Function

    ''' <summary>
    ''' Same lookup chain as ReadDescription, with a different row position and column.
    ''' </summary>
    Private Function ReadStatus(ByVal index As Integer) As String
        Return AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(26277)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46450), AppHelpers.IndexBoxer.Box(index)))(AppHelpers.EnumLookup.GetInt(569360)), AppHelpers.ManifestDataHolder.GetString2(219702))))
    End Function

    ''' <summary>
    ''' Main generate handler. Each early Exit Sub leaves the form unchanged past that point. Once
    ''' the section loop starts, remote commands have already run, and a later cancel or exception
    ''' does not undo them.
    ''' </summary>
    Public Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Resets ShowHiddenColumns at the start of every run, so a choice made in an earlier run's
        ' tolerance dialog does not carry over.
        AppHelpers.ExportBuffers.ShowHiddenColumns = AppHelpers.EnumLookup.GetInt(569364) <> 0
        Try
            ' Invalid dates stop the run before any remote work or settings change.
            If ValidateDates() = False Then
                Exit Sub
            End If
            ' The confirmation prompt appears only when PageSize is zero and the application runs
            ' in server mode. The answer that matches the lookup value cancels the run; any other
            ' answer continues.
            If AppHelpers.AppSettings.PageSize = 0 Then
                If AppHelpers.RemoteServerConnection.IsServerMode() = True Then
                    If CInt(AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(619062), AppHelpers.ManifestDataHolder.GetString2(99458), CType(AppHelpers.EnumLookup.GetInt(569368), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(569372), MessageBoxIcon))) = AppHelpers.EnumLookup.GetInt(569376) Then
                        Exit Sub
                    End If
                End If
            End If

            ' Contexts are built before EntityScheme is tested, so the test sees whatever value
            ' the form holds after BuildContextElements returns.
            Call BuildContextElements()
            ' A non-empty EntityScheme becomes ReportStateOne.ReportPath. An empty one shows a
            ' message and ends the run, so nothing below ever runs without a report path.
            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(EntityScheme), "", AppHelpers.EnumLookup.GetInt(569380) <> 0) <> 0 Then
                AppHelpers.ReportStateOne.ReportPath = EntityScheme
            Else
                Dim msg1 As DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.ManifestDataHolder.GetString2(619198))
                Exit Sub
            End If
            ' Builds a string from the log path, company id and two fixed parts, then wraps it.
            ' The If operator turns a Nothing result into an empty string, so sq is never Nothing
            ' when it is later converted for InitialiseConn.
            Dim mytb As String = AppHelpers.FilterBuilder2.Build(AppHelpers.AppSettings.LogPath, AppHelpers.ManifestDataHolder.GetString2(3019), AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(223549))
            Dim sq As Object = If(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(57823), mytb), "")
            ' Each loop pass replaces both commands with new ones. These first instances are used
            ' only if SectionList has no entries.
            Dim sql1 As OleDbCommand = AppHelpers.CommandFactory.Create()
            Dim sql2 As OleDbCommand = AppHelpers.CommandFactory.Create()
            ' Each SectionList entry is an ArrayList read by position: some positions feed command
            ' parameters, some feed FindTaxonomyNode, and one decides which branch runs.
            For Each list As ArrayList In SectionList
                Dim _status As Boolean = AppHelpers.ConditionalEqualityChecker.IsMatch(AppHelpers.IndexedItemReader.GetItem(list, AppHelpers.EnumLookup.GetInt(569384)), AppHelpers.ManifestDataHolder.GetString2(627284), AppHelpers.EnumLookup.GetInt(569388) <> 0)
                sql1 = AppHelpers.CommandFactory.Create()
                sql2 = AppHelpers.CommandFactory.Create()

                ' OleDb binds parameters by position, not by name, for text commands. The two
                ' AddWithValue calls must therefore stay in the order the command text expects its
                ' placeholders.
                AppHelpers.CommandTextSetter.SetText(sql1, AppHelpers.ManifestDataHolder.GetString2(619305))
                Dim par_str1 As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(sql1), AppHelpers.ManifestDataHolder.GetString2(131084), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(list, AppHelpers.EnumLookup.GetInt(569392))))
                Dim par_str2 As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(sql1), AppHelpers.ManifestDataHolder.GetString2(131124), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(list, AppHelpers.EnumLookup.GetInt(569396))))
                ' The connection is initialised again on every pass, from the company connection
                ' string and company id, before sql1 runs.
                _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetSetting(), AppHelpers.EnumLookup.GetInt(569400))
                ' The status text is shown unless the returned count exceeds the lookup threshold
                ' or the status comparison meets the lookup result. A failure only shows a
                ' message; the loop goes on to the next entry.
                If Not (AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(sql1), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.ToParameterArray(sql1))) > AppHelpers.EnumLookup.GetInt(569404) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(569408) <> 0) = AppHelpers.EnumLookup.GetInt(569412)) Then
                    Dim msg3 As DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                End If
                ' When the cleaned entry value is empty, the taxonomy node lookup runs directly.
                ' Otherwise sql2 runs first, and the lookup happens only if ResultChecker accepts
                ' its result.
                If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.IndexedItemReader.GetItem(list, AppHelpers.EnumLookup.GetInt(569416))))), "", AppHelpers.EnumLookup.GetInt(569420) <> 0) = 0 Then
                    Dim CiNode As TreeGridNode = FindTaxonomyNode(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(list, AppHelpers.EnumLookup.GetInt(569424))), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(list, AppHelpers.EnumLookup.GetInt(569428))), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(list, AppHelpers.EnumLookup.GetInt(569432))))
                Else
                    ' The three sql2 parameters are also positional, so their order must match the
                    ' placeholders in sql2's text.
                    AppHelpers.CommandTextSetter.SetText(sql2, AppHelpers.ManifestDataHolder.GetString2(469474))
                    Dim par_str3 As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(sql2), AppHelpers.ManifestDataHolder.GetString2(131084), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(list, AppHelpers.EnumLookup.GetInt(569436))))
                    Dim par_str4 As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(sql2), AppHelpers.ManifestDataHolder.GetString2(37926), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(list, AppHelpers.EnumLookup.GetInt(569440))))
                    Dim par_str5 As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(sql2), AppHelpers.ManifestDataHolder.GetString2(131124), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(list, AppHelpers.EnumLookup.GetInt(569444))))
                    ' sql2 runs on the connection built from sq, which differs from the company
                    ' connection that sql1 used.
                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.StringConverter.ToText(sq), AppHelpers.AppPaths2.GetSetting(), AppHelpers.EnumLookup.GetInt(569448))
                    If AppHelpers.ResultChecker.Check(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(sql2), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.ToParameterArray(sql2)), AppHelpers.EnumLookup.GetInt(569452), AppHelpers.EnumLookup.GetInt(569456) <> 0) Then
                        Dim node As TreeGridNode = FindTaxonomyNode(AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(list, AppHelpers.EnumLookup.GetInt(569460))), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(list, AppHelpers.EnumLookup.GetInt(569464))), AppHelpers.KeyConverter.ToKey(AppHelpers.IndexedItemReader.GetItem(list, AppHelpers.EnumLookup.GetInt(569468))))
                    End If
                End If
            Next
            ' The rounding level comes from ItemCount and is matched against lookup constants.
            ' Each match sets IndentLevel, which CheckRoundingTolerance uses as an exponent, and
            ' TabWidth, which decides below whether the tolerance check runs. If no branch
            ' matches, both keep the values from before this click.
            LvlOfRounding = AppHelpers.AppSettings.ItemCount
            ' The first branch accepts either of two constants. Each later branch tests one
            ' constant, and the first match wins.
            If AppHelpers.DoubleConverter.ToDouble(LvlOfRounding) = AppHelpers.EnumLookup.GetConstant(569472) Or AppHelpers.DoubleConverter.ToDouble(LvlOfRounding) = AppHelpers.EnumLookup.GetConstant(569480) Then
                AppHelpers.AppSettings.IndentLevel = AppHelpers.EnumLookup.GetInt(569488)
                AppHelpers.AppSettings.TabWidth = AppHelpers.EnumLookup.GetInt(569492)
            ElseIf AppHelpers.DoubleConverter.ToDouble(LvlOfRounding) = AppHelpers.EnumLookup.GetConstant(569496) Then
                AppHelpers.AppSettings.IndentLevel = AppHelpers.EnumLookup.GetInt(569504)
                AppHelpers.AppSettings.TabWidth = AppHelpers.EnumLookup.GetInt(569508)
            ElseIf AppHelpers.DoubleConverter.ToDouble(LvlOfRounding) = AppHelpers.EnumLookup.GetConstant(569512) Then
                AppHelpers.AppSettings.IndentLevel = AppHelpers.EnumLookup.GetInt(569520)
                AppHelpers.AppSettings.TabWidth = AppHelpers.EnumLookup.GetInt(569524)
            ElseIf AppHelpers.DoubleConverter.ToDouble(LvlOfRounding) = AppHelpers.EnumLookup.GetConstant(569528) Then
                AppHelpers.AppSettings.IndentLevel = AppHelpers.EnumLookup.GetInt(569536)
                AppHelpers.AppSettings.TabWidth = AppHelpers.EnumLookup.GetInt(569540)
            ElseIf AppHelpers.DoubleConverter.ToDouble(LvlOfRounding) = AppHelpers.EnumLookup.GetConstant(569544) Then
                AppHelpers.AppSettings.IndentLevel = AppHelpers.EnumLookup.GetInt(569552)
                AppHelpers.AppSettings.TabWidth = AppHelpers.EnumLookup.GetInt(569556)
            ElseIf AppHelpers.DoubleConverter.ToDouble(LvlOfRounding) = AppHelpers.EnumLookup.GetConstant(569560) Then
                AppHelpers.AppSettings.IndentLevel = AppHelpers.EnumLookup.GetInt(569568)
                AppHelpers.AppSettings.TabWidth = AppHelpers.EnumLookup.GetInt(569572)
            ElseIf AppHelpers.DoubleConverter.ToDouble(LvlOfRounding) = AppHelpers.EnumLookup.GetConstant(569576) Then
                AppHelpers.AppSettings.IndentLevel = AppHelpers.EnumLookup.GetInt(569584)
                AppHelpers.AppSettings.TabWidth = AppHelpers.EnumLookup.GetInt(569588)
            End If

            ' With ShowFooters False, the run syncs data, processes XML records, and may stop at
            ' an error report. The Else path sets ShowFooters, syncs without ProcessXmlRecords,
            ' and always goes to the tolerance check and export.
            If AppHelpers.AppSettings.ShowFooters = False Then
                Call SyncData()
                Call ProcessXmlRecords()
                ' If the row count of ReportStateOne.Connection exceeds the threshold, an error
                ' report opens instead of the export, and the tolerance check is skipped.
                If AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.ReportStateOne.Connection)) > AppHelpers.EnumLookup.GetInt(569592) Then
                    ' The error report form receives the report table, the credit table, a flag
                    ' and ExportData before it is shown.
                    Dim ob As New Frm_ErrReport
                    ob.SendOption(AppHelpers.ReportStateOne.Connection, AppHelpers.ExportState.CreditTable, AppHelpers.EnumLookup.GetInt(569596) <> 0, AppHelpers.AppSettings.ExportData)
                    AppHelpers.FormShower.Show(ob)
                Else
                    ' The tolerance check runs only when TabWidth differs from the lookup value,
                    ' so the rounding-level mapping above decides whether it runs at all.
                    If AppHelpers.AppSettings.TabWidth <> AppHelpers.EnumLookup.GetInt(569600) Then
                        If CheckRoundingTolerance() = False Then
                            ' A failed check offers three answers. Two of them set
                            ' ShowHiddenColumns to their own lookup values and go on to export;
                            ' any other answer leaves without exporting.
                            Dim result As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(619457), AppHelpers.ManifestDataHolder.GetString2(5520), CType(AppHelpers.EnumLookup.GetInt(569604), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(569608), MessageBoxIcon))
                            If CInt(result) = AppHelpers.EnumLookup.GetInt(569612) Then
                                AppHelpers.ExportBuffers.ShowHiddenColumns = AppHelpers.EnumLookup.GetInt(569616) <> 0
                            ElseIf CInt(result) = AppHelpers.EnumLookup.GetInt(569620) Then
                                AppHelpers.ExportBuffers.ShowHiddenColumns = AppHelpers.EnumLookup.GetInt(569624) <> 0
                            Else
                                Exit Sub
                            End If
                        End If
                    End If
                    ' Stores the taxonomy row count plus an offset in a session slot. ExportGrid
                    ' is called right after, once this value is in place.
                    AppHelpers.SessionState.SetValue(AppHelpers.EnumLookup.GetInt(569628), AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(dt_taxonomy)) + AppHelpers.EnumLookup.GetInt(569632))
                    AppHelpers.ExportBuffers.ExportGrid(AppHelpers.AppSettings.ExportData, tgv_Taxonomy, dt_taxonomy)
                End If
            Else
                ' ShowFooters is reassigned before SyncData, so this path leaves the setting at
                ' the lookup value for later runs.
                AppHelpers.AppSettings.ShowFooters = AppHelpers.EnumLookup.GetInt(569636) <> 0
                Call SyncData()
                ' Same TabWidth gate and three-way dialog as the other path.
                If AppHelpers.AppSettings.TabWidth <> AppHelpers.EnumLookup.GetInt(569640) Then
                    If CheckRoundingTolerance() = False Then
                        Dim result As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(619457), AppHelpers.ManifestDataHolder.GetString2(5520), CType(AppHelpers.EnumLookup.GetInt(569644), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(569648), MessageBoxIcon))
                        If CInt(result) = AppHelpers.EnumLookup.GetInt(569652) Then
                            AppHelpers.ExportBuffers.ShowHiddenColumns = AppHelpers.EnumLookup.GetInt(569656) <> 0
                        ElseIf CInt(result) = AppHelpers.EnumLookup.GetInt(569660) Then
                            AppHelpers.ExportBuffers.ShowHiddenColumns = AppHelpers.EnumLookup.GetInt(569664) <> 0
                        Else
                            Exit Sub
                        End If
                    End If
                End If
                ' Same session value and export as the other path.
                AppHelpers.SessionState.SetValue(AppHelpers.EnumLookup.GetInt(569668), AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(dt_taxonomy)) + AppHelpers.EnumLookup.GetInt(569672))
                AppHelpers.ExportBuffers.ExportGrid(AppHelpers.AppSettings.ExportData, tgv_Taxonomy, dt_taxonomy)
            End If
        Catch ex As Exception
            ' Any exception in the steps above ends up here and shows its formatted message.
            ' Settings already changed and commands already executed stay as they are.
            Dim msgErr As DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Returns the pass/fail result of the balance check. It fetches a compressed table from the
    ''' remote server and first honours a short-circuit row. It then makes two passes, one for the
    ''' Original period and one for the Current period. If the accumulated difference compares
    ''' greater than either scaled total in a pass, it returns that pass's failure value at once;
    ''' otherwise it returns the final value.
    ''' </summary>
    Private Function CheckRoundingTolerance() As Boolean
        ' IsPreviewOpen is set first. Only the short-circuit branch sets it again, so the other
        ' exits keep this value.
        AppHelpers.AppSettings.IsPreviewOpen = AppHelpers.EnumLookup.GetInt(569676) <> 0
        ' The server returns bytes rather than a table. DecompressDataTable turns them back into
        ' dt4, using sendstring as its second argument.
        Dim ds As Byte() = _remoteServer.GetDataTableNew(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(627698), AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(373160)), AppHelpers.ManifestDataHolder.GetString2(621017)), AppHelpers.AppSettings.ConnectionStatus)
        Dim sendstring As Integer = AppHelpers.EnumLookup.GetInt(569680)
        Dim dt4 As DataTable = DataSetCodec.DecompressDataTable(ds, sendstring)
        ' The assets and equity-and-liability totals are scaled by a power of IndentLevel. Con1
        ' and Con2 hold raw values, and TotDiff_Con sums Con1 minus Con2 across matching pairs.
        Dim TotAssets_Amt As Decimal = 0, TotEquAndLiab_Amt As Decimal = 0, TotVal_Con1 As Decimal = 0, TotVal_Con2 As Decimal = 0, TotDiff_Con As Decimal = 0
        Dim drr As DataRow()
        ' A separate fixed-filter selection is checked first. If its chosen row's normalized value
        ' equals the fixed text, the function returns at once and the amount checks never run.
        drr = AppHelpers.RowSelector2.Select(dt4, AppHelpers.ManifestDataHolder.GetString2(621048))

        If drr.Length > AppHelpers.EnumLookup.GetInt(569684) Then
            If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(drr(AppHelpers.EnumLookup.GetInt(569688)), AppHelpers.ManifestDataHolder.GetString2(21383)))))), AppHelpers.ManifestDataHolder.GetString2(342809), AppHelpers.EnumLookup.GetInt(569692) <> 0) = 0 Then
                AppHelpers.AppSettings.IsPreviewOpen = AppHelpers.EnumLookup.GetInt(569696) <> 0
                CheckRoundingTolerance = AppHelpers.EnumLookup.GetInt(569700) <> 0
                Exit Function
            End If
        End If

        ' The amount passes run only when dt4 has more rows than the threshold; otherwise the
        ' final default result is returned.
        If AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(dt4)) > AppHelpers.EnumLookup.GetInt(569704) Then
            ' Rows for the Original period are selected with a fixed sort order. That order
            ' matters: a Con2 row adds the most recent Con1 minus its own value. For example, the
            ' sequence Con1=100, Con2=98, Con1=50, Con2=51 gives TotDiff_Con = 2 + (-1) = 1.
            drr = AppHelpers.RowSelector.SelectRows(dt4, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(230533), AppHelpers.AppSettings.Original), AppHelpers.ManifestDataHolder.GetString2(621103))
            If drr.Length >= AppHelpers.EnumLookup.GetInt(569708) Then
                ' Each row is tested against all four label patterns independently, so one row can
                ' feed more than one total if its label contains several patterns.
                For i As Integer = AppHelpers.EnumLookup.GetInt(569716) To drr.Length - AppHelpers.EnumLookup.GetInt(569712) Step AppHelpers.EnumLookup.GetInt(569736)
                    ' For assets, the last matching row wins, because each match overwrites
                    ' TotAssets_Amt. The parsed value is multiplied by the constant base raised to
                    ' IndentLevel, which gives v × b^IndentLevel.
                    If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(drr(i), AppHelpers.ManifestDataHolder.GetString2(135666))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(628316))) Then
                        Dim asgh As Double
                        asgh = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(drr(i), AppHelpers.ManifestDataHolder.GetString2(21383)))))
                        AppHelpers.DecimalSetter.Assign(TotAssets_Amt, ParseScaledValue(AppHelpers.DoubleBoxer.Box(asgh)) * AppHelpers.PowerCalculator.Power(AppHelpers.EnumLookup.GetConstant(569720), AppHelpers.DoubleCaster.ToDouble(AppHelpers.AppSettings.IndentLevel)))
                    End If
                    ' Equity-and-liability rows accumulate: the previous total plus the newly
                    ' scaled value. For example, parsed values 4 and 6 give (4 + 6) ×
                    ' b^IndentLevel. The sum passes through Double, so its precision is that of
                    ' Double.
                    If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(drr(i), AppHelpers.ManifestDataHolder.GetString2(135666))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(628351))) Then
                        Dim prevAmount As Double = AppHelpers.DecimalAccessor.ToDouble(TotEquAndLiab_Amt)
                        Dim asgh As Double
                        asgh = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(drr(i), AppHelpers.ManifestDataHolder.GetString2(21383)))))
                        AppHelpers.DecimalSetter.Assign(TotEquAndLiab_Amt, prevAmount + ParseScaledValue(AppHelpers.DoubleBoxer.Box(asgh)) * AppHelpers.PowerCalculator.Power(AppHelpers.EnumLookup.GetConstant(569728), AppHelpers.DoubleCaster.ToDouble(AppHelpers.AppSettings.IndentLevel)))
                    End If
                    ' Con1 takes the raw formatted value, with no IndentLevel scaling, and it is
                    ' overwritten by each later matching row.
                    If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(drr(i), AppHelpers.ManifestDataHolder.GetString2(135666))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(621262))) Then
                        AppHelpers.DecimalSetter.Assign(TotVal_Con1, AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(drr(i), AppHelpers.ManifestDataHolder.GetString2(21383))))))
                    End If
                    ' Each Con2 match closes a pair with the current Con1 and adds their
                    ' difference to TotDiff_Con.
                    If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(drr(i), AppHelpers.ManifestDataHolder.GetString2(135666))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(621361))) Then
                        AppHelpers.DecimalSetter.Assign(TotVal_Con2, AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(drr(i), AppHelpers.ManifestDataHolder.GetString2(21383))))))
                        TotDiff_Con = AppHelpers.ValueAdder.Add(TotDiff_Con, AppHelpers.ValueSubtractor.Subtract(TotVal_Con1, TotVal_Con2))
                    End If
                Next
                ' The difference is tested against both scaled totals. Exceeding either one ends
                ' the function with the lookup failure value, and the Current period is never
                ' checked.
                If AppHelpers.DecimalCompare.Compare(TotDiff_Con, TotEquAndLiab_Amt) > AppHelpers.EnumLookup.GetInt(569740) Or AppHelpers.DecimalCompare.Compare(TotDiff_Con, TotAssets_Amt) > AppHelpers.EnumLookup.GetInt(569744) Then
                    CheckRoundingTolerance = AppHelpers.EnumLookup.GetInt(569748) <> 0
                    Exit Function
                End If
                ' All totals are cleared before the Current pass. Without this, the Original
                ' pass's equity-and-liability sum would keep accumulating and the difference would
                ' carry over.
                TotAssets_Amt = 0
                TotEquAndLiab_Amt = 0
                TotVal_Con1 = 0
                TotVal_Con2 = 0
                TotDiff_Con = 0
                ' Same filter key and sort order as the Original pass, now applied to the Current
                ' period value.
                drr = AppHelpers.RowSelector.SelectRows(dt4, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(230533), AppHelpers.AppSettings.Current), AppHelpers.ManifestDataHolder.GetString2(621103))
                If drr.Length >= AppHelpers.EnumLookup.GetInt(569752) Then
                    ' The loop body repeats the Original pass rules on the Current-period rows:
                    ' overwrite assets, accumulate equity and liabilities, pair Con1 with Con2.
                    For j As Integer = AppHelpers.EnumLookup.GetInt(569760) To drr.Length - AppHelpers.EnumLookup.GetInt(569756) Step AppHelpers.EnumLookup.GetInt(569780)
                        If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(drr(j), AppHelpers.ManifestDataHolder.GetString2(135666))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(628316))) Then
                            Dim asgh As Double
                            asgh = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(drr(j), AppHelpers.ManifestDataHolder.GetString2(21383)))))
                            AppHelpers.DecimalSetter.Assign(TotAssets_Amt, ParseScaledValue(AppHelpers.DoubleBoxer.Box(asgh)) * AppHelpers.PowerCalculator.Power(AppHelpers.EnumLookup.GetConstant(569764), AppHelpers.DoubleCaster.ToDouble(AppHelpers.AppSettings.IndentLevel)))
                        End If
                        If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(drr(j), AppHelpers.ManifestDataHolder.GetString2(135666))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(628351))) Then
                            Dim prevAmount As Double = AppHelpers.DecimalAccessor.ToDouble(TotEquAndLiab_Amt)
                            Dim asgh As Double
                            asgh = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(drr(j), AppHelpers.ManifestDataHolder.GetString2(21383)))))
                            AppHelpers.DecimalSetter.Assign(TotEquAndLiab_Amt, prevAmount + ParseScaledValue(AppHelpers.DoubleBoxer.Box(asgh)) * AppHelpers.PowerCalculator.Power(AppHelpers.EnumLookup.GetConstant(569772), AppHelpers.DoubleCaster.ToDouble(AppHelpers.AppSettings.IndentLevel)))
                        End If
                        If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(drr(j), AppHelpers.ManifestDataHolder.GetString2(135666))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(621262))) Then
                            AppHelpers.DecimalSetter.Assign(TotVal_Con1, AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(drr(j), AppHelpers.ManifestDataHolder.GetString2(21383))))))
                        End If
                        If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(drr(j), AppHelpers.ManifestDataHolder.GetString2(135666))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(621361))) Then
                            AppHelpers.DecimalSetter.Assign(TotVal_Con2, AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(drr(j), AppHelpers.ManifestDataHolder.GetString2(21383))))))
                            TotDiff_Con = AppHelpers.ValueAdder.Add(TotDiff_Con, AppHelpers.ValueSubtractor.Subtract(TotVal_Con1, TotVal_Con2))
                        End If
                    Next
                    ' Same comparison as the Original pass, applied to the Current-period totals.
                    If AppHelpers.DecimalCompare.Compare(TotDiff_Con, TotEquAndLiab_Amt) > AppHelpers.EnumLookup.GetInt(569784) Or AppHelpers.DecimalCompare.Compare(TotDiff_Con, TotAssets_Amt) > AppHelpers.EnumLookup.GetInt(569788) Then
                        CheckRoundingTolerance = AppHelpers.EnumLookup.GetInt(569792) <> 0
                        Exit Function
                    End If
                End If
            End If
        End If
        ' Reached when the short-circuit row did not apply, dt4 was too small, or neither pass
        ' exceeded its totals.
        CheckRoundingTolerance = AppHelpers.EnumLookup.GetInt(569796) <> 0
    End Function

    ''' <summary>
    ''' Closes this form through the shared closer helper.
    ''' </summary>
    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Click
        Call AppHelpers.FormCloser.Close(Me)
    End Sub

    ''' <summary>
    ''' Enables or disables txt_Srn1 according to chk_srn and sets its background colour. Unchecking
    ''' also clears the text, so a stale number is not read later.
    ''' </summary>
    Private Sub HandleSrnToggle(ByVal sender As Object, ByVal e As EventArgs) Handles chk_srn.CheckedChanged
        If AppHelpers.CheckBoxStateReader.IsChecked(chk_srn) Then
            Call AppHelpers.EnabledStateSetter.SetEnabled(txt_Srn1, AppHelpers.EnumLookup.GetInt(569800) <> 0)
            Call AppHelpers.ControlBackColorSetter.SetBackColor(txt_Srn1, AppHelpers.ColorProvider.GetValue())
        Else
            Call AppHelpers.ControlTextWriter.WriteText(txt_Srn1, "")
            Call AppHelpers.EnabledStateSetter.SetEnabled(txt_Srn1, AppHelpers.EnumLookup.GetInt(569804) <> 0)
            Call AppHelpers.ControlBackColorSetter.SetBackColor(txt_Srn1, AppHelpers.BlankColorProvider.GetValue())
        End If
    End Sub

    ''' <summary>
    ''' Chk_YrOfOp sets the enabled state of both group boxes, with each state taken from its own
    ''' lookup value per branch.
    ''' </summary>
    Private Sub HandleYrOfOpToggle(ByVal sender As Object, ByVal e As System.EventArgs) Handles Chk_YrOfOp.CheckedChanged

        If AppHelpers.CheckBoxStateReader.IsChecked(Chk_YrOfOp) Then
            Call AppHelpers.EnabledStateSetter.SetEnabled(GroupBox3, AppHelpers.EnumLookup.GetInt(569808) <> 0)
            Call AppHelpers.EnabledStateSetter.SetEnabled(GroupBox4, AppHelpers.EnumLookup.GetInt(569812) <> 0)
        Else
            Call AppHelpers.EnabledStateSetter.SetEnabled(GroupBox3, AppHelpers.EnumLookup.GetInt(569816) <> 0)
            Call AppHelpers.EnabledStateSetter.SetEnabled(GroupBox4, AppHelpers.EnumLookup.GetInt(569820) <> 0)
        End If
    End Sub

    ''' <summary>
    ''' Clears the box and changes its text colour when clicked. It pairs with the Leave handler
    ''' below, which puts back fixed text and the blank colour.
    ''' </summary>
    Private Sub ClearTextBox_Click(ByVal sender As Object, ByVal e As EventArgs) Handles WebTextBox1.Click
        Call AppHelpers.ControlTextWriter.WriteText(WebTextBox1, "")
        Call AppHelpers.ForeColorSetter.SetForeColor(WebTextBox1, AppHelpers.ForeColorProvider.GetValue())
    End Sub

    ''' <summary>
    ''' Walks the taxonomy grid along a path string and may select the final node. The string is
    ''' split on one separator character, and each non-empty part is a child index. The first index
    ''' used picks a top-level grid node; each later one picks a child of the node reached so far,
    ''' after expanding that node. Parts go through Double before Integer, so text like "3.0" still
    ''' works, but non-numeric text throws.
    ''' </summary>
    Private Sub ExpandPathToNode(ByVal Cell_Arrays As String, ByVal i_Val1 As String, Optional ByVal strMode As Boolean = False, Optional ByVal Unselect As Boolean = True)
        Dim separators(AppHelpers.EnumLookup.GetInt(569824) - 1) As Char
        separators(AppHelpers.EnumLookup.GetInt(569828)) = ChrW(AppHelpers.EnumLookup.GetInt(569832))
        Dim _Val As Array = AppHelpers.StringSplitter2.Split(Cell_Arrays, separators)
        Dim bm_node As TreeGridNode = Nothing
        ' Empty parts are skipped, so repeated or trailing separators do not move the walk.
        For i As Integer = AppHelpers.ArrayLengthReader.Length(_Val) - AppHelpers.EnumLookup.GetInt(569836) To AppHelpers.EnumLookup.GetInt(569848) Step AppHelpers.EnumLookup.GetInt(569844)
            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ArrayAccess.GetItem(_Val, i)))), "", AppHelpers.EnumLookup.GetInt(569840) <> 0) <> 0 Then
                If Not bm_node Is Nothing Then
                    Call bm_node.Expand()
                    bm_node = bm_node.Nodes(CInt(AppHelpers.IntegerConverter.ToInteger(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ArrayAccess.GetItem(_Val, i))))))
                Else
                    bm_node = tgv_Taxonomy.Nodes(CInt(AppHelpers.IntegerConverter.ToInteger(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ArrayAccess.GetItem(_Val, i))))))
                End If
            End If
        Next
        ' Reads one cell of the final node through a late-bound indexer with a single argument.
        ' Selection and scrolling happen only if that cell's normalized text contains the
        ' normalized i_Val1.
        Dim cv As Object = AppHelpers.NodeAccessor.GetCells(bm_node)
        Dim cellArgs(AppHelpers.EnumLookup.GetInt(569852) - 1) As Object
        cellArgs(AppHelpers.EnumLookup.GetInt(569856)) = AppHelpers.EnumLookup.GetInt(569860)
        If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(cv, cellArgs, Nothing))), AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(i_Val1)))) Then
            If Unselect Then
                Dim cin As Integer = AppHelpers.ListIndexer.IndexOf(_rowList, bm_node)
            End If
            If strMode Then
                ' In strMode, makes a cell of the found node the current cell. It then scrolls so
                ' the first displayed column is that cell's column index minus an offset, which
                ' keeps some columns to its left visible.
                Call AppHelpers.GridCurrentCellSetter.SetCurrentCell(tgv_Taxonomy, AppHelpers.CellCollectionAccessor.GetCell(bm_node.Cells, AppHelpers.EnumLookup.GetInt(569864)))
                Call AppHelpers.GridScrollPositioner.SetFirstDisplayedColumn(tgv_Taxonomy, AppHelpers.CellIndexReader.GetColumnIndex(AppHelpers.CellCollectionAccessor.GetCell(bm_node.Cells, AppHelpers.EnumLookup.GetInt(569868))) - AppHelpers.EnumLookup.GetInt(569872))
            End If
        End If
    End Sub

    ''' <summary>
    ''' A letter or digit key, without Ctrl or Alt, opens the node search dialog seeded with that
    ''' character, provided the grid has more nodes than the threshold. Other keys pass through
    ''' unchanged.
    ''' </summary>
    Private Sub HandleTaxonomyKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles tgv_Taxonomy.KeyDown
        If tgv_Taxonomy.Nodes.Count > AppHelpers.EnumLookup.GetInt(569876) AndAlso Not e.Control AndAlso Not e.Alt AndAlso ((e.KeyCode >= Keys.A AndAlso e.KeyCode <= Keys.Z) OrElse (e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.D9)) Then
            Dim frm As New Frm_NewSelectNodeNew
            frm.SendOption(AppHelpers.AppSettings.ExportData, AppHelpers.CharToString.Convert(AppHelpers.CharConverter.ToChar(CInt(AppHelpers.KeyCodeReader.GetKeyCode(e)))), dt_taxonomy)
            ' The dialog opens at a point derived from GroupBox1's location, so it appears over
            ' the form's left area rather than at a default position.
            Call AppHelpers.ControlLocationSetter.SetLocation(frm, New Point(AppHelpers.PointX.GetPoint(AppHelpers.ControlLocationReader.GetLocation(GroupBox1))))
            Dim rsel_rf As DialogResult = AppHelpers.DialogRunner.ShowDialog(frm)
            Dim icntr As Boolean = AppHelpers.ControlFocuser.Focus(tgv_Taxonomy)
            ' After the dialog closes, a set IsAutoSave flag triggers navigation. The flag is
            ' reset first, the stored path for TemplateName is fetched from PathByParentKey, and
            ' the grid walks to that node.
            If AppHelpers.AppSettings.IsAutoSave Then
                AppHelpers.AppSettings.IsAutoSave = AppHelpers.EnumLookup.GetInt(569880) <> 0
                Dim node_1_str13 As String = AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(PathByParentKey, AppHelpers.AppSettings.TemplateName))
                Try
                    ' Failures while expanding are swallowed, so a bad or outdated path does not
                    ' break keyboard use of the grid.
                    Call ExpandPathToNode(node_1_str13, AppHelpers.AppSettings.TemplateName, AppHelpers.EnumLookup.GetInt(569884) <> 0, AppHelpers.EnumLookup.GetInt(569888) <> 0)
                Catch ez As Exception
                End Try
                ' TemplateName and OutputFile are cleared so the next key press cannot reuse this
                ' selection.
                AppHelpers.AppSettings.TemplateName = ""
                AppHelpers.AppSettings.OutputFile = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on Leave, despite its name. It writes the fixed text and blank colour every time focus
    ''' leaves the box.
    ''' </summary>
    Private Sub ResetTextBox_Click(ByVal sender As Object, ByVal e As EventArgs) Handles WebTextBox1.Leave
        Call AppHelpers.ControlTextWriter.WriteText(WebTextBox1, AppHelpers.ManifestDataHolder.GetString2(217678))
        Call AppHelpers.ForeColorSetter.SetForeColor(WebTextBox1, AppHelpers.BlankColorProvider.GetValue())
    End Sub

    Private Sub OnWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bkw_FillTree.RunWorkerCompleted
    End Sub

    ''' <summary>
    ''' Forwards to the tag-notes menu handler of the LicenseConfig form, passing Nothing for both
    ''' the sender and the event arguments.
    ''' </summary>
    Private Sub TagNotesMenu_Click(sender As Object, e As EventArgs)
        AppHelpers.FormRegistry.LicenseConfig.TagNotesToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Forwards to the tag menu handler of the LicenseConfig form, passing Nothing for both
    ''' arguments.
    ''' </summary>
    Private Sub TagMenu_Click(sender As Object, e As EventArgs)
        AppHelpers.FormRegistry.LicenseConfig.TagToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Sets Timer1's enabled state before any work, then runs RunFillTree on the form's thread. It
    ''' queues the call with BeginInvoke when called from another thread, and calls Invoke directly
    ''' otherwise.
    ''' </summary>
    Private Sub StartBackgroundFill(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Call AppHelpers.TimerEnabler.SetEnabled(Timer1, AppHelpers.EnumLookup.GetInt(569892) <> 0)
        If AppHelpers.InvokeChecker.IsInvokeRequired(Me) Then
            Dim asyncResult As IAsyncResult = AppHelpers.AsyncInvoker.BeginInvoke(Me, New DoProcess(AddressOf RunFillTree))
        Else
            Dim invokeResult As Object = AppHelpers.SyncInvoker.Invoke(Me, New DoProcess(AddressOf RunFillTree))
        End If
    End Sub

    ''' <summary>
    ''' Sets up the form's visual state, then loads everything the grid needs in a fixed order.
    ''' Column indexes come first, then report info, data, data tables, default dates, and finally
    ''' stored dates, which are applied after the defaults. Progress text is updated between steps,
    ''' and any exception is reported through ShowError with a prefix.
    ''' </summary>
    Private Sub RunFillTree()
        Call AppHelpers.ControlBackColorSetter.SetBackColor(txt_Srn1, AppHelpers.BlankColorProvider.GetValue())
        Call AppHelpers.VisibilitySetter.SetVisible(Chk_YrOfOp, AppHelpers.EnumLookup.GetInt(569896) <> 0)
        Call AppHelpers.WindowStateSetter.SetWindowState(Me, CType(AppHelpers.EnumLookup.GetInt(569900), FormWindowState))
        Call AppHelpers.GridRefresher.Refresh(Me)
        ' Stores a starting value in a session slot before the load steps run.
        Call AppHelpers.SessionState.SetValue(AppHelpers.EnumLookup.GetInt(569904), AppHelpers.EnumLookup.GetInt(569908))
        Try

            ' The first ShowError call shows a status message before loading starts.
            Call AppHelpers.SessionState.ShowError(AppHelpers.ManifestDataHolder.GetString2(628416))
            ' Each ToStr call with text and two numbers reports progress between load steps; keep
            ' them in step with the calls they surround.
            Call AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(621457), AppHelpers.EnumLookup.GetInt(569912), AppHelpers.EnumLookup.GetInt(569916))
            Call LoadColumnIndexes()
            Call AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(621457), AppHelpers.EnumLookup.GetInt(569920), AppHelpers.EnumLookup.GetInt(569924))

            Dim _AsOnDate As String = LoadReportInfo()
            Call AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(321362), AppHelpers.EnumLookup.GetInt(569928), AppHelpers.EnumLookup.GetInt(569932))

            Call GetData()
            Call AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(621492), AppHelpers.EnumLookup.GetInt(569936), AppHelpers.EnumLookup.GetInt(569940))
            Call BuildDataTables()
            Call SetDefaultDates()
            Call AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(621533), AppHelpers.EnumLookup.GetInt(569944), AppHelpers.EnumLookup.GetInt(569948))

            ' Stored dates are applied after SetDefaultDates, so saved values replace the defaults
            ' rather than being overwritten by them.
            Call ApplyStoredDates()

            Dim rb As Boolean = AppHelpers.ControlFocuser.Focus(tgv_Taxonomy)
        Catch ex As Exception
            Call AppHelpers.SessionState.ShowError(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(628467), AppHelpers.ExceptionFormatter.FormatMessage(ex)))
        End Try
        ' This final progress call, the Nodes.Clear and the worker cancellation run whether
        ' loading succeeded or failed.
        Call AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(82547), AppHelpers.EnumLookup.GetInt(569952), AppHelpers.EnumLookup.GetInt(569956))
        tgv_Taxonomy.Nodes.Clear()
        Call AppHelpers.WorkerRunner.CancelWorker(bkw_FillTree)
    End Sub

End Class
