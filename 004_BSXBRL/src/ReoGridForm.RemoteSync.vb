Imports App
Imports unvell.ReoGrid

Partial Public Class ReoGridForm

    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

#Region "Global Variables"
#End Region

#Region "Form Events"
    ''' <summary>
    ''' Disposes the form and releases memory as it closes. Any exception is swallowed and the
    ''' event's Cancel flag is never touched, so a failure here does not stop the close.
    ''' </summary>
    Private Overloads Sub OnFormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.Dispose(ManifestKeyHolder.GetInt(410612) <> 0)
            MemoryReleaser.Release()
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Button Events"

    ''' <summary>
    ''' Compares the server's detail rows for the current report code with the local rows in
    ''' AppSettings.ImportData. Each local key with no server match is sent to the server as a
    ''' command. If the period fetch passes the table-count test, the detail table is then read
    ''' again from the server and replaces the local copy. Any failure is reported through ShowError
    ''' with a fixed prefix. Commands already sent before the failure stay sent.
    ''' </summary>
    Private Sub SyncRemoteData2()
        Try
            Dim msg As String = ""
            Dim ds_PeriodList As DataSet = DataSetFactory.Create()
            ' ConfirmClose is set here and set again after each command sent in the loop below, so
            ' its final state shows whether any command ran.
            AppSettings.ConfirmClose = ManifestKeyHolder.GetInt(410616) <> 0
            Dim AvlDetailConn As String
            ' The connection name is ReportFileName with one fragment swapped. The span built from
            ' the two manifest fragments around DefaultDateFormat becomes the same two fragments
            ' around DefaultNumberFormat. For example, if the name holds prefix + dateFormat +
            ' suffix, that span becomes prefix + numberFormat + suffix, and the rest of the name
            ' is left as it is.
            AvlDetailConn = StringReplacer.Replace(AppSettings.ReportFileName, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(80682), AppSettings.DefaultDateFormat, ManifestDataHolder.GetString2(43345)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(80682), AppSettings.DefaultNumberFormat, ManifestDataHolder.GetString2(43345)))
            ' The connection has to be initialised before GetDataSet. Both calls take msg as their
            ' first argument, so the fetch runs against the connection set up here, not the
            ' ReportSubtitle connection that the later commands use.
            _remoteServer.InitialiseConn(msg, FilterBuilder3.BuildFilter(AvlDetailConn, AppSettings.UserName, ManifestDataHolder.GetString2(45517)), AppPaths2.GetServerName(), ManifestKeyHolder.GetInt(410620))

            ' The query is the report code wrapped in two manifest fragments. The rows land in
            ' ds_PeriodList under the same table name that is looked up below.
            _remoteServer.GetDataSet(msg, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(496591), SessionState.ToStr(_reportCode), ManifestDataHolder.GetString2(12688)), AppSettings.LastMessage, ds_PeriodList, ManifestDataHolder.GetString2(27673))

            ' Nothing is compared, sent or reloaded unless the fetched data set passes this
            ' table-count test. Otherwise ImportData is left unchanged.
            If RowCounter.Count(DataSetAccessor.GetTables(ds_PeriodList)) > ManifestKeyHolder.GetInt(410624) Then

                ' Cond records whether the current local row found a server row with the same key.
                ' It is set on a match and reset at the end of each local row.
                Dim Cond As Boolean = (ManifestKeyHolder.GetInt(410628) And &HFF) <> 0

                ' The server rows and the local rows are selected with the same report-code filter
                ' and table name, so the key comparison below pairs like with like.
                Dim dr_CurrDetail As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(ds_PeriodList), ManifestDataHolder.GetString2(27673)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(340125), SessionState.ToStr(_reportCode), ManifestDataHolder.GetString2(496254)))
                Dim dt_DBDetailData As DataTable
                Dim Drows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(27673)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(340125), SessionState.ToStr(_reportCode), ManifestDataHolder.GetString2(496254)))

                ' Each local row is checked against every server row, so the work grows with the
                ' product of the two row counts. The inner loop stops at the first matching key.
                For Each Row As DataRow In Drows
                    For Each dr As DataRow In dr_CurrDetail

                        ' Both sides go through ToKey before CompareString, so a key stored in
                        ' different forms on the two sides still compares equal. A result of 0
                        ' counts as a match.
                        If App.StringComparer.CompareString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(Row, ManifestDataHolder.GetString2(496698))), KeyConverter.ToKey(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(496698))), ManifestKeyHolder.GetInt(410640) <> 0) = 0 Then
                            Cond = (ManifestKeyHolder.GetInt(410644) And &HFF) <> 0
                            Exit For
                        End If

                    Next
                    ' Only local rows with no matching server key reach here. The command text is
                    ' assembled in the slots named by the manifest indices, from fixed fragments,
                    ' the report code and this row's key, and then joined into one string.
                    If Not Cond Then
                        Dim parts As String() = New String(ManifestKeyHolder.GetInt(410652) - 1) {}
                        parts(ManifestKeyHolder.GetInt(410656)) = ManifestDataHolder.GetString2(496322)
                        parts(ManifestKeyHolder.GetInt(410660)) = SessionState.ToStr(_reportCode)
                        parts(ManifestKeyHolder.GetInt(410664)) = ManifestDataHolder.GetString2(27735)
                        parts(ManifestKeyHolder.GetInt(410668)) = StringConverter2.AsString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(Row, ManifestDataHolder.GetString2(496698))))
                        parts(ManifestKeyHolder.GetInt(410672)) = ManifestDataHolder.GetString2(12688)
                        ' The command runs on the ReportSubtitle connection, not the msg
                        ' connection used for the fetch above.
                        Dim retval As Integer = IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, ArrayJoiner.JoinValues(parts), AppSettings.LastMessage, Nothing))
                        AppSettings.ConfirmClose = ManifestKeyHolder.GetInt(410676) <> 0
                    End If
                    ' Cond is reset before the next local row, so one row's match cannot stop
                    ' another row's command from being sent.
                    Cond = (ManifestKeyHolder.GetInt(410680) And &HFF) <> 0
                Next

                ' The whole detail table is read again after the commands, so the local copy
                ' includes any rows they added. It is renamed to the name ImportData lookups use.
                dt_DBDetailData = _remoteServer.GetDataTableNew1(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(307892), AppSettings.LastMessage)
                DataTableNameSetter.SetTableName(dt_DBDetailData, ManifestDataHolder.GetString2(27673))

                ' The old table is removed first, because a DataSet cannot hold two tables with
                ' the same name, and adding the new one would fail.
                If TableExistenceChecker.HasTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(27673)) Then
                    DataTableRemover.RemoveTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(27673))
                    TableCleaner.Clean(AppSettings.ImportData)
                End If
                TableAdder.AddTable(DataSetAccessor.GetTables(AppSettings.ImportData), dt_DBDetailData)

            End If
        Catch ex As Exception
            ' Every failure in the sync ends here. The message is the manifest prefix joined with
            ' the formatted exception.
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(496719), ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub


    Private Sub OnSplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer1.SplitterMoved

    End Sub

    ''' <summary>
    ''' Asks for confirmation, and only on the chosen dialog result rebuilds the grid. It resets the
    ''' cursor fields, limits the row count, switches _viewMode, stores the settings remotely,
    ''' rebuilds the tables for the new mode, refreshes, and puts back the year selection. Any
    ''' exception, including one from SaveYearSettings, which has no handler of its own, is shown in
    ''' a message box.
    ''' </summary>
    Private Sub OnShowClicked(sender As Object, e As EventArgs)
        Try
            If CInt(MessageBoxPresenter.Show(ManifestDataHolder.GetString2(213983), ManifestDataHolder.GetString2(5520), CType(ManifestKeyHolder.GetInt(410720), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(410724), MessageBoxIcon))) = ManifestKeyHolder.GetInt(410728) Then
                ' The year index is read before the rebuild and written back as the last step, so
                ' the combo shows the same position afterwards.
                Dim SelYear As Integer = ComboSelectedIndexReader.GetSelectedIndex(cmb_Year)
                ButtonTextSetter.SetText(btn_Shw, ManifestDataHolder.GetString2(488272))
                ' The current row and column fields are reset before the view is rebuilt, so later
                ' code does not act on a position from the old layout.
                _currentRow2 = ManifestKeyHolder.GetInt(410732)
                _currentColumn = ManifestKeyHolder.GetInt(410736)
                Dim flag As Boolean = SheetStateChecker.IsCurrent(CurrentWorksheetReader.GetCurrentWorksheet(ReoGridControl1), GridAccessor.GetWorksheet(ReoGridControl1))

                Dim OldSheet As Worksheet
                OldSheet = GridSheetFinder.GetSheet(ReoGridControl1, Nothing)
                GridRowCountSetter.SetRowCount(ReoGridControl1, RowCountLimiter.GetRowCount(CurrentWorksheetReader.GetCurrentWorksheet(ReoGridControl1), ManifestKeyHolder.GetInt(410740)))
                ' _viewMode is switched before SaveYearSettings, which sends _viewMode as a
                ' parameter, and before AddTables, which receives it. Both therefore see the new
                ' mode.
                If _viewMode = ManifestKeyHolder.GetInt(410744) Then
                    _viewMode = ManifestKeyHolder.GetInt(410748)
                Else
                    _viewMode = ManifestKeyHolder.GetInt(410752)
                End If
                ' The settings are saved before AddTables and RefreshView run.
                SaveYearSettings()
                AddTables(EntityId, _reportCode, _viewMode, "")
                RefreshView()
                ComboIndexSelector.SetSelectedIndex(cmb_Year, SelYear)
            End If
        Catch ex As Exception
            Dim result As DialogResult = MessageDisplayer.ShowMessage(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(497395), ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' Sends the server a command for each new column-element name and each new sheet-element key
    ''' found for the current report code. It then reloads the detail table if any command counted
    ''' as executed. Names come from splitting one field of each source row. The source table and
    ''' filter depend on _viewMode. The two hashtables keep each name or key from being sent twice
    ''' in one call. Errors are reported through ShowError with a fixed prefix.
    ''' </summary>
    Private Sub SyncRemoteData()
        Try
            Dim ColElementNameCol As Hashtable = HashtableFactory.Create()
            Dim SheetElementNameCol As Hashtable = HashtableFactory.Create()

            Dim IsExecuted As Boolean = (ManifestKeyHolder.GetInt(410172) And &HFF) <> 0

            Dim dr_ColElementNameValues As DataRow() = Nothing

            ' Sheet-element rows come from the ImportData detail table, filtered by report code.
            ' They are scanned again for every source row in the outer loop.
            Dim dr_SheetElementNameValues As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(27673)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(27712), SessionState.ToStr(_reportCode), ManifestDataHolder.GetString2(496217)))
            Dim dr_ColElementAutoCalculation As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(27673)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(27712), SessionState.ToStr(_reportCode), ManifestDataHolder.GetString2(496254)))

            ' _viewMode picks which ImportData table and filter field supply the source rows. Both
            ' filters add DefaultNumberFormat. If(..., "") passes an empty filter string when
            ' BuildFilter returns Nothing.
            If _viewMode = ManifestKeyHolder.GetInt(410176) Then
                dr_ColElementNameValues = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(13055)), If(FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(13074), SessionState.ToStr(_reportCode), ManifestDataHolder.GetString2(496295), AppSettings.DefaultNumberFormat), ""))
            Else
                dr_ColElementNameValues = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(12130)), If(FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(75898), SessionState.ToStr(_reportCode), ManifestDataHolder.GetString2(496295), AppSettings.DefaultNumberFormat), ""))
            End If

            ' Walks the source rows with bounds and step taken from the manifest. Index i is also
            ' used in the sheet loop below to read the same row again.
            For i As Integer = ManifestKeyHolder.GetInt(410184) To dr_ColElementNameValues.Length - ManifestKeyHolder.GetInt(410180) Step ManifestKeyHolder.GetInt(410316)

                ' The field is split by a late-bound call named by memberName. The call is given a
                ' separator array holding the same manifest fragment used as the path separator in
                ' the node builders, and a StringSplitOptions value, and its result is cast to
                ' String().
                Dim columnValue As Object = RowFieldReader.GetColumnValue(dr_ColElementNameValues(i), ManifestDataHolder.GetString2(135666))
                Dim memberName As String = ManifestDataHolder.GetString2(59201)
                Dim arguments As Object() = New Object(ManifestKeyHolder.GetInt(410188) - 1) {}
                Dim separators As String() = New String(ManifestKeyHolder.GetInt(410196) - 1) {}
                separators(ManifestKeyHolder.GetInt(410200)) = ManifestDataHolder.GetString2(12799)
                arguments(ManifestKeyHolder.GetInt(410192)) = separators
                arguments(ManifestKeyHolder.GetInt(410204)) = CType(ManifestKeyHolder.GetInt(410208), StringSplitOptions)

                Dim ArrColumns As String() = CType(MemberInvoker2.InvokeSheetMember(columnValue, Nothing, memberName, arguments, Nothing, Nothing, Nothing), String())
                ' Only parts that CellSelectorCache accepts as known keys are kept, each mapped
                ' through IdentityText1, so the names sent below are the mapped forms.
                ArrColumns = ArrColumns.Where(Function(Col) CellSelectorCache.Instance.IsKnownKey(Col)).Select(Function(Col) CellSelectorCache.Instance.IdentityText1(Col)).ToArray

                For j As Integer = ManifestKeyHolder.GetInt(410216) To ArrColumns.Length - ManifestKeyHolder.GetInt(410212) Step ManifestKeyHolder.GetInt(410260)

                    ' A name is added to ColElementNameCol before its command runs, so it is sent
                    ' once per call even if the command fails or the name appears in several
                    ' source rows.
                    If Not KeyChecker.ContainsKey(ColElementNameCol, StringConverter2.AsString(ArrColumns(j))) Then
                        HashAdder.AddEntry(ColElementNameCol, StringConverter2.AsString(ArrColumns(j)), "")
                        ' The command uses the same middle fragment that RecordExists uses in its
                        ' filter, with the column name in the key slot.
                        Dim parts As String() = New String(ManifestKeyHolder.GetInt(410220) - 1) {}
                        parts(ManifestKeyHolder.GetInt(410224)) = ManifestDataHolder.GetString2(496322)
                        parts(ManifestKeyHolder.GetInt(410228)) = SessionState.ToStr(_reportCode)
                        parts(ManifestKeyHolder.GetInt(410232)) = ManifestDataHolder.GetString2(27735)
                        parts(ManifestKeyHolder.GetInt(410236)) = StringConverter2.AsString(ArrColumns(j))
                        parts(ManifestKeyHolder.GetInt(410240)) = ManifestDataHolder.GetString2(12688)
                        ' Or evaluates both sides. IsExecuted is set when the affected-row result
                        ' exceeds the threshold, or when the LastMessage comparison gives the
                        ' manifest result. Once set, nothing in this method clears it.
                        If IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, ArrayJoiner.JoinValues(parts), AppSettings.LastMessage, Nothing)) > ManifestKeyHolder.GetInt(410244) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(410248) <> 0) = ManifestKeyHolder.GetInt(410252) Then
                            IsExecuted = (ManifestKeyHolder.GetInt(410256) And &HFF) <> 0
                        End If

                    End If
                Next

                ' A sheet key is sent only while processing a source row whose field contains it.
                ' SheetElementNameCol then stops the same key being sent again for later source
                ' rows.
                For cnt As Integer = ManifestKeyHolder.GetInt(410268) To dr_SheetElementNameValues.Length - ManifestKeyHolder.GetInt(410264) Step ManifestKeyHolder.GetInt(410312)
                    ' Both values go through ToKey before the containment test, so a key that
                    ' appears anywhere inside the source row's field counts as contained.
                    If StringMatcher.Contains(KeyConverter.ToKey(RowFieldReader.GetColumnValue(dr_ColElementNameValues(i), ManifestDataHolder.GetString2(135666))), KeyConverter.ToKey(RowFieldReader.GetColumnValue(dr_SheetElementNameValues(cnt), ManifestDataHolder.GetString2(81691)))) Then
                        If Not KeyChecker.ContainsKey(SheetElementNameCol, KeyConverter.ToKey(RowFieldReader.GetColumnValue(dr_SheetElementNameValues(cnt), ManifestDataHolder.GetString2(81691)))) Then
                            HashAdder.AddEntry(SheetElementNameCol, KeyConverter.ToKey(RowFieldReader.GetColumnValue(dr_SheetElementNameValues(cnt), ManifestDataHolder.GetString2(81691))), "")
                            ' This command uses the same middle fragment that ItemRecordExists
                            ' uses, with the sheet key in the key slot.
                            Dim parts As String() = New String(ManifestKeyHolder.GetInt(410272) - 1) {}
                            parts(ManifestKeyHolder.GetInt(410276)) = ManifestDataHolder.GetString2(496322)
                            parts(ManifestKeyHolder.GetInt(410280)) = SessionState.ToStr(_reportCode)
                            parts(ManifestKeyHolder.GetInt(410284)) = ManifestDataHolder.GetString2(27772)
                            parts(ManifestKeyHolder.GetInt(410288)) = KeyConverter.ToKey(RowFieldReader.GetColumnValue(dr_SheetElementNameValues(cnt), ManifestDataHolder.GetString2(81691)))
                            parts(ManifestKeyHolder.GetInt(410292)) = ManifestDataHolder.GetString2(12688)
                            If IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, ArrayJoiner.JoinValues(parts), AppSettings.LastMessage, Nothing)) > ManifestKeyHolder.GetInt(410296) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(410300) <> 0) = ManifestKeyHolder.GetInt(410304) Then
                                IsExecuted = (ManifestKeyHolder.GetInt(410308) And &HFF) <> 0
                            End If
                        End If
                    End If
                Next

            Next

            ' The reload connects with ReportFileName joined with InputFile, which is a different
            ' connection name from the one SyncRemoteData2 builds. The local table is then
            ' replaced in the same remove-then-add order.
            If IsExecuted Then

                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(AppSettings.ReportFileName, AppSettings.InputFile), AppPaths2.GetServerName(), ManifestKeyHolder.GetInt(410320))
                Dim dt_DBDetailData As DataTable = _remoteServer.GetDataTableNew1(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(307892), AppSettings.LastMessage)
                DataTableNameSetter.SetTableName(dt_DBDetailData, ManifestDataHolder.GetString2(27673))

                If TableExistenceChecker.HasTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(27673)) Then
                    DataTableRemover.RemoveTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(27673))
                    TableCleaner.Clean(AppSettings.ImportData)
                End If
                TableAdder.AddTable(DataSetAccessor.GetTables(AppSettings.ImportData), dt_DBDetailData)

            End If

        Catch ex As Exception
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(496423), ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub


    ''' <summary>
    ''' Looks up local ImportData detail rows by report code and element name. The result depends
    ''' only on whether any row matches: one manifest flag for none, another for one or more. The
    ''' node builders use it to decide Display.
    ''' </summary>
    Private Function RecordExists(ByVal ELe_Name As String) As Boolean
        Dim dt As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(27673))
        Dim parts As String() = New String(ManifestKeyHolder.GetInt(410324) - 1) {}
        parts(ManifestKeyHolder.GetInt(410328)) = ManifestDataHolder.GetString2(27712)
        parts(ManifestKeyHolder.GetInt(410332)) = SessionState.ToStr(_reportCode)
        parts(ManifestKeyHolder.GetInt(410336)) = ManifestDataHolder.GetString2(27735)
        parts(ManifestKeyHolder.GetInt(410340)) = SessionState.ToStr(ELe_Name)
        parts(ManifestKeyHolder.GetInt(410344)) = ManifestDataHolder.GetString2(12688)

        If RowSelector2.Select(dt, ArrayJoiner.JoinValues(parts)).Length = 0 Then
            RecordExists = ManifestKeyHolder.GetInt(410348) <> 0
        Else
            RecordExists = ManifestKeyHolder.GetInt(410352) <> 0
        End If
    End Function

    ''' <summary>
    ''' Works like RecordExists, but with a different name fragment and an extra clause on
    ''' _filterText, so the same name can give different results as _filterText changes.
    ''' </summary>
    Private Function ScopedRecordExists(ByVal Hyp_Name As String) As Boolean
        Dim dt As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(27673))
        Dim parts As String() = New String(ManifestKeyHolder.GetInt(410356) - 1) {}
        parts(ManifestKeyHolder.GetInt(410360)) = ManifestDataHolder.GetString2(27712)
        parts(ManifestKeyHolder.GetInt(410364)) = SessionState.ToStr(_reportCode)
        parts(ManifestKeyHolder.GetInt(410368)) = ManifestDataHolder.GetString2(496486)
        parts(ManifestKeyHolder.GetInt(410372)) = SessionState.ToStr(Hyp_Name)
        parts(ManifestKeyHolder.GetInt(410376)) = ManifestDataHolder.GetString2(27805)
        parts(ManifestKeyHolder.GetInt(410380)) = SessionState.ToStr(_filterText)
        parts(ManifestKeyHolder.GetInt(410384)) = ManifestDataHolder.GetString2(12688)
        If RowSelector2.Select(dt, ArrayJoiner.JoinValues(parts)).Length = 0 Then
            ScopedRecordExists = ManifestKeyHolder.GetInt(410388) <> 0
        Else
            ScopedRecordExists = ManifestKeyHolder.GetInt(410392) <> 0
        End If
    End Function

    ''' <summary>
    ''' Works like RecordExists, but with the middle fragment used by the sheet-key commands in
    ''' SyncRemoteData.
    ''' </summary>
    Private Function ItemRecordExists(ByVal Ref_Name As String) As Boolean
        Dim dt As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(27673))
        Dim parts As String() = New String(ManifestKeyHolder.GetInt(410396) - 1) {}
        parts(ManifestKeyHolder.GetInt(410400)) = ManifestDataHolder.GetString2(27712)
        parts(ManifestKeyHolder.GetInt(410404)) = SessionState.ToStr(_reportCode)
        parts(ManifestKeyHolder.GetInt(410408)) = ManifestDataHolder.GetString2(27772)
        parts(ManifestKeyHolder.GetInt(410412)) = SessionState.ToStr(Ref_Name)
        parts(ManifestKeyHolder.GetInt(410416)) = ManifestDataHolder.GetString2(12688)
        If RowSelector2.Select(dt, ArrayJoiner.JoinValues(parts)).Length = 0 Then
            ItemRecordExists = ManifestKeyHolder.GetInt(410420) <> 0
        Else
            ItemRecordExists = ManifestKeyHolder.GetInt(410424) <> 0
        End If
    End Function


    ''' <summary>
    ''' Builds the displayed child nodes of ParentId, recursing through each child, and adds every
    ''' built node to both the returned list and _allNodes2. First it descends while the query
    ''' returns the manifest count of rows and the first row's field equals the manifest constant.
    ''' If nothing is built, it takes a fallback parent from _formulaItems at Order plus an offset.
    ''' That fallback is built once, with no second fallback.
    ''' </summary>
    Private Function IsDisplayable(ByVal element As ElementNode, ByVal ParentId As Integer, ByVal Order As Integer) As List(Of ElementNode)
        Dim NodeList As List(Of ElementNode) = NodeListFactory.Create()
        Dim dr_ChildNode As DataRow()

        While True
            dr_ChildNode = RowSelector.SelectRows(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(36402)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26326), IndexBoxer.Box(ParentId)), ManifestDataHolder.GetString2(26335))

            ' The descent stops once the child query no longer returns exactly the manifest row
            ' count.
            If dr_ChildNode.Length <> ManifestKeyHolder.GetInt(410428) Then
                Exit While
            End If
            ' The descent also stops when that row's cleaned and formatted field does not equal
            ' the constant. Only rows passing both tests are skipped over as pass-through levels.
            If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr_ChildNode(ManifestKeyHolder.GetInt(410432)), ManifestDataHolder.GetString2(361178))))) <> ManifestKeyHolder.GetConstant(410436) Then
                Exit While
            End If
            ' The next query uses this child's id, so the loop walks down a chain of single
            ' children until a level fails either test.
            ParentId = IntConverter.ToInteger(RowFieldReader.GetColumnValue(dr_ChildNode(ManifestKeyHolder.GetInt(410444)), ManifestDataHolder.GetString2(26016)))
        End While

        For i As Integer = ManifestKeyHolder.GetInt(410452) To dr_ChildNode.Length - ManifestKeyHolder.GetInt(410448) Step ManifestKeyHolder.GetInt(410460)
            Dim _ElementNode As New ElementNode

            ' A child with no matching local record gets no node, no recursion and no entry in
            ' _allNodes2. Its whole subtree is dropped.
            _ElementNode.Display = RecordExists(StringConverter.ToText(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(21130))))

            If _ElementNode.Display Then
                _ElementNode.ElementName = StringConverter.ToText(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(21130)))
                ' DisplayName is the normalised element name with one manifest fragment replaced
                ' by an empty string. LoadChildNodes sets no DisplayName.
                _ElementNode.DisplayName = StringReplacer.Replace(TextConverter.Normalize(_ElementNode.ElementName), ManifestDataHolder.GetString2(28034), "")
                _ElementNode.LabelName = StringConverter.ToText(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(27604)))
                _ElementNode.IsAbstract = BoolCaster.ToBoolean(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(128456)))))
                _ElementNode.Id = IntConverter.ToInteger(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(26016)))
                ' Order on the node is the row's index in the query result, not the Order
                ' parameter, which only drives the _formulaItems fallback.
                _ElementNode.Order = i

                ' Each level is indented by the manifest amount beyond its parent, so depth d gets
                ' d times that amount over the root's indent.
                _ElementNode.Indent = element.Indent + ManifestKeyHolder.GetInt(410456)

                ' The path is the parent's path, the child's name and a trailing separator. With
                ' separator s, a parent path "Xs" and a child "Y" give "XsYs", so every path ends
                ' with s.
                _ElementNode.FullPath = StringConverter.ToText(StringJoiner.Join(StringJoiner.Join(element.FullPath, RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(21130))), ManifestDataHolder.GetString2(12799)))
                _ElementNode.FullPathLabels = FilterBuilder3.BuildFilter(element.FullPathLabels, _ElementNode.LabelName, ManifestDataHolder.GetString2(12799))
                ' The child recursion passes the same Order, so a fallback at the next level
                ' starts from the same _formulaItems position.
                _ElementNode.ChildNodes = IsDisplayable(_ElementNode, _ElementNode.Id, Order)
                _ElementNode.TagWeight = IntConverter.ToInteger(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(219702)))
                _ElementNode.ParentNode = element
                NodeAdder.AddNode(NodeList, _ElementNode)
                NodeAdder.AddNode(_allNodes2, _ElementNode)
            End If
        Next
' Reached only after the child loop. Runs when no child was built and Order is still below the
' _formulaItems count minus the manifest margin.
WhileCheck:
        If NodeCollectionCounter.CountOf(NodeList) = ManifestKeyHolder.GetInt(410464) And Order < ListCounter.Count(_formulaItems) - ManifestKeyHolder.GetInt(410468) Then

            ' The fallback parent id is read from _formulaItems at Order plus the offset.
            ParentId = IntConverter.ToInteger(IndexedItemReader.ItemAt(_formulaItems, Order + ManifestKeyHolder.GetInt(410472)))

Check:
            dr_ChildNode = RowSelector.SelectRows(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(36402)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26326), IndexBoxer.Box(ParentId)), ManifestDataHolder.GetString2(26335))

            ' An empty result moves Order forward and retests the guard, so the search walks
            ' forward through _formulaItems until the guard stops it.
            If dr_ChildNode.Length = 0 Then
                Order = Order + ManifestKeyHolder.GetInt(410476)
                GoTo WhileCheck

            ElseIf dr_ChildNode.Length = ManifestKeyHolder.GetInt(410480) AndAlso NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr_ChildNode(ManifestKeyHolder.GetInt(410484)), ManifestDataHolder.GetString2(361178))))) = ManifestKeyHolder.GetConstant(410488) Then
                ParentId = IntConverter.ToInteger(RowFieldReader.GetColumnValue(dr_ChildNode(ManifestKeyHolder.GetInt(410496)), ManifestDataHolder.GetString2(26016)))
                GoTo Check
            Else

                ' Fallback children are built as above. Their own recursion gets Order plus an
                ' offset, so deeper fallbacks start after this formula item.
                For i As Integer = ManifestKeyHolder.GetInt(410504) To dr_ChildNode.Length - ManifestKeyHolder.GetInt(410500) Step ManifestKeyHolder.GetInt(410516)

                    Dim _NewElementNode As New ElementNode

                    _NewElementNode.Display = RecordExists(StringConverter.ToText(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(21130))))

                    If _NewElementNode.Display Then
                        _NewElementNode.ElementName = StringConverter.ToText(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(21130)))
                        _NewElementNode.DisplayName = StringReplacer.Replace(TextConverter.Normalize(_NewElementNode.ElementName), ManifestDataHolder.GetString2(28034), "")
                        _NewElementNode.LabelName = StringConverter.ToText(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(27604)))

                        _NewElementNode.Id = IntConverter.ToInteger(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(26016)))
                        _NewElementNode.Order = i

                        _NewElementNode.Indent = element.Indent + ManifestKeyHolder.GetInt(410508)

                        _NewElementNode.FullPath = StringConverter.ToText(StringJoiner.Join(StringJoiner.Join(element.FullPath, RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(21130))), ManifestDataHolder.GetString2(12799)))
                        _NewElementNode.FullPathLabels = FilterBuilder3.BuildFilter(element.FullPathLabels, _NewElementNode.LabelName, ManifestDataHolder.GetString2(12799))
                        _NewElementNode.ChildNodes = IsDisplayable(_NewElementNode, _NewElementNode.Id, Order + ManifestKeyHolder.GetInt(410512))
                        _NewElementNode.TagWeight = IntConverter.ToInteger(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(219702)))
                        _NewElementNode.ParentNode = element
                        NodeAdder.AddNode(NodeList, _NewElementNode)
                        NodeAdder.AddNode(_allNodes2, _NewElementNode)
                    End If
                Next
            End If
        End If
        Return NodeList
    End Function


    ''' <summary>
    ''' Builds direct children like IsDisplayable, with four differences. The descent loop follows
    ''' any single-row result without testing its field. ElementName comes from a late-bound call on
    ''' the name with a fragment and an empty string. DisplayName is not set. These nodes are not
    ''' added to _allNodes2. Their own children come from IsDisplayable, so only deeper levels reach
    ''' _allNodes2.
    ''' </summary>
    Private Function LoadChildNodes(ByVal element As ElementNode, ByVal ParentId As Integer, ByVal Order As Integer) As List(Of ElementNode)
        Dim NodeList As List(Of ElementNode) = NodeListFactory.Create()
        Dim dr_ChildNode As DataRow()

        While True
            dr_ChildNode = RowSelector.SelectRows(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(36402)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26326), IndexBoxer.Box(ParentId)), ManifestDataHolder.GetString2(26335))

            If dr_ChildNode.Length <> ManifestKeyHolder.GetInt(410520) Then
                Exit While
            End If
            ParentId = IntConverter.ToInteger(RowFieldReader.GetColumnValue(dr_ChildNode(ManifestKeyHolder.GetInt(410524)), ManifestDataHolder.GetString2(26016)))
        End While

        For i As Integer = ManifestKeyHolder.GetInt(410532) To dr_ChildNode.Length - ManifestKeyHolder.GetInt(410528) Step ManifestKeyHolder.GetInt(410552)
            Dim _ElementNode As New ElementNode

            _ElementNode.Display = RecordExists(StringConverter.ToText(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(21130))))

            If _ElementNode.Display Then
                Dim nameArguments As Object() = New Object(ManifestKeyHolder.GetInt(410536) - 1) {}
                nameArguments(ManifestKeyHolder.GetInt(410540)) = ManifestDataHolder.GetString2(28034)
                nameArguments(ManifestKeyHolder.GetInt(410544)) = ""
                _ElementNode.ElementName = StringConverter.ToText(MemberInvoker2.InvokeSheetMember(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(21130)), Nothing, ManifestDataHolder.GetString2(76585), nameArguments, Nothing, Nothing, Nothing))
                _ElementNode.LabelName = StringConverter.ToText(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(27604)))
                _ElementNode.IsAbstract = BoolCaster.ToBoolean(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(128456)))))
                _ElementNode.Id = IntConverter.ToInteger(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(26016)))
                _ElementNode.Order = i

                _ElementNode.Indent = element.Indent + ManifestKeyHolder.GetInt(410548)

                _ElementNode.FullPath = StringConverter.ToText(StringJoiner.Join(StringJoiner.Join(element.FullPath, RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(21130))), ManifestDataHolder.GetString2(12799)))
                _ElementNode.FullPathLabels = FilterBuilder3.BuildFilter(element.FullPathLabels, _ElementNode.LabelName, ManifestDataHolder.GetString2(12799))
                _ElementNode.ChildNodes = IsDisplayable(_ElementNode, _ElementNode.Id, Order)
                _ElementNode.TagWeight = IntConverter.ToInteger(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(219702)))
                _ElementNode.ParentNode = element
                NodeAdder.AddNode(NodeList, _ElementNode)
            End If
        Next
