' Drives part of a docked ReoGrid report form. It opens a related report or info dialog, fills
' ComboBox2 from remote data, loads report data sets for the chosen item and year, writes rows
' back through a parameterised OLE DB command, exports the grid to a file, and builds lookup
' tables of string lists keyed by report codes. Queries go through _remoteServer, and every method
' that queries calls InitialiseConn before its GetDataSet or non-query calls. Whether AmountText
' is empty picks between two combo modes, and LoadComboItems, LoadReportData and OpenReportOrInfo
' each branch on it. Option Compare Text makes this file's string =, <> and Select Case
' comparisons case-insensitive.
Option Compare Text

Imports System.Data.OleDb
Imports App
Imports unvell.ReoGrid

Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' With AmountText set, a new ReoGridForm is filled through AddTables and docked in the main
    ''' panel. With it empty, a modal info dialog is shown for CurrentRemark and OperatorId. Either
    ''' way ComboBox2 is rebuilt afterwards.
    ''' </summary>
    Private Sub OpenReportOrInfo(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_DinDetails.Click

        If StringConverter2.AsString(AmountText) <> "" Then
            Dim frm As New ReoGridForm
            frm.WindowState = CType(ManifestKeyHolder.GetInt(417208), FormWindowState)
            frm.AddTables(_fieldIndex, AmountText, ManifestKeyHolder.GetInt(417212), "")
            frm.Show(FormRegistry.MdiForm.DockPanel1)
        Else
            Dim SNG As New frm_HybridInfo
            SNG.Label1.Text = ManifestDataHolder.GetString2(514121) & CurrentRemark
            SNG.Sendoption(Nothing, CurrentRemark, OperatorId)
            ' ShowDialog blocks, so the combo reload below runs only after the user closes the
            ' info dialog.
            Dim result As DialogResult = SNG.ShowDialog()
        End If

        ' An empty mode string makes LoadComboItems query AppSettings.Connection as it stands,
        ' without swapping the Original segment for the Current one.
        Dim hd As String = ""
        LoadComboItems(hd)

    End Sub

    ''' <summary>
    ''' Returns one of two configured flags depending on whether the normalized text matches a
    ''' detail pattern. It tests for any of four substrings or equality with a fifth normalized key.
    ''' Because Or is used rather than OrElse, all five tests run and st is normalized five times
    ''' even after a match.
    ''' </summary>
    Private Function IsDetailCode(ByVal st As String) As Boolean

        If StringMatcher.Contains(TextNormalizer.Normalize(st), ManifestDataHolder.GetString2(339514)) _
            Or StringMatcher.Contains(TextNormalizer.Normalize(st), ManifestDataHolder.GetString2(339549)) _
            Or StringMatcher.Contains(TextNormalizer.Normalize(st), ManifestDataHolder.GetString2(339580)) _
            Or StringMatcher.Contains(TextNormalizer.Normalize(st), ManifestDataHolder.GetString2(339619)) _
            Or StringConverter2.AsString(TextNormalizer.Normalize(st)) = TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(339680)) Then
            Return ManifestKeyHolder.GetInt(417224) <> 0
        Else
            Return ManifestKeyHolder.GetInt(417228) <> 0
        End If
    End Function

    ''' <summary>
    ''' Works like IsDetailCode but with four substring tests and no equality test. A match returns
    ''' the first configured flag; anything else returns the second.
    ''' </summary>
    Private Function IsCodeAllowed(ByVal st As String) As Boolean
        If StringMatcher.Contains(TextNormalizer.Normalize(st), ManifestDataHolder.GetString2(339862)) _
            Or StringMatcher.Contains(TextNormalizer.Normalize(st), ManifestDataHolder.GetString2(339891)) _
            Or StringMatcher.Contains(TextNormalizer.Normalize(st), ManifestDataHolder.GetString2(339922)) _
            Or StringMatcher.Contains(TextNormalizer.Normalize(st), ManifestDataHolder.GetString2(339949)) Then
            Return ManifestKeyHolder.GetInt(417232) <> 0
        Else
            Return ManifestKeyHolder.GetInt(417236) <> 0
        End If
    End Function

    ''' <summary>
    ''' Rebuilds ComboBox2 in one of two modes and then tries to restore the previous selection. If
    ''' AmountText is non-empty, items and a parallel ItemData list are appended from one query. If
    ''' it is empty, the combo is bound to a two-column DataTable built from another query. Any
    ''' exception is shown to the user rather than rethrown, and the combo may be left cleared.
    ''' </summary>
    Private Sub LoadComboItems(Optional ByRef cmode As String = "")
        Try
            ' The selected value is read before the combo is unbound and cleared, because
            ' afterwards it is gone; it is used at the end to reselect the same entry.
            Dim HeadSg As Object = ComboSelectionReader.GetSelectedValue(ComboBox2)
            ' Unbinding, clearing Items and clearing ItemData together leave both modes starting
            ' from an empty, unbound control.
            DataSourceSetter.SetDataSource(ComboBox2, Nothing)
            ComboItemsClearer.ClearItems(ComboItemsProvider.GetItems(ComboBox2))
            ListClearer.ClearItems(ComboBox2.ItemData)
            If StringConverter2.AsString(AmountText) <> "" Then
                ' _Target keeps its default unless _reportCode matches one of six codes. Three of
                ' those codes share the same target. Under Option Compare Text the case labels
                ' match regardless of letter case.
                Dim _Target As String = ManifestDataHolder.GetString2(128631)
                Dim WDO As DataSet
                Select Case _reportCode
                    Case ManifestDataHolder.GetString2(336834)

                        _Target = ManifestDataHolder.GetString2(514152)

                    Case ManifestDataHolder.GetString2(514185)

                        _Target = ManifestDataHolder.GetString2(514152)

                    Case ManifestDataHolder.GetString2(514270)

                        _Target = ManifestDataHolder.GetString2(514152)

                    Case ManifestDataHolder.GetString2(514408)

                        _Target = ManifestDataHolder.GetString2(514630)

                    Case ManifestDataHolder.GetString2(491686)

                        _Target = ManifestDataHolder.GetString2(514699)

                    Case ManifestDataHolder.GetString2(307034)

                        _Target = ManifestDataHolder.GetString2(514814)
                End Select
                WDO = New DataSet()
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetBasePath(), ManifestKeyHolder.GetInt(417268))
                _remoteServer.GetDataSet(AppSettings.Connection, ManifestDataHolder.GetString2(514851) & SessionState.ToStr(AmountText) & ManifestDataHolder.GetString2(56806) & CurrentRound.ToString(), AppSettings.ConnectionStatus, WDO, ManifestDataHolder.GetString2(13055))
                Dim DataTab As DataTable = WDO.Tables(ManifestDataHolder.GetString2(13055))
                ' DataTable.Select takes a filter built from OperatorId and the escaped _Target,
                ' plus a sort expression, so rows arrive in sorted order before being appended.
                Dim Rws() As DataRow = DataTab.Select(ManifestDataHolder.GetString2(494840) & SessionState.ToStr(OperatorId) & ManifestDataHolder.GetString2(514938) & SessionState.ToSqlText(ManifestDataHolder.GetString2(126228) & _Target) & ManifestDataHolder.GetString2(12688), ManifestDataHolder.GetString2(27591))
                For Each Rw As DataRow In Rws
                    ' Items and ItemData are appended in the same pass, so index i in one list
                    ' matches index i in the other. LoadReportData depends on this when it derives
                    ' ComboValue from SelectedIndex in this mode.
                    Dim Ind As Integer = CodeIndexer.AddItem(ComboItemsProvider.GetItems(ComboBox2), SessionState.Clean(Rw(ManifestDataHolder.GetString2(21383))))
                    Dim Ind1 As Integer = ListIndexer.AddItem(ComboBox2.ItemData, Rw(ManifestDataHolder.GetString2(26016)))
                Next

            Else
                Dim DsTab As DataSet = New DataSet()
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetBasePath(), ManifestKeyHolder.GetInt(417304))
                Dim ObjectPth As String = ""

                ' Any non-empty mode, such as the one LoadReportData passes, queries the
                ' connection with the delimited Original segment replaced by the delimited Current
                ' segment.
                If cmode = "" Then

                    ObjectPth = AppSettings.Connection

                Else

                    ObjectPth = StringReplacer.Replace(AppSettings.Connection, ManifestDataHolder.GetString2(80682) & AppSettings.Original & ManifestDataHolder.GetString2(43345), ManifestDataHolder.GetString2(80682) & AppSettings.Current & ManifestDataHolder.GetString2(43345))

                End If

                _remoteServer.GetDataSet(ObjectPth, ManifestDataHolder.GetString2(514989) & SessionState.ToStr(CurrentRemark) & ManifestDataHolder.GetString2(12688), AppSettings.ConnectionStatus, DsTab, ManifestDataHolder.GetString2(12130))

                ' Rows are filtered on OperatorId and sorted before the table is built, so the
                ' bound list keeps that order.
                Dim Rws() As DataRow = DsTab.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(494840) & SessionState.ToStr(OperatorId) & ManifestDataHolder.GetString2(515131), ManifestDataHolder.GetString2(149393))

                Dim HdTab As DataTable = New DataTable()

                Dim CodeCol As DataColumn = HdTab.Columns.Add(ManifestDataHolder.GetString2(75992))

                Dim VColCol As DataColumn = HdTab.Columns.Add(ManifestDataHolder.GetString2(25774))

                Dim PstTem As Integer = ManifestKeyHolder.GetInt(417312)

                ' The table is bound only when the row count exceeds a configured threshold.
                ' Otherwise ComboBox2 stays empty and unbound, which LoadReportData detects
                ' through its zero item count.
                If Rws.Length > ManifestKeyHolder.GetInt(417316) Then

                    For Each Rw As DataRow In Rws

                        Dim Prf As String = SessionState.Clean(Rw(ManifestDataHolder.GetString2(135666)))

                        Dim V() As Char = New Char() {ChrW(ManifestKeyHolder.GetInt(417332))}

                        ' Prf has the configured character trimmed from it and is converted to
                        ' Integer. CInt rounds fractional values, and non-numeric text throws into
                        ' the Catch below, leaving the combo unbound.
                        PstTem = CInt(NumberConverter.Format(CharTrimmer.TrimChars(Prf, V)))

                        Dim Dr As DataRow = HdTab.Rows.Add(SessionState.Clean(PstTem), SessionState.Clean(Rw(ManifestDataHolder.GetString2(21383))))

                    Next

                    ' ComboBox2_SelectedIndexChanged does nothing while this flag is True. The
                    ' flag is assigned here before binding and again after selecting the index,
                    ' which decides whether binding and selection trigger RefreshView.
                    _isLoadingCombo = ManifestKeyHolder.GetInt(417352) <> 0

                    DataSourceSetter.SetDataSource(ComboBox2, HdTab)

                    DisplayMemberSetter.SetDisplayMember(ComboBox2, ManifestDataHolder.GetString2(25774))

                    ValueMemberSetter.SetValueMember(ComboBox2, ManifestDataHolder.GetString2(75992))

                    ComboIndexSelector.SetSelectedIndex(ComboBox2, ManifestKeyHolder.GetInt(417356))

                    _isLoadingCombo = ManifestKeyHolder.GetInt(417360) <> 0

                End If

            End If

            ' Reselection is only attempted when a previous value existed and the combo is bound
            ' to a DataTable. That means only the table mode, since the item mode leaves
            ' DataSource unset.
            If Not HeadSg Is Nothing AndAlso TypeOf DataSourceReader.GetDataSource(ComboBox2) Is DataTable Then

                ' The old value is concatenated straight into the Select filter, so a value
                ' containing the filter's quote characters would make Select throw into the Catch.
                Dim dr() As DataRow = DirectCast(DataSourceReader.GetDataSource(ComboBox2), DataTable).Select(ManifestDataHolder.GetString2(515198) & CStr(HeadSg) & ManifestDataHolder.GetString2(12688))

                ' CallByName reads a property of the matched row array by late binding, and
                ' ResultChecker compares it against configured values. The old value is only set
                ' back when that check passes.
                If ResultChecker.CheckResult(CallByName(dr, ManifestDataHolder.GetString2(124805), CallType.Get), ManifestKeyHolder.GetInt(417368), ManifestKeyHolder.GetInt(417372) <> 0) Then

                    ComboSelectionSetter.SetSelectedValue(ComboBox2, HeadSg)

                End If
            End If

        Catch ex As Exception

            SessionState.ShowError(ManifestDataHolder.GetString2(515211) & ExceptionFormatter.FormatMessage(ex))

        End Try
    End Sub

    ''' <summary>
    ''' Skips all work while LoadComboItems holds _isLoadingCombo. Otherwise it redraws the view,
    ''' and it also refreshes the summary when AppSettings.EmptyText is an empty string.
    ''' </summary>
    Public Sub ComboBox2_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

        If Not _isLoadingCombo Then

            RefreshView()

            If AppSettings.EmptyText = "" Then

                RefreshSummary()

            End If

        End If
    End Sub

    ''' <summary>
    ''' Moves the current cell rather than freezing anything. It passes _currentRow2 and the
    ''' selection's start row, shifted by a configured offset, to SelectCell on the current
    ''' worksheet.
    ''' </summary>
    Private Sub MoveToNextColumn(ByVal sender As Object, ByVal e As System.EventArgs) Handles FreezeColumnsToolStripMenuItem.Click

        Dim objsheet As Worksheet = ReoGridControl1.CurrentWorksheet

        Dim col As Integer = _currentRow2

        Dim selRange As RangePosition = SheetSelectionRangeReader.GetSelection(ReoGridControl1.CurrentWorksheet)

        Dim startPos As CellPosition = RangeStartPositionGetter.GetStartPos(selRange)

        GridCellSelector.SelectCell(objsheet, col, GridPositionReader.GetRow(startPos) + ManifestKeyHolder.GetInt(417380))

    End Sub

    Private Sub RefreshLoadButton()
        ' The middle number is Current, read as a number, minus a configured constant. For a
        ' Current of 10 and a constant of 2 the label reads prefix, 8, separator, 10;
        ' Double.ToString prints 8.0 as "8".
        Dim prevYear As Double = NumberConverter.Format(AppSettings.Current) - ManifestKeyHolder.GetConstant(417384)
        btn_Load.Text = ManifestDataHolder.GetString2(128840) & prevYear.ToString() & ManifestDataHolder.GetString2(6934) & AppSettings.Current
        btn_Load.Visible = ManifestKeyHolder.GetInt(417392) <> 0
    End Sub

    ''' <summary>
    ''' Reconnects against the Current-segment version of ConnectionString plus CompanyId, then
    ''' fills _dataSet for either the report code or the selected combo entry. rMode decides whether
    ''' _dataTable is also reloaded. Errors are shown and not rethrown.
    ''' </summary>
    Private Sub LoadReportData(ByVal rMode As Integer)
        Try
            Dim _Con As String = ""
            Dim ObjectPth As String = StringReplacer.Replace(AppSettings.ConnectionString, ManifestDataHolder.GetString2(80682) & AppSettings.Original & ManifestDataHolder.GetString2(43345), ManifestDataHolder.GetString2(80682) & AppSettings.Current & ManifestDataHolder.GetString2(43345))
            ' _Con starts empty, is passed to InitialiseConn, and is then used as the connection
            ' for every later query in this method.
            _remoteServer.InitialiseConn(_Con, ObjectPth & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetBasePath(), ManifestKeyHolder.GetInt(417396))
            ' ConfirmAndReload passes the integer value of a DialogResult here, so rMode is
            ' compared against a configured integer, not a button.
            If rMode = ManifestKeyHolder.GetInt(417400) Then
                DisplayMode = ManifestKeyHolder.GetInt(417404)
                _dataTable = New DataTable()
                ' The DataTable created on the line above is replaced by the returned table at
                ' once; only the returned one is kept.
                _dataTable = _remoteServer.GetDataTableNew1(_Con, ManifestDataHolder.GetString2(139751) & TextConverter.Normalize(AppSettings.Current), AppSettings.ConnectionStatus)
            End If

            ' Clearing _dataSet first means that if the query below throws, _dataSet stays Nothing
            ' instead of holding data from an earlier load.
            _dataSet = Nothing
            If _viewMode = ManifestKeyHolder.GetInt(417408) Then
                ' IIf always evaluates both the ElapsedSeconds and Current arguments and returns
                ' Object, which is why the whole query is wrapped in CStr. The first branch is
                ' used when cmb_Year's selected index equals a configured index.
                _remoteServer.GetDataSet(_Con, CStr(ManifestDataHolder.GetString2(494728) & SessionState.ToStr(_reportCode) & ManifestDataHolder.GetString2(42244) & IIf(ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = ManifestKeyHolder.GetInt(417412), AppSettings.ElapsedSeconds, TextConverter.Normalize(AppSettings.Current))), AppSettings.ConnectionStatus, _dataSet, ManifestDataHolder.GetString2(19943))
            Else
                If StringConverter2.AsString(AmountText) <> "" Then
                    ' In item mode the code comes from the position in the list plus a configured
                    ' constant. For example, index 2 with a constant of 1 gives 3. With nothing
                    ' selected, SelectedIndex is -1.
                    ComboValue = CInt(DoubleConverter.ToDouble(ComboSelectedIndexReader.GetSelectedIndex(ComboBox2)) + ManifestKeyHolder.GetConstant(417420))
                Else
                    ' In table mode SelectedValue is the first column of the bound table, which
                    ' LoadComboItems filled with the trimmed integer codes.
                    ComboValue = CInt(DoubleConverter.ToDouble(ComboSelectionReader.GetSelectedValue(ComboBox2)))
                End If

                _remoteServer.GetDataSet(_Con, CStr(ManifestDataHolder.GetString2(494909) & ComboValue.ToString() & ManifestDataHolder.GetString2(494984) & SessionState.ToStr(ReferenceCode) & ManifestDataHolder.GetString2(230771) & IIf(ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = ManifestKeyHolder.GetInt(417452), AppSettings.ElapsedSeconds, TextConverter.Normalize(AppSettings.Current))), AppSettings.ConnectionStatus, _dataSet, ManifestDataHolder.GetString2(19943))

                IsInitialised = ManifestKeyHolder.GetInt(417456) <> 0

                ' An empty table-mode combo is rebuilt using a non-empty mode string, so the
                ' Current-segment connection is used, and then InsertComboItems runs. Item mode is
                ' never refilled here.
                If ItemCountReader.GetCount(ComboItemsProvider.GetItems(ComboBox2)) = 0 Then
                    If StringConverter2.AsString(AmountText) = "" Then
                        Dim hd As String = ManifestDataHolder.GetString2(515246)
                        LoadComboItems(hd)
                        InsertComboItems()
                    End If
                End If
            End If

        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(515271) & ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Syncs remote data, then may ask for confirmation while AppSettings.ConfirmClose is set. One
    ''' answer reassigns ConfirmClose and stops. A second question's answer either stops or is
    ''' passed on to LoadReportData as rMode. The redraw runs with _isDesignMode assigned around it.
    ''' </summary>
    Private Sub ConfirmAndReload(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            SyncRemoteData2()

            If AppSettings.ConfirmClose Then
                ' MessageBoxButtons, MessageBoxIcon and the expected answer all come from
                ' configuration, and the answer is compared as an integer (for example Yes is 6
                ' and No is 7).
                If CInt(MessageBox.Show(ManifestDataHolder.GetString2(515326) & _reportCode, ManifestDataHolder.GetString2(349541), CType(ManifestKeyHolder.GetInt(417464), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(417468), MessageBoxIcon))) = ManifestKeyHolder.GetInt(417472) Then
                    AppSettings.ConfirmClose = ManifestKeyHolder.GetInt(417476) <> 0
                    Exit Sub
                End If
            End If

            Dim Result As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(515407), ManifestDataHolder.GetString2(38960), CType(ManifestKeyHolder.GetInt(417480), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(417484), MessageBoxIcon))

            If CInt(Result) = ManifestKeyHolder.GetInt(417488) Then Exit Sub

            ' The dialog's answer is reused as the load mode, so LoadReportData reloads _dataTable
            ' only when that integer matches its configured value.
            LoadReportData(CInt(Result))

            _isDesignMode = ManifestKeyHolder.GetInt(417492) <> 0

            RefreshView()

            _isDesignMode = ManifestKeyHolder.GetInt(417496) <> 0
        Catch ex As Exception
            _isDesignMode = ManifestKeyHolder.GetInt(417496) <> 0
            SessionState.ShowError(ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Runs a fixed query against the Current-segment connection. It returns one configured flag
    ''' when the table at a configured index has more rows than a threshold, another otherwise, and
    ''' a third if anything throws, including a missing table.
    ''' </summary>
    Private Function CheckDataExists() As Boolean
        Try
            Dim Conn As String = ""
            Dim DsTab As DataSet = New DataSet()
            Dim ObjectPth As String = StringReplacer.Replace(AppSettings.ConnectionString, ManifestDataHolder.GetString2(80682) & AppSettings.Original & ManifestDataHolder.GetString2(43345), ManifestDataHolder.GetString2(80682) & AppSettings.Current & ManifestDataHolder.GetString2(43345))
            _remoteServer.InitialiseConn(Conn, ObjectPth & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetBasePath(), ManifestKeyHolder.GetInt(417500))
            _remoteServer.GetDataSet(Conn, ManifestDataHolder.GetString2(515543), AppSettings.ConnectionStatus, DsTab, ManifestDataHolder.GetString2(19943))

            If DsTab.Tables(ManifestKeyHolder.GetInt(417504)).Rows.Count > ManifestKeyHolder.GetInt(417508) Then
                Return ManifestKeyHolder.GetInt(417512) <> 0
            End If
            Return ManifestKeyHolder.GetInt(417516) <> 0
        Catch ex As Exception
            Return ManifestKeyHolder.GetInt(417520) <> 0
        End Try
    End Function

    Private Sub SaveRowsToDatabase()
        Try
            ' An empty table exits before any command is built; an exception later in the loop
            ' ends it, so rows after the failing one are not written and the error is shown.
            If _dataTable.Rows.Count = 0 Then Exit Sub
            ' One command object is reused for every row. Its CommandText is set once and it is
            ' never bound to a connection, because only its text and parameters are handed to
            ' _remoteServer.
            Dim myCommand As OleDbCommand = New OleDbCommand()
            myCommand.CommandText = ManifestDataHolder.GetString2(485438)
            For Each Dr As DataRow In _dataTable.Rows
                ' Rows are skipped entirely when _viewMode equals a configured value, and
                ' otherwise only rows whose key has a non-Nothing entry in _cellMap are written.
                If _viewMode <> ManifestKeyHolder.GetInt(417524) Then
                    If _cellMap(CStr(Dr(ManifestDataHolder.GetString2(139965)))) IsNot Nothing Then
                        ' For each row, a string-built non-query using the row key and
                        ' CurrentRound runs first, then the parameterised command runs. This order
                        ' holds for every written row.
                        Dim Iten As Integer = CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, ManifestDataHolder.GetString2(140433) & SessionState.ToStr(SessionState.Clean(Dr(ManifestDataHolder.GetString2(139965)))) & ManifestDataHolder.GetString2(21329) & CStr(CurrentRound), AppSettings.ConnectionStatus, Nothing))

                        ' Clearing first keeps the parameter list at exactly seven per row. OLE DB
                        ' parameters bind by position, not by name, so the order of the
                        ' AddWithValue calls below must match the placeholders in CommandText.
                        myCommand.Parameters.Clear()
                        Dim clm As OleDbParameter = myCommand.Parameters.AddWithValue(ManifestDataHolder.GetString2(37901), SessionState.Clean(Dr(ManifestDataHolder.GetString2(139965))))
                        Dim dgr As OleDbParameter = myCommand.Parameters.AddWithValue(ManifestDataHolder.GetString2(140516), SessionState.Clean(Dr(ManifestDataHolder.GetString2(42269))))
                        Dim dtt As OleDbParameter = myCommand.Parameters.AddWithValue(ManifestDataHolder.GetString2(140543), ParamValueCopier.ConvertValue(CurrentRound))
                        ' This parameter is a fixed configured integer, the same for every row,
                        ' unlike the others, which come from the row or CurrentRound.
                        Dim fmt As OleDbParameter = myCommand.Parameters.AddWithValue(ManifestDataHolder.GetString2(140556), ManifestKeyHolder.GetInt(417528))
                        Dim img As OleDbParameter = myCommand.Parameters.AddWithValue(ManifestDataHolder.GetString2(140573), SessionState.Clean(Dr(ManifestDataHolder.GetString2(140600))))
                        Dim nde As OleDbParameter = myCommand.Parameters.AddWithValue(ManifestDataHolder.GetString2(140625), SessionState.Clean(Dr(ManifestDataHolder.GetString2(140650))))
                        Dim pth As OleDbParameter = myCommand.Parameters.AddWithValue(ManifestDataHolder.GetString2(140673), SessionState.Clean(Dr(ManifestDataHolder.GetString2(42294))))
                        ' SessionState.GetParameters turns the command's parameter collection into
                        ' the form ExecuteNonQueryNew takes, and the command text is sent along
                        ' with it.
                        Dim tan As Object = _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, myCommand.CommandText, AppSettings.ConnectionStatus, SessionState.GetParameters(myCommand))
                    End If
                End If
            Next
        Catch ex As Exception
            SessionState.ShowError(ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Opens the definitions form for EntityId and closes this one. When there are unsaved changes
    ''' the user is asked first. One answer saves with SuppressPrompt assigned around the save call,
    ''' another skips saving, and any other answer keeps this form open.
    ''' </summary>
    Private Sub OnDefinitionsClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Definition.Click
        If HasChanges Then
            Dim msgdia As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(511047), ManifestDataHolder.GetString2(5520), CType(ManifestKeyHolder.GetInt(417532), MessageBoxButtons))
            If CInt(msgdia) = ManifestKeyHolder.GetInt(417536) Then
                SuppressPrompt = ManifestKeyHolder.GetInt(417540) <> 0
                btn_Save_Click(Nothing, Nothing)
                SuppressPrompt = ManifestKeyHolder.GetInt(417544) <> 0
                Dim frm As New frm_Definitions
                frm.SendOption(EntityId)
                frm.Show(FormRegistry.MdiForm.DockPanel1)
                Me.Close()
                Exit Sub
            End If
            If CInt(msgdia) = ManifestKeyHolder.GetInt(417548) Then
                Dim frm As New frm_Definitions
                frm.SendOption(EntityId)
                frm.Show(FormRegistry.MdiForm.DockPanel1)
                Me.Close()
                Exit Sub
            End If
        Else
            Dim frm As New frm_Definitions
            frm.SendOption(EntityId)
            frm.Show(FormRegistry.MdiForm.DockPanel1)
            Me.Close()
        End If
    End Sub

    Private Sub ToggleShowButton(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Shw.Click
        ' Swaps the label between two texts before reapplying the layout. Under Option Compare
        ' Text the match ignores case, and any text other than the first becomes the first.
        If btn_Shw.Text = ManifestDataHolder.GetString2(488272) Then
            btn_Shw.Text = ManifestDataHolder.GetString2(27176)
        Else
            btn_Shw.Text = ManifestDataHolder.GetString2(488272)
        End If
        ApplyCompactLayout()
    End Sub

    ''' <summary>
    ''' Resets the splitter to a configured distance when the container is taller than a threshold
    ''' and its panel is not collapsed. SplitterDistance throws on values the current size cannot
    ''' fit, and the empty Catch discards such errors.
    ''' </summary>
    Private Sub SplitContainerResize(sender As Object, e As EventArgs) Handles SplitContainer2.Resize
        Try

            If SplitContainer2.Height > ManifestKeyHolder.GetInt(417556) Then

                If Not PanelCollapsedReader.IsPanelCollapsed(SplitContainer2) Then

                    SplitContainer2.SplitterDistance = ManifestKeyHolder.GetInt(417560)

                End If

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs in two independent Try blocks. The first replays a mouse-down on each cell in one
    ''' column from the anchor row plus an offset up to _currentRow2 minus an offset, with
    ''' _suppressAutoFill assigned. The second saves the grid through a file dialog and opens the
    ''' saved file.
    ''' </summary>
    Private Sub ExportGrid()
        Try
            _suppressAutoFill = ManifestKeyHolder.GetInt(417564) <> 0
            Dim FirstRow As Integer = RowIndexer2.GetRow(_anchorCell) + ManifestKeyHolder.GetInt(417568)
            For rowindex As Integer = FirstRow To _currentRow2 - ManifestKeyHolder.GetInt(417572) Step ManifestKeyHolder.GetInt(417584)
                ' Each cell is addressed by a column prefix joined to the row number, in A1 style,
                ' and passed to OnCellMouseDown with configured button and click values and empty
                ' points.
                OnCellMouseDown(Nothing, CellMouseArgsFactory.CreateMouseArgs(ReoGridControl1.CurrentWorksheet, ReoGridControl1.CurrentWorksheet.Cells(ManifestDataHolder.GetString2(43469) & rowindex.ToString()), New unvell.ReoGrid.Graphics.Point(), New unvell.ReoGrid.Graphics.Point(), CType(ManifestKeyHolder.GetInt(417576), unvell.ReoGrid.Interaction.MouseButtons), ManifestKeyHolder.GetInt(417580)))
            Next
        Catch ex As Exception
            ' A failure in the replay loop only reassigns the flag; the save block below still
            ' runs.
            _suppressAutoFill = ManifestKeyHolder.GetInt(417588) <> 0
        End Try
        Try
            Dim SaveDlg As SaveFileDialog = New SaveFileDialog()
            SaveDlg.Filter = ManifestDataHolder.GetString2(515638)
            SaveDialogTitleSetter.SetDialogText(SaveDlg, ManifestDataHolder.GetString2(515689))
            Dim Result As DialogResult = SaveDlg.ShowDialog()
            ' The file name is checked rather than the dialog result, so a cancelled dialog with
            ' no name chosen skips the save.
            If SaveDlg.FileName <> "" Then
                With ReoGridControl1
                    ' The current worksheet is renamed before saving, so the saved file carries
                    ' that sheet name instead of the grid's own.
                    SheetNameSetter.SetSheetName(.CurrentWorksheet, ManifestDataHolder.GetString2(36402))
                    .Save(SaveDlg.FileName, CType(ManifestKeyHolder.GetInt(417596), unvell.ReoGrid.IO.FileFormat))
                End With
                Dim Proc As Process = Process.Start(SaveDlg.FileName)
            End If
        Catch ex As Exception
            _suppressAutoFill = ManifestKeyHolder.GetInt(417600) <> 0
        End Try
        ' Reassigned after both blocks so _suppressAutoFill ends in the same state on every path
        ' through this method.
        _suppressAutoFill = ManifestKeyHolder.GetInt(417604) <> 0
    End Sub

    Private Sub OpenHelp(ByVal sender As Object, ByVal e As System.EventArgs)

        SessionState.ShowHelp(ManifestDataHolder.GetString2(515710))

    End Sub

    ''' <summary>
    ''' Although named for refresh, this handles the export button and only runs ExportGrid.
    ''' </summary>
    Private Sub OnRefreshClick(sender As Object, e As EventArgs) Handles btn_Export.Click

        ExportGrid()

    End Sub

    Private Sub OpenExternalLink(sender As Object, e As EventArgs)
        Try
            ' Starts a file under the application base path; any failure is discarded silently.
            Dim Proc As Process = Process.Start(AppPaths2.GetBasePath() & ManifestDataHolder.GetString2(136727))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Replaces _detailTable3 with a one-entry Hashtable whose value is a two-string list.
    ''' _detailItems keeps referring to that same list afterwards.
    ''' </summary>
    Private Sub BuildDetailTables()
        _detailTable3 = New Hashtable()
        _detailItems = New List(Of String)()
        _detailItems.Add(ManifestDataHolder.GetString2(515831))
        _detailItems.Add(ManifestDataHolder.GetString2(515868))
        _detailTable3.Add(ManifestDataHolder.GetString2(29899), _detailItems)
    End Sub

    ''' <summary>
    ''' Rebuilds _ratioTable, mapping each report-code key to its own list of strings. A new list is
    ''' created before every Add so no two keys share a list, and _ratioItems ends up referring to
    ''' the last one. Hashtable.Add throws on a duplicate key, and by default its key lookup is
    ''' case-sensitive, unlike this file's Option Compare Text comparisons. Several keys are the
    ''' same report codes that LoadComboItems switches on.
    ''' </summary>
    Private Sub BuildRatioTables()
        _ratioTable = New Hashtable()
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(515947))
        _ratioItems.Add(ManifestDataHolder.GetString2(515978))
        _ratioTable.Add(ManifestDataHolder.GetString2(30132), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(515947))
        _ratioItems.Add(ManifestDataHolder.GetString2(515978))
        _ratioTable.Add(ManifestDataHolder.GetString2(29074), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(516009))
        _ratioItems.Add(ManifestDataHolder.GetString2(516112))
        _ratioItems.Add(ManifestDataHolder.GetString2(516203))
        _ratioItems.Add(ManifestDataHolder.GetString2(516290))
        _ratioTable.Add(ManifestDataHolder.GetString2(29792), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(516009))
        _ratioItems.Add(ManifestDataHolder.GetString2(516112))
        _ratioItems.Add(ManifestDataHolder.GetString2(516365))
        _ratioItems.Add(ManifestDataHolder.GetString2(516438))
        _ratioTable.Add(ManifestDataHolder.GetString2(30039), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(516499))
        _ratioItems.Add(ManifestDataHolder.GetString2(516570))
        _ratioTable.Add(ManifestDataHolder.GetString2(516629), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(506479))
        _ratioItems.Add(ManifestDataHolder.GetString2(507522))
        _ratioTable.Add(ManifestDataHolder.GetString2(304588), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(516706))
        _ratioItems.Add(ManifestDataHolder.GetString2(516769))
        _ratioTable.Add(ManifestDataHolder.GetString2(336834), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(516820))
        _ratioItems.Add(ManifestDataHolder.GetString2(516952))
        _ratioTable.Add(ManifestDataHolder.GetString2(304726), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(517071))
        _ratioItems.Add(ManifestDataHolder.GetString2(517233))
        _ratioTable.Add(ManifestDataHolder.GetString2(514270), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(517383))
        _ratioItems.Add(ManifestDataHolder.GetString2(517677))
        _ratioTable.Add(ManifestDataHolder.GetString2(517959), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(518101))
        _ratioItems.Add(ManifestDataHolder.GetString2(518180))
        _ratioTable.Add(ManifestDataHolder.GetString2(518247), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(518535))
        _ratioItems.Add(ManifestDataHolder.GetString2(518594))
        _ratioTable.Add(ManifestDataHolder.GetString2(518641), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(518750))
        _ratioItems.Add(ManifestDataHolder.GetString2(518819))
        _ratioTable.Add(ManifestDataHolder.GetString2(305825), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(518876))
        _ratioItems.Add(ManifestDataHolder.GetString2(518935))
        _ratioTable.Add(ManifestDataHolder.GetString2(305944), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(518982))
        _ratioItems.Add(ManifestDataHolder.GetString2(519114))
        _ratioTable.Add(ManifestDataHolder.GetString2(514408), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(519233))
        _ratioItems.Add(ManifestDataHolder.GetString2(519312))
        _ratioTable.Add(ManifestDataHolder.GetString2(519379), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(519456))
        _ratioItems.Add(ManifestDataHolder.GetString2(519579))
        _ratioTable.Add(ManifestDataHolder.GetString2(306330), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(519690))
        _ratioItems.Add(ManifestDataHolder.GetString2(519799))
        _ratioTable.Add(ManifestDataHolder.GetString2(519896), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(441722))
        _ratioItems.Add(ManifestDataHolder.GetString2(520066))
        _ratioTable.Add(ManifestDataHolder.GetString2(520117), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(520198))
        _ratioItems.Add(ManifestDataHolder.GetString2(520285))
        _ratioTable.Add(ManifestDataHolder.GetString2(520360), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(520467))
        _ratioItems.Add(ManifestDataHolder.GetString2(520560))
        _ratioTable.Add(ManifestDataHolder.GetString2(368508), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(515947))
        _ratioItems.Add(ManifestDataHolder.GetString2(515978))
        _ratioTable.Add(ManifestDataHolder.GetString2(29596), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(515947))
        _ratioItems.Add(ManifestDataHolder.GetString2(515978))
        _ratioTable.Add(ManifestDataHolder.GetString2(29392), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(520641))
        _ratioItems.Add(ManifestDataHolder.GetString2(520777))
        _ratioItems.Add(ManifestDataHolder.GetString2(520900))
        _ratioItems.Add(ManifestDataHolder.GetString2(520999))
        _ratioTable.Add(ManifestDataHolder.GetString2(306243), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(515947))
        _ratioItems.Add(ManifestDataHolder.GetString2(515978))
        _ratioTable.Add(ManifestDataHolder.GetString2(491135), _ratioItems)
        _ratioItems = New List(Of String)()
        _ratioItems.Add(ManifestDataHolder.GetString2(521086))
        _ratioItems.Add(ManifestDataHolder.GetString2(521224))
        _ratioTable.Add(ManifestDataHolder.GetString2(521349), _ratioItems)
    End Sub

    ''' <summary>
    ''' Rebuilds ValidationColumns the same way. Six of its keys, with the same item strings, also
    ''' appear in _ratioTable. Two keys map to single-item lists, and each key gets a fresh list, so
    ''' the entries never share one.
    ''' </summary>
    Private Sub BuildIncomeTables()
        ValidationColumns = New Hashtable()
        _validationItems = New List(Of String)()
        _validationItems.Add(ManifestDataHolder.GetString2(515947))
        _validationItems.Add(ManifestDataHolder.GetString2(515978))
        ValidationColumns.Add(ManifestDataHolder.GetString2(30132), _validationItems)
        _validationItems = New List(Of String)()
        _validationItems.Add(ManifestDataHolder.GetString2(515947))
        _validationItems.Add(ManifestDataHolder.GetString2(515978))
        ValidationColumns.Add(ManifestDataHolder.GetString2(29074), _validationItems)
        _validationItems = New List(Of String)()
        _validationItems.Add(ManifestDataHolder.GetString2(506479))
        _validationItems.Add(ManifestDataHolder.GetString2(507522))
        ValidationColumns.Add(ManifestDataHolder.GetString2(304588), _validationItems)
        _validationItems = New List(Of String)()
        _validationItems.Add(ManifestDataHolder.GetString2(515947))
        _validationItems.Add(ManifestDataHolder.GetString2(515978))
        ValidationColumns.Add(ManifestDataHolder.GetString2(29596), _validationItems)
        _validationItems = New List(Of String)()
        _validationItems.Add(ManifestDataHolder.GetString2(515947))
        _validationItems.Add(ManifestDataHolder.GetString2(515978))
        ValidationColumns.Add(ManifestDataHolder.GetString2(29392), _validationItems)
        _validationItems = New List(Of String)()
        _validationItems.Add(ManifestDataHolder.GetString2(13191))
        ValidationColumns.Add(ManifestDataHolder.GetString2(521521), _validationItems)
        _validationItems = New List(Of String)()
        _validationItems.Add(ManifestDataHolder.GetString2(13008))
        ValidationColumns.Add(ManifestDataHolder.GetString2(13095), _validationItems)
        _validationItems = New List(Of String)()
        _validationItems.Add(ManifestDataHolder.GetString2(515947))
        _validationItems.Add(ManifestDataHolder.GetString2(515978))
        ValidationColumns.Add(ManifestDataHolder.GetString2(491135), _validationItems)
    End Sub
End Class
