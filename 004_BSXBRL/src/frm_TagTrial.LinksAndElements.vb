' Drives the tagging trial screen: it splits pending trial entries through a dialog per node,
' links and unlinks schedule numbers on taxonomy nodes, opens closing-stock and account dialogs,
' and adds or removes taxonomy elements. Most handlers read the shared MainDataSet and the
' tgv_Taxonomy grid. After any dialog that may change data, they rebuild the trees in a fixed
' order: RefreshTrialTree, then FillTrialTree, then SplitSelectedEntries, and sometimes
' RebuildTaxonomyTree. Schedule linking takes two steps: MarkLinkScheduleNode records the source
' node, and LinkSchedule later uses it together with LinkScheduleNodeWith and then clears both.
' Link changes are written to DefaultTable through _remoteServer, and only then is the in-memory
' copy reloaded.
Imports System.Data.OleDb
Imports System.Xml.Serialization
Imports AdvancedDataGridView
Imports App

Partial Public Class frm_TagTrial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens one split dialog for each node in _pendingNodes, one after another. Each dialog
    ''' receives the node's child nodes and the taxonomy nodes linked to them for the selected year.
    ''' </summary>
    Private Sub SplitSelectedEntries()
        Dim Yr As Integer
        Dim node As TreeGridNode
        Dim childNodes As ArrayList
        Dim linkedNodes As ArrayList
        ' With no pending nodes the method does nothing, and it does not hide the progress
        ' display.
        If _pendingNodes.Count > 0 Then
            SessionState.HideProgress()
            Try
                ' The year selection maps to AppSettings.Original or AppSettings.Current. Any
                ' other selection leaves without opening a dialog or refreshing anything.
                Yr = 0
                If GetDefaultYear(Me.cmb_Year) = ManifestDataHolder.GetString2(25800) Then
                    Yr = CInt(AppSettings.Original)
                ElseIf GetDefaultYear(Me.cmb_Year) = ManifestDataHolder.GetString2(25846) Then
                    Yr = CInt(AppSettings.Current)
                Else
                    Exit Sub
                End If
                Dim answer As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(465852), ManifestDataHolder.GetString2(457092), CType(EnumLookup.GetInt(360012), MessageBoxButtons))
                For Each node In _pendingNodes
                    ' A new dialog is created for each node and stored in FormRegistry, so the
                    ' registry always refers to the dialog currently open.
                    FormRegistry.SplitEntryForm = New Frm_SplitEntry
                    childNodes = New ArrayList
                    linkedNodes = New ArrayList
                    ' linkedNodes gets at most one entry per child and none when the select
                    ' returns no rows, so its positions need not line up with those of childNodes.
                    For Each child As TreeGridNode In node.Nodes
                        childNodes.Add(child)
                        Dim linkedNode As TreeGridNode
                        Dim rows() As DataRow = MainDataSet.Tables(ManifestDataHolder.GetString2(12130)).Select(CStr(ManifestDataHolder.GetString2(382739) & child.Cells(EnumLookup.GetInt(360016)).Value & ManifestDataHolder.GetString2(21329) & Yr))
                        For Each row As DataRow In rows
                            Try
                                ' Indexing (0) on an empty select throws. The catch then adds
                                ' Nothing for that child rather than skipping it, as does a
                                ' failing FindTaxonomyNode.
                                Dim tagRow As DataRow = MainDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(359714) & SessionState.ToStr(row(ManifestDataHolder.GetString2(135666))) & "'")(0)
                                linkedNode = FindTaxonomyNode(CDbl(tagRow(ManifestDataHolder.GetString2(26016))), CStr(tagRow("val")))
                            Catch ex As Exception
                                linkedNode = Nothing
                            End Try
                            linkedNodes.Add(linkedNode)
                            ' Only the first matching row is used for each child.
                            Exit For
                        Next
                    Next
                    FormRegistry.SplitEntryForm.SendOption(CStr(node.Cells(EnumLookup.GetInt(360028)).Value), Yr, CStr(node.Cells(EnumLookup.GetInt(360032)).Value), CStr(node.Cells(EnumLookup.GetInt(360036)).Value), MainDataSet, CDbl(node.Cells(EnumLookup.GetInt(360040)).Value), tgv_Taxonomy, node, childNodes, linkedNodes, EnumLookup.GetInt(360044) <> 0)
                    ' ShowDialog blocks, so the next node's dialog opens only after this one
                    ' closes.
                    Dim result As DialogResult = FormRegistry.SplitEntryForm.ShowDialog()
                Next
                ' The trees are refreshed once, after every dialog has closed. Any exception above
                ' skips this refresh and is shown to the user.
                RefreshTrialTree()
                FillTrialTree()
                RebuildTaxonomyTree(EnumLookup.GetInt(360048) <> 0)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Opens a modeless window for the current taxonomy node. The form stays usable while it is
    ''' open, and this handler and the next do the same work from different menu items.
    ''' </summary>
    Private Sub ShowSpreadBalanceSheet(ByVal sender As Object, ByVal e As EventArgs) Handles ExportToolStripMenuItem.Click
        Dim OpModelessWin As New Frm_spreadbalancesheet
        OpModelessWin.AddSecondNode(tgv_Taxonomy.CurrentNode)
        OpModelessWin.Show()
    End Sub
    Private Sub ShowSpreadBalanceSheetForNode(ByVal sender As Object, ByVal e As EventArgs) Handles ExportToolStripMenuItem1.Click
        Dim OpModelessWin As New Frm_spreadbalancesheet
        OpModelessWin.AddSecondNode(tgv_Taxonomy.CurrentNode)
        OpModelessWin.Show()
    End Sub
    Private Sub CaptureCurrentNodeKey(ByVal sender As Object, ByVal e As EventArgs)
        ' Throws if no taxonomy node is current.
        Me._currentNodeKey = CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(360060)))
    End Sub
    ''' <summary>
    ''' Saves the taxonomy record for the current node's key, then adds a styled node. The color
    ''' depends on whether the node's cell value has a matching row in the lookup table.
    ''' </summary>
    Private Sub VerifyNodeTallyLink(ByVal sender As Object, ByVal e As EventArgs)
        Me._currentNodeKey = CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(360072)))
        SaveTaxonomyRecord()
        Dim node As TreeGridNode = tgv_Taxonomy.CurrentNode
        If MainDataSet.Tables(ManifestDataHolder.GetString2(307736)).Select(ManifestDataHolder.GetString2(360050) & SessionState.ToStr(node.Cells(EnumLookup.GetInt(360076)).Value) & "'").Length > 0 Then
            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), NodeStyleColorProvider.CreateDefault())
            Exit Sub
        End If
        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), ForeColorProvider.GetForeColor())
    End Sub
    ''' <summary>
    ''' Does the same as VerifyNodeTallyLink, but reads the key and lookup value from different tag
    ''' and cell indexes.
    ''' </summary>
    Private Sub VerifyNodeTallyLinkCopy(ByVal sender As Object, ByVal e As EventArgs)
        Me._currentNodeKey = CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(360092)))
        SaveTaxonomyRecord()
        Dim node As TreeGridNode = tgv_Taxonomy.CurrentNode
        If MainDataSet.Tables(ManifestDataHolder.GetString2(307736)).Select(ManifestDataHolder.GetString2(360050) & SessionState.ToStr(node.Cells(EnumLookup.GetInt(360096)).Value) & "'").Length > 0 Then
            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), NodeStyleColorProvider.CreateDefault())
            Exit Sub
        End If
        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), ForeColorProvider.GetForeColor())
    End Sub
    Private Sub MarkLinkScheduleNode(ByVal sender As Object, ByVal e As EventArgs) Handles LinkScheduleToolStripMenuItem.Click, LinkScheduleToolStripMenuItem1.Click
        LinkScheduleNode = tgv_Taxonomy.CurrentNode
    End Sub
    Private Sub OpenTaxonomyNode(ByVal sender As Object, ByVal e As EventArgs) Handles RemoveLinkToolStripMenuItem.Click, ToolStripMenuItem8.Click
        ClearNodeLink(tgv_Taxonomy.CurrentNode)
    End Sub
    ''' <summary>
    ''' Needs both LinkScheduleNode (set by MarkLinkScheduleNode) and LinkScheduleNodeWith. If
    ''' either is Nothing the call does nothing.
    ''' </summary>
    Public Sub LinkSchedule(ByVal SchNo As String)
        If (Me.LinkScheduleNode Is Nothing) = False And (Me.LinkScheduleNodeWith Is Nothing) = False Then
            Dim OleDBCmdInsert As OleDbCommand = New OleDbCommand
            ' Single quotes are doubled so that the values stay inside the SQL literals; for
            ' example A'B becomes 'A''B'. Only rows whose tagging and current SchNo both match are
            ' updated.
            OleDBCmdInsert.CommandText = "Update DefaultTable Set SchNo='" & Replace(SessionState.ToStr(Me.LinkScheduleNodeWith.Tag(0)), "'", "''") & "' where tagging ='" & Replace(SessionState.ToStr(Me.LinkScheduleNode.Tag(0)), "'", "''") & "' And SchNo='" & Replace(SchNo, "'", "''") & "'"
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, ApplicationPath, EnumLookup.GetInt(360168))
            ' The grid cell and the in-memory table change only if the database reports at least
            ' one affected row.
            If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, OleDBCmdInsert.CommandText, AppSettings.ConnectionStatus, CType(Nothing, Byte()))) > 0 Then
                Me.LinkScheduleNode.Cells(0).Value = SchNo
                Call ReloadDataSet2()
            End If
            ' Both link fields are cleared whatever the update's outcome, so a failed link must be
            ' marked again from the start.
            Me.LinkScheduleNode = Nothing
            Me.LinkScheduleNodeWith = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Clears SchNo on every DefaultTable row with this node's tagging, whatever its current
    ''' schedule number. A Nothing node is ignored.
    ''' </summary>
    Private Sub ClearNodeLink(ByVal node As TreeGridNode)
        If Not node Is Nothing Then
            Dim OleDBCmdInsert As OleDbCommand = New OleDbCommand
            OleDBCmdInsert.CommandText = "Update DefaultTable Set SchNo='' where tagging ='" & Replace(SessionState.ToStr(node.Tag(0)), "'", "''") & "'"
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, ApplicationPath, EnumLookup.GetInt(360192))
            If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, OleDBCmdInsert.CommandText, AppSettings.ConnectionStatus, CType(Nothing, Byte()))) > 0 Then
                node.Cells(0).Value = ""
                Call ReloadDataSet2()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Replaces MainDataSet's DefaultTable with a fresh copy and reloads the template from it.
    ''' Errors are swallowed: if the fetch fails the old table stays, and if the removal fails the
    ''' new table is not added.
    ''' </summary>
    Private Sub ReloadDataSet2()
        Try
            Dim defaultTable As DataTable = New DataTable
            _remoteServer.GetDataTable(AppSettings.Connection, "Select schno,tagging from DefaultTable ", AppSettings.ConnectionStatus, defaultTable, "DefaultTable")
            MainDataSet.Tables.Remove("DefaultTable")
            MainDataSet.Tables.Add(defaultTable)
            ReloadTemplate(MainDataSet)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub OnPlaceholderClick2(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
    Private Sub OnGridCellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
    End Sub
    ''' <summary>
    ''' Serializes the whole taxonomy grid to ValueList.xml in the application folder, ignoring any
    ''' failure. Combo files are deleted even when serialization fails.
    ''' </summary>
    Private Sub SaveTaxonomyLayout(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim listSerializer As XmlSerializer = New XmlSerializer(tgv_Taxonomy.GetType())
            Using fs As Object = MyRemoteObject.CreateStream(ApplicationPath & "\ValueList.xml")
                listSerializer.Serialize(fs, tgv_Taxonomy)
            End Using
        Catch ex As Exception
        End Try
        DeleteAllComboFiles(Me)
    End Sub
    ''' <summary>
    ''' Runs only once a schedule is linked. The new rounding level goes into AppSettings.DayFilter
    ''' first so that the tree refills use it, and the filters are persisted last.
    ''' </summary>
    Private Sub OnRoundingChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_LvlOfRounding.SelectedIndexChanged
        If _isScheduleLinked Then
            AppSettings.DayFilter = GetDefaultLevelOfRounding(Me.cmb_LvlOfRounding)
            Call FillTrialTree()
            Call SplitSelectedEntries()
            Call RebuildTaxonomyTree(EnumLookup.GetInt(360240) <> 0)
            Call SessionState.UpdateDefaultdt(AppSettings.YearFilter, AppSettings.MonthFilter, AppSettings.DayFilter, AppSettings.HourFilter, AppSettings.ModuleName)
        End If
    End Sub
    ''' <summary>
    ''' After the modal closing-stock dialog closes, the trial trees are refreshed and the entries
    ''' split again. Unlike OpenClosingStockForm, this handler does not rebuild the taxonomy tree
    ''' and does not catch errors.
    ''' </summary>
    Private Sub OpenClosingStock(ByVal sender As Object, ByVal e As EventArgs) Handles btn_ClosinAmount.Click
        Dim Yr As Integer = 0
        If GetDefaultYear(Me.cmb_Year) = ManifestDataHolder.GetString2(25800) Then
            Yr = CInt(AppSettings.Original)
        ElseIf GetDefaultYear(Me.cmb_Year) = ManifestDataHolder.GetString2(25846) Then
            Yr = CInt(AppSettings.Current)
        Else
            Exit Sub
        End If
        Dim OpModelessWin As New frm_ClosingStock
        OpModelessWin.SendOption(MainDataSet.Tables("SchedulerMaster"), Yr)
        OpModelessWin.StartPosition = FormStartPosition.CenterScreen
        Dim result As DialogResult = OpModelessWin.ShowDialog()
        Call RefreshTrialTree()
        Call FillTrialTree()
        Call SplitSelectedEntries()
    End Sub
    ''' <summary>
    ''' Does the same as OpenClosingStock, then also rebuilds the taxonomy tree. Any exception is
    ''' swallowed, so a failed refresh leaves the screen without notice.
    ''' </summary>
    Private Sub OpenClosingStockForm(ByVal sender As Object, ByVal e As EventArgs) Handles EnterClosingStockToolStripMenuItem.Click
        Try
            Dim Yr As Integer = 0
            If GetDefaultYear(Me.cmb_Year) = ManifestDataHolder.GetString2(25800) Then
                Yr = CInt(AppSettings.Original)
            ElseIf GetDefaultYear(Me.cmb_Year) = ManifestDataHolder.GetString2(25846) Then
                Yr = CInt(AppSettings.Current)
            Else
                Exit Sub
            End If
            Dim ClWin As New frm_ClosingStock
            ClWin.SendOption(MainDataSet.Tables("SchedulerMaster"), Yr)
            ClWin.StartPosition = FormStartPosition.CenterScreen
            Dim result As DialogResult = ClWin.ShowDialog()
            Call RefreshTrialTree()
            Call FillTrialTree()
            Call SplitSelectedEntries()
            Call RebuildTaxonomyTree(EnumLookup.GetInt(360276) <> 0)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Enables the sync timer and starts the worker. RunWorkerAsync throws if the worker is still
    ''' busy from an earlier click.
    ''' </summary>
    Private Sub StopSyncWorker(ByVal sender As Object, ByVal e As EventArgs) Handles btn_sync.Click
        Me.tmr_Sync.Enabled = True
        Me.bkw_Sync.RunWorkerAsync()
    End Sub
    ''' <summary>
    ''' DoWork runs on a worker thread, so InvokeRequired is normally true and ReloadTaxonomy is
    ''' posted to the UI thread with BeginInvoke. DoWork then returns at once, so RunWorkerCompleted
    ''' can disable the timer before the reload has finished.
    ''' </summary>
    Private Sub SyncWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bkw_Sync.DoWork
        If Me.InvokeRequired = True Then
            Dim asyncResult As IAsyncResult = Me.BeginInvoke(New DoProcess(AddressOf ReloadTaxonomy))
        Else
            Me.Invoke(New DoProcess(AddressOf ReloadTaxonomy))
        End If
    End Sub
    Private Sub SyncWork(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bkw_Sync.RunWorkerCompleted
        Me.tmr_Sync.Enabled = False
    End Sub
    ''' <summary>
    ''' Shows a tooltip with the tag name for balance cells. The current-balance column looks up the
    ''' Original year and the previous-balance column the Current year; header cells (RowIndex below
    ''' 0) are ignored, and errors are swallowed.
    ''' </summary>
    Private Sub HandleCellEvent(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Try
            Dim row() As DataRow
            If e.ColumnIndex = colframes.Balanceside And (e.RowIndex < 0) = False Then
                Dim node As TreeGridNode = Me.tgv_Taxonomy.GetNodeForRow(e.RowIndex)
                row = MainDataSet.Tables("Tag").Select("name='" & SessionState.ToStr(node.Tag(0)) & "'and th=" & AppSettings.Original)
                If row.Length > 0 Then
                    If CStr(SessionState.Clean(row(0).Item("TagName"))) <> "" Then
                        Call ShowValidationTip(CStr(SessionState.Clean(row(0).Item("TagName"))), Me, ToolTipIcon.Info, "Tagging Information", 10, 10)
                    End If
                End If
            ElseIf e.ColumnIndex = colframes.PrevBalanceSide And (e.RowIndex < 0) = False Then
                Dim node As TreeGridNode = Me.tgv_Taxonomy.GetNodeForRow(e.RowIndex)
                row = MainDataSet.Tables("Tag").Select("name='" & SessionState.ToStr(node.Tag(0)) & "'and th=" & AppSettings.Current)
                If row.Length > 0 Then
                    If CStr(SessionState.Clean(row(0).Item("TagName"))) <> "" Then
                        Call ShowValidationTip(CStr(SessionState.Clean(row(0).Item("TagName"))), Me, ToolTipIcon.Info, "Tagging Information", 10, 10)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Shows a balloon near the mouse pointer, x pixels to the right and y pixels above it in the
    ''' control's coordinates, for 3000 ms. Every call overwrites the shared tooltip's title and
    ''' icon.
    ''' </summary>
    Private Sub ShowValidationTip(ByVal ValidationMsg As String, ByVal ctl As Control, Optional ByVal ValidationtoolTip As ToolTipIcon = ToolTipIcon.Info, Optional ByVal ValidationMsgCaption As String = "Input Validation Error..!!", Optional ByVal x As Integer = 20, Optional ByVal y As Integer = 20)
        _helpToolTip.ShowAlways = True
        _helpToolTip.ToolTipTitle = ValidationMsgCaption
        _helpToolTip.ToolTipIcon = ValidationtoolTip
        _helpToolTip.IsBalloon = True
        _helpToolTip.UseAnimation = True
        _helpToolTip.Show(ValidationMsg, ctl, ctl.PointToClient(MousePosition).X + x, ctl.PointToClient(MousePosition).Y - y, 3000)
    End Sub
    ''' <summary>
    ''' The progress maximum is the number of indexed node paths. The tree must have at least one
    ''' top-level node, because Nodes(0) is refreshed after loading.
    ''' </summary>
    Private Sub InitializeTaxonomyTree(ByVal sender As Object, ByVal e As EventArgs)
        SessionState.ShowProgress(EnumLookup.GetInt(360408), _nodeIndexPaths.Count)
        Dim conn As OleDbConnection = Nothing
        LoadTaxonomyTable(conn)
        RefreshNodeCells(tgv_Taxonomy.Nodes(0))
        SessionState.HideProgress()
    End Sub
    ''' <summary>
    ''' Prefills the account code from the current tally node only when SchedulerMaster has a
    ''' matching row; otherwise the code is empty. After the dialog, voucher data is reloaded
    ''' between the tree refresh and the refill so that new accounts appear.
    ''' </summary>
    Private Sub OpenCreateAccount(ByVal sender As Object, ByVal e As EventArgs) Handles CreateGroupLedgerToolStripMenuItem.Click
        Dim accountCode As String = ""
        Dim Yr As Integer = 0
        If GetDefaultYear(Me.cmb_Year) = ManifestDataHolder.GetString2(25800) Then
            Yr = CInt(AppSettings.Original)
        ElseIf GetDefaultYear(Me.cmb_Year) = ManifestDataHolder.GetString2(25846) Then
            Yr = CInt(AppSettings.Current)
        Else
            Exit Sub
        End If
        If Not tgv_Tally.CurrentNode Is Nothing Then
            If MainDataSet.Tables("SchedulerMaster").Select(ManifestDataHolder.GetString2(382739) & SessionState.ToStr(CStr(tgv_Tally.CurrentNode.Cells(EnumLookup.GetInt(360428)).Value)) & ManifestDataHolder.GetString2(463262)).Length > 0 Then
                accountCode = CStr(tgv_Tally.CurrentNode.Cells(EnumLookup.GetInt(360436)).Value)
            Else
                accountCode = ""
            End If
        Else
            accountCode = ""
        End If
        FormRegistry.CreateAccountForm = New frm_CreateAccount
        FormRegistry.CreateAccountForm.SendOption(MainDataSet.Tables("SchedulerMaster"), EnumLookup.GetInt(360440) <> 0, accountCode, Yr, mdl_Voucher)
        Dim result As DialogResult = FormRegistry.CreateAccountForm.ShowDialog()
        Call RefreshTrialTree()
        Dim conn As OleDbConnection = Nothing
        LoadVoucherData(conn)
        Call FillTrialTree()
        Call SplitSelectedEntries()
    End Sub
    ''' <summary>
    ''' Inserts among the current node's siblings at position Index + 1, right after it; for
    ''' example, current index 3 gives position 4, and the sibling search starts at 4. The fourth
    ''' argument is Not CBool(0), which is True.
    ''' </summary>
    Private Sub AddElementAbove(ByVal sender As Object, ByVal e As EventArgs) Handles AfterToolStripMenuItem.Click, ToolStripMenuItem4.Click
        Dim Modal = New frm_AddElement2
        Dim NewNode As TreeGridNode = FindMatchingNode(Me.tgv_Taxonomy.CurrentNode.Index + 1, Me.tgv_Taxonomy.CurrentNode.Parent)
        Modal.SendOption(Me.MainDataSet, CStr(Me.tgv_Taxonomy.CurrentNode.Parent.Cells(colframes.ElementsName).Value), GetTaxonomyCode(CInt(CDbl(Me.tgv_Taxonomy.CurrentNode.Tag(14)))), Not CBool(0), Me.tgv_Taxonomy, CInt(CDbl(Me.tgv_Taxonomy.CurrentNode.Parent.Tag(14))), Me.tgv_Taxonomy.CurrentNode.Parent, Me.tgv_Taxonomy.CurrentNode.Index + 1, NewNode)
        Dim result As DialogResult = Modal.ShowDialog()
        Call GetData()
        Call IndexNodePaths(Nothing)
    End Sub
    ''' <summary>
    ''' Inserts at the current node's own index, so the new element goes before it; for example,
    ''' index 3 gives 3. The fourth argument is Not CBool(1), which is False.
    ''' </summary>
    Private Sub AddElementBelow(ByVal sender As Object, ByVal e As EventArgs) Handles BeforeToolStripMenuItem.Click, ToolStripMenuItem5.Click
        Dim Modal = New frm_AddElement2
        Dim NewNode As TreeGridNode = FindMatchingNode(Me.tgv_Taxonomy.CurrentNode.Index, Me.tgv_Taxonomy.CurrentNode.Parent)
        Modal.SendOption(Me.MainDataSet, CStr(Me.tgv_Taxonomy.CurrentNode.Parent.Cells(colframes.ElementsName).Value), GetTaxonomyCode(CInt(CDbl(Me.tgv_Taxonomy.CurrentNode.Tag(14)))), Not CBool(1), Me.tgv_Taxonomy, CInt(CDbl(Me.tgv_Taxonomy.CurrentNode.Parent.Tag(14))), Me.tgv_Taxonomy.CurrentNode.Parent, Me.tgv_Taxonomy.CurrentNode.Index, NewNode)
        Dim result As DialogResult = Modal.ShowDialog()
        Call GetData()
        Call IndexNodePaths(Nothing)
    End Sub
    ''' <summary>
    ''' Scans the children of parentNode from StartNode to the end and returns the first one that
    ''' passes three checks: its normalized Tag(0) contains the configured text, it passes the
    ''' schedule-name check, and it has a tag row whose val resolves to a taxonomy node with the
    ''' same normalized taxonomy code from Tag(17). Otherwise it returns Nothing, including when
    ''' StartNode is past the last child or any step throws.
    ''' </summary>
    Private Function FindMatchingNode(ByVal StartNode As Integer, ByVal parentNode As TreeGridNode) As TreeGridNode
        Try
            For NodeCount As Integer = StartNode To parentNode.Nodes.Count - 1
                If StringMatcher.Contains(TextNormalizer.Normalize(CStr(parentNode.Nodes(NodeCount).Tag(0))), ManifestDataHolder.GetString2(129509)) Then
                    If Not BoolConverter2.ToBoolean(BoolPairOperator.Combine(ValueEqualityChecker.CompareValue(parentNode.Nodes(NodeCount).Cells(colframes.ScheduleName).Value, ManifestDataHolder.GetString2(463900), EnumLookup.GetInt(360536) <> 0), ValueEqualityChecker.CompareValue(parentNode.Nodes(NodeCount).Parent.Cells(colframes.ScheduleName).Value, ManifestDataHolder.GetString2(466463), EnumLookup.GetInt(360544) <> 0))) Then
                        Dim row() As DataRow = MainDataSet.Tables(ManifestDataHolder.GetString2(307736)).Select(ManifestDataHolder.GetString2(12669) & SessionState.ToStr(parentNode.Nodes(NodeCount).Tag(0)) & "'")
                        For Each tagRow As DataRow In row
                            Dim Tempnode As TreeGridNode = FindTaxonomyNodeByKey(CStr(tagRow.Item("val")))
                            If Not Tempnode Is Nothing Then
                                If TextNormalizer.Normalize(TextConverter.Normalize(GetTaxonomyCode(CInt(parentNode.Nodes(NodeCount).Tag(17))))) = TextNormalizer.Normalize(TextConverter.Normalize(GetTaxonomyCode(CInt(Tempnode.Tag(17))))) Then
                                    FindMatchingNode = parentNode.Nodes(NodeCount)
                                    Exit Function
                                End If
                            End If
                        Next
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
        FindMatchingNode = Nothing
    End Function
    Private Sub AddChildElement(ByVal sender As Object, ByVal e As EventArgs) Handles ChildToolStripMenuItem.Click, ToolStripMenuItem7.Click
        Dim Modal = New frm_AddElement2
        ' The current node itself becomes the parent, and the insert position comes from
        ' EnumLookup rather than from the node's index.
        Modal.SendOption(Me.MainDataSet, CStr(Me.tgv_Taxonomy.CurrentNode.Cells(colframes.ElementsName).Value), GetTaxonomyCode(CInt(CDbl(Me.tgv_Taxonomy.CurrentNode.Tag(14)))), Not CBool(0), Me.tgv_Taxonomy, CInt(CDbl(Me.tgv_Taxonomy.CurrentNode.Tag(14))), Me.tgv_Taxonomy.CurrentNode, EnumLookup.GetInt(360632), Nothing)
        Dim result As DialogResult = Modal.ShowDialog()
        Call GetData()
        Call IndexNodePaths(Nothing)
    End Sub
    Private Sub RemoveTaxonomyNode(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteElementToolStripMenuItem1.Click, DeleteElementToolStripMenuItem.Click
        ' Resets the pending list before the delete routine runs. The node is detached from its
        ' parent and the paths reindexed only if DeleteNodeAndChildren returns True.
        _pendingNodes2 = New ArrayList
        If DeleteNodeAndChildren(Me.tgv_Taxonomy.CurrentNode) Then
            Dim removed As Boolean = Me.tgv_Taxonomy.CurrentNode.Parent.Nodes.Remove(Me.tgv_Taxonomy.CurrentNode)
            Call IndexNodePaths(Nothing)
        End If
    End Sub
End Class