WhileCheck:
        If NodeCollectionCounter.CountOf(NodeList) = ManifestKeyHolder.GetInt(410556) And Order < ListCounter.Count(_formulaItems) - ManifestKeyHolder.GetInt(410560) Then

            ParentId = IntConverter.ToInteger(IndexedItemReader.ItemAt(_formulaItems, Order + ManifestKeyHolder.GetInt(410564)))

Check:
            dr_ChildNode = RowSelector.SelectRows(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(36402)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26326), IndexBoxer.Box(ParentId)), ManifestDataHolder.GetString2(26335))

            If dr_ChildNode.Length = 0 Then
                Order = Order + ManifestKeyHolder.GetInt(410568)
                GoTo WhileCheck

            ElseIf dr_ChildNode.Length = ManifestKeyHolder.GetInt(410572) Then
                ParentId = IntConverter.ToInteger(RowFieldReader.GetColumnValue(dr_ChildNode(ManifestKeyHolder.GetInt(410576)), ManifestDataHolder.GetString2(26016)))
                GoTo Check
            Else

                For i As Integer = ManifestKeyHolder.GetInt(410584) To dr_ChildNode.Length - ManifestKeyHolder.GetInt(410580) Step ManifestKeyHolder.GetInt(410608)

                    Dim _NewElementNode As New ElementNode

                    _NewElementNode.Display = RecordExists(StringConverter.ToText(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(21130))))

                    If _NewElementNode.Display Then
                        Dim nameArguments As Object() = New Object(ManifestKeyHolder.GetInt(410588) - 1) {}
                        nameArguments(ManifestKeyHolder.GetInt(410592)) = ManifestDataHolder.GetString2(28034)
                        nameArguments(ManifestKeyHolder.GetInt(410596)) = ""
                        _NewElementNode.ElementName = StringConverter.ToText(MemberInvoker2.InvokeSheetMember(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(21130)), Nothing, ManifestDataHolder.GetString2(76585), nameArguments, Nothing, Nothing, Nothing))
                        _NewElementNode.LabelName = StringConverter.ToText(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(27604)))
                        _NewElementNode.IsAbstract = BoolCaster.ToBoolean(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(128456)))))
                        _NewElementNode.Id = IntConverter.ToInteger(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(26016)))
                        _NewElementNode.Order = i

                        _NewElementNode.Indent = element.Indent + ManifestKeyHolder.GetInt(410600)

                        _NewElementNode.FullPath = StringConverter.ToText(StringJoiner.Join(StringJoiner.Join(element.FullPath, RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(21130))), ManifestDataHolder.GetString2(12799)))
                        _NewElementNode.FullPathLabels = FilterBuilder3.BuildFilter(element.FullPathLabels, _NewElementNode.LabelName, ManifestDataHolder.GetString2(12799))
                        _NewElementNode.ChildNodes = IsDisplayable(_NewElementNode, _NewElementNode.Id, Order + ManifestKeyHolder.GetInt(410604))
                        _NewElementNode.TagWeight = IntConverter.ToInteger(RowFieldReader.GetColumnValue(dr_ChildNode(i), ManifestDataHolder.GetString2(219702)))
                        _NewElementNode.ParentNode = element
                        NodeAdder.AddNode(NodeList, _NewElementNode)
                    End If
                Next
            End If
        End If
        Return NodeList
    End Function


    ''' <summary>
    ''' Stores the report settings remotely with two parameterised updates on one command object,
    ''' and closes the connection at the end. The second update, which adds _viewMode, runs only if
    ''' the first leaves LastMessage empty. There is no exception handler, so failures go to the
    ''' caller.
    ''' </summary>
    Private Sub SaveYearSettings()
        _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(AppSettings.ReportFileName, AppSettings.InputFile), AppPaths2.GetServerName(), ManifestKeyHolder.GetInt(410688))

        ' OleDb parameters are bound by position, not by name, so the order of these Add calls
        ' must match the placeholder order in each query text.
        Dim OleCmd As OleDbCommand
        OleCmd = CommandFactory.Create()

        Dim oleparameter As OleDbParameter
        oleparameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(OleCmd), ManifestDataHolder.GetString2(28398), ManifestDataHolder.GetString2(4552))

        Dim oleDateparameter As OleDbParameter
        oleDateparameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(OleCmd), ManifestDataHolder.GetString2(28459), ManifestDataHolder.GetString2(4552))

        Dim OleEleparameter As OleDbParameter
        OleEleparameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(OleCmd), ManifestDataHolder.GetString2(28377), _reportCode)

        Dim OleLabeparameter As OleDbParameter
        OleLabeparameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(OleCmd), ManifestDataHolder.GetString2(28440), ManifestDataHolder.GetString2(4552))

        Dim Qur As String
        Qur = ManifestDataHolder.GetString2(496774)

        Dim retvalueDateupdate As Integer = IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, Qur, AppSettings.LastMessage, SessionState.ToParameterArray(OleCmd)))
        ' Any message left in LastMessage after the first update is shown and stops the year
        ' update.
        If App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(410692) <> 0) <> 0 Then
            Dim result As MsgBoxResult = MessageBoxHelper.Show(AppSettings.LastMessage, CType(ManifestKeyHolder.GetInt(410696), MsgBoxStyle), Nothing)
        Else
            Dim OleYearparameter As OleDbParameter
            ' The view-mode parameter is added last. The second query therefore sees five
            ' parameters in order, while the first ran with only the first four.
            OleYearparameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(OleCmd), ManifestDataHolder.GetString2(467101), _viewMode)
            Qur = ManifestDataHolder.GetString2(497038)
            Dim retvalueYearupdate As Integer = IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, Qur, AppSettings.LastMessage, SessionState.ToParameterArray(OleCmd)))
            If App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(410700) <> 0) <> 0 Then
                Dim result As MsgBoxResult = MessageBoxHelper.Show(AppSettings.LastMessage, CType(ManifestKeyHolder.GetInt(410704), MsgBoxStyle), Nothing)
            End If
        End If
        ' The connection is closed on both the message path and the success path.
        _remoteServer.CloseConnections(AppSettings.ReportSubtitle)
    End Sub

    ''' <summary>
    ''' Reads one stored number for the report code from the local ImportData detail table, or
    ''' returns the manifest default when the row count is not above the threshold.
    ''' </summary>
    Private Function ReadStoredValue() As Integer
        Dim DrEle As DataRow()
        DrEle = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), ManifestDataHolder.GetString2(27673)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(27712), SessionState.ToStr(_reportCode), ManifestDataHolder.GetString2(497320)))
        If DrEle.Length > ManifestKeyHolder.GetInt(410708) Then
            ' The field is cleaned, formatted and converted, then Fix truncates toward zero before
            ' CInt. For example, 3.7 gives 3 and -3.7 gives -3, whereas CInt alone would round 3.7
            ' up to 4.
            ReadStoredValue = CInt(Fix(IntegerConverter.ToNumber(NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(DrEle(ManifestKeyHolder.GetInt(410712)), ManifestDataHolder.GetString2(19812))))))))
        Else
            ReadStoredValue = ManifestKeyHolder.GetInt(410716)
        End If
    End Function

#End Region

End Class
