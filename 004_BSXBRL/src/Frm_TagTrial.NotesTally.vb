' Works between the tally tree (tgv_Tally) and the taxonomy tree (tgv_Taxonomy). It indexes tally
' nodes by key and toggles an untagged-only view. It reopens vouchers and re-sums voucher values
' into the taxonomy year column, saves tag values to ACCOUNT_HEAD_RF, and adds, edits or deletes
' rows in TAG_FOOTNOTE. The year combo picks the year key (Original for "Current Year", Current
' for "Previous Year") and the matching column (4 or 5); any other combo text makes those handlers
' exit. Database writes go through _remoteServer after InitialiseConn, and the matching
' MainDataSet table is then reloaded or edited so the grids read the same rows.
Imports System.Data.OleDb
Imports AdvancedDataGridView

Partial Public Class frm_TagTrial
    Inherits Form

#Region "Show Untagged"
    ''' <summary>
    ''' Walks the tally tree depth-first and maps each node's column-1 value into ht_TallyNodePath
    ''' and its column-2 value into ht_TallyNodePath_New, each to the node's FullIndexPath. Called
    ''' with Nothing, it resets both tables and starts at the top-level nodes; called with a node,
    ''' it walks that node's children. For a repeated key, the first node seen is added, and a later
    ''' node replaces it only if it is a leaf. For example, parent "A" at path X and then leaf child
    ''' "A" at path Y leave Y stored; a leaf seen before a parent keeps its path.
    ''' </summary>
    Private Sub RebuildNodePathIndex(Optional e As TreeGridNode = Nothing)
        If e IsNot Nothing Then
            For Each k1 As TreeGridNode In e.Nodes
                ' The Hashtable indexer returns Nothing for an absent key, so this tests whether
                ' the key was already recorded.
                If ht_TallyNodePath.Item(k1.Cells(1).Value) Is Nothing Then
                    ht_TallyNodePath.Add(k1.Cells(1).Value, tgv_Tally.FullIndexPath(k1))
                Else
                    If k1.HasChildren = False Then ht_TallyNodePath(k1.Cells(1).Value) = tgv_Tally.FullIndexPath(k1)
                End If
                If ht_TallyNodePath_New.Item(k1.Cells(2).Value) Is Nothing Then
                    ht_TallyNodePath_New.Add(k1.Cells(2).Value, tgv_Tally.FullIndexPath(k1))
                Else
                    If k1.HasChildren = False Then ht_TallyNodePath_New(k1.Cells(2).Value) = tgv_Tally.FullIndexPath(k1)
                End If
                ' Recursing before the next sibling gives pre-order, so a leaf deeper in a later
                ' subtree can still overwrite an earlier entry.
                RebuildNodePathIndex(k1)
            Next
        Else
            ' Fresh tables, so keys of nodes no longer in the tree do not linger.
            ht_TallyNodePath = New Hashtable()
            ht_TallyNodePath_New = New Hashtable()
            For Each k1 As TreeGridNode In tgv_Tally.Nodes
                If ht_TallyNodePath.Item(k1.Cells(1).Value) Is Nothing Then
                    ht_TallyNodePath.Add(k1.Cells(1).Value, tgv_Tally.FullIndexPath(k1))
                Else
                    If k1.HasChildren = False Then ht_TallyNodePath(k1.Cells(1).Value) = tgv_Tally.FullIndexPath(k1)
                End If
                If ht_TallyNodePath_New.Item(k1.Cells(2).Value) Is Nothing Then
                    ht_TallyNodePath_New.Add(k1.Cells(2).Value, tgv_Tally.FullIndexPath(k1))
                Else
                    If k1.HasChildren = False Then ht_TallyNodePath_New(k1.Cells(2).Value) = tgv_Tally.FullIndexPath(k1)
                End If
                RebuildNodePathIndex(k1)
            Next
        End If
    End Sub
    Private Sub OnShowUntaggedClick(sender As Object, e As EventArgs) Handles btn_ShowUntagged.Click
        ' The button text is the only record of the current mode: "Show Untagged" means all nodes
        ' are shown now.
        If btn_ShowUntagged.Text = "Show Untagged" Then
            Call ApplyViewMode(Nothing, Nothing)
            btn_ShowUntagged.Text = "Show All"
            ' The returned flag is not used afterwards.
            Dim w As Boolean = ApplyNodeStatus(Nothing)
        Else
            btn_ShowUntagged.Text = "Show Untagged"
            ' Check states are cleared before the view mode is reapplied.
            Call ClearCheckStates(Nothing)
            Call ApplyViewMode(Nothing, Nothing)
        End If
        ' Rebuilt after either branch, so the stored index paths match the tree as it stands after
        ' the mode change.
        Call RebuildNodePathIndex()
    End Sub

#End Region

    Private Sub OnOpenVoucherClick(sender As Object, e As EventArgs) Handles btn_Voucher.Click
        Dim intFinYr As Integer = 1
        If cmb_Year.Text = "Current Year" Then
            ' Exits early unless a known year is selected, so the voucher form always gets the
            ' year key matching the combo.
            intFinYr = CInt(Original)
        ElseIf cmb_Year.Text = "Previous Year" Then
            intFinYr = CInt(Current)
        Else
            Exit Sub
        End If
        MultiVoucherForm = New Frm_MultiVoucher
        MultiVoucherForm.SendOption1(intFinYr)
        MultiVoucherForm.SendOption(1, 0, 0)
        ' The dialog result is ignored: data is reloaded however the voucher form closes.
        Dim dlgResult As DialogResult = MultiVoucherForm.ShowDialog()
        Dim conn As OleDbConnection = Nothing
        ' Reload order: voucher data, then the trial tree, then split entries, then the tally
        ' rebuild that reads them.
        Call LoadVoucherData(conn)
        Call FillTrialTree()
        Call SplitSelectedEntries()
        Call RebuildTallyTree()
    End Sub
    ''' <summary>
    ''' For the selected year, handles each distinct cleaned VOUCHER_REF once. A reference is used
    ''' only if it is in SettingsMap and has more than one ScheduleTable row for the year. Its
    ''' summed VALUE is written into the taxonomy node found by TAG, and the change is propagated.
    ''' After the loop it saves tag changes and processes nodes. ResetMainProperty runs on both the
    ''' normal path and the error path.
    ''' </summary>
    Private Sub RebuildTallyTree()
        Try
            Dim iFinYr As Integer = 0
            Dim iColumn As Integer = 0
            If cmb_Year.Text = "Current Year" Then
                iFinYr = CInt(Original)
                iColumn = tgv_Taxonomy.Columns("col_CurrentYear").Index
            ElseIf cmb_Year.Text = "Previous Year" Then
                iFinYr = CInt(Current)
                iColumn = tgv_Taxonomy.Columns("col_PreviousYear").Index
            Else
                Exit Sub
            End If
            ' Works on a copy, so the loop and its Compute calls read one fixed set of rows even
            ' if the routines called inside change the original table.
            Dim dtfill As DataTable = MainDataSet.Tables("TXN_VOUCHER_RF").Copy()
            ' Year tags are loaded only with three or more rows for the year; with exactly two
            ' they are not.
            If dtfill.Select("DEFAULT_FS_YEAR=" & iFinYr).Length > 2 Then Call LoadYearTags(iFinYr, SettingsMap)
            Dim ht = New Hashtable
            Call SetMainProperty(2, dtfill.Select("DEFAULT_FS_YEAR=" & iFinYr).Length + 1)
            Call ToStr("Refreshing Trial Data", 1, 0)
            For Each row As DataRow In dtfill.Select("DEFAULT_FS_YEAR=" & iFinYr)
                Call ToStr(CStr("Refreshing Trial Data : " & row.Item("VOUCHER_REF") & " ..."), 1, 0)
                ' The key is the cleaned reference, so only the first row per reference in Select
                ' order is handled. With rows (V1, T1) and (V1, T2), only the T1 row updates a
                ' node.
                If ht(Clean(CStr(row.Item("VOUCHER_REF")))) Is Nothing Then
                    ht.Add(Clean(row.Item("VOUCHER_REF")), Clean(row.Item("VOUCHER_REF")))
                    If SettingsMap(row.Item("VOUCHER_REF")) IsNot Nothing Then
                        ' More than one schedule row is required; a reference with exactly one
                        ' matching row is skipped.
                        If ScheduleTable.Select(CStr("VR='" & row.Item("VOUCHER_REF") & "' and ISRF=" & iFinYr)).Length > 1 Then
                            Dim dgvnc As TreeGridNode = FindTaxonomyNodeByKey(CStr(row.Item("TAG")))
                            Dim dvalrf As Double
                            Dim dvnode As TreeGridNode
                            Try
                                dvalrf = CDbl(Clean(_tallyTable.Compute("SUM(AMOUNT)", "tag='" & ToStr(row.Item("TAG")) & "' and ISRF=" & iFinYr)))
                            Catch ex As Exception
                                dvalrf = 0
                            End Try
                            dvnode = FindTallyNode(CStr(row.Item("VOUCHER_REF")))
                            Try
                                ' Sums VALUE over rows with this reference, tag and year, and this
                                ' sum is what gets written to the node; rows of 100 and 50 give
                                ' 150. If Compute or the conversion throws, 0 is used instead.
                                dvalrf = CDbl(Clean(dtfill.Compute("SUM(VALUE)", "VOUCHER_REF='" & ToStr(row.Item("VOUCHER_REF")) & "' and TAG='" & ToStr(row.Item("TAG")) & "' and ISRF=" & iFinYr)))
                            Catch ex As Exception
                                dvalrf = 0
                            End Try
                            ' When no tally node matches the reference, the taxonomy node is left
                            ' unchanged. When no taxonomy node matches the tag, the row is skipped
                            ' and the loop goes on with the next one.
                            If Not dvnode Is Nothing AndAlso dgvnc IsNot Nothing Then
                                ' Totals are accumulated from the tally node before the year cell
                                ' is overwritten with the reference's sum.
                                Call AccumulateNodeTotals(dvnode, iFinYr, dgvnc, dvalrf)
                                dgvnc.Cells(iColumn).Value = dvalrf
                                ' IsCredit is a shared flag, set here from the fourth tag element
                                ' before the calls below run.
                                If IsRowIncluded(CInt(dgvnc.Tag(3))) Then
                                    IsCredit = True
                                Else
                                    IsCredit = False
                                End If
                                ' Labels containing "TOTAL" in any case first roll the year column
                                ' up into the parent. Both branches then dispatch the same way: a
                                ' key with a suffix goes to ProcessTaxonomyKey, otherwise the key
                                ' is converted with CDbl. A non-numeric key there throws into the
                                ' outer Catch, which ends the whole rebuild.
                                If UCase(CStr(dgvnc.Tag(1))).Contains("TOTAL") Then
                                    Call RollUpColumn(dgvnc.Parent, iFinYr, iColumn)
                                    If GetNodeSuffix(CStr(dgvnc.Tag(0))) <> "" Then
                                        Call ProcessTaxonomyKey(CStr(dgvnc.Tag(0)), iColumn, iFinYr, 0)
                                    Else
                                        Call LoadAccountByAmount(CDbl(dgvnc.Tag(0)), 0)
                                    End If
                                Else
                                    If GetNodeSuffix(CStr(dgvnc.Tag(0))) <> "" Then
                                        Call ProcessTaxonomyKey(CStr(dgvnc.Tag(0)), iColumn, iFinYr, 0)
                                    Else
                                        Call LoadAccountByAmount(CDbl(dgvnc.Tag(0)), 0)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            Call ToStr("Ready", 1, 0)
            ' Runs only after every row is handled; on an exception these two steps are skipped.
            Call SaveTagChanges()
            Call ProcessNodes(iFinYr, Nothing)
            Call ResetMainProperty()
        Catch ex As Exception
            ' Resets the progress state so it does not stay in the refreshing state after an
            ' error.
            ResetMainProperty()
        End Try
    End Sub

    Private Sub OnPresentationClick(sender As Object, e As EventArgs)
        Dim frmP As New frm_Presentation
        frmP.SendOption(MainDataSet)
        Dim dlgResult As DialogResult = frmP.ShowDialog()
        ' After the presentation form closes, data and the taxonomy tree are reloaded; Nodes(0)
        ' needs at least one root node.
        Call GetData()
        Call LoadTaxonomyTree()
        tgv_Taxonomy.Nodes(0).Expand()
    End Sub

    Private Sub OnPlaceholderClick(sender As Object, e As EventArgs)
    End Sub

    Private Sub LoadTagData()
        Try
            Dim dt As DataTable = New DataTable
            _remoteServer.GetDataTable(Connection, "SELECT * FROM ACCOUNT_HEAD_RF", ConnectionStatus, dt, "ACCOUNT_HEAD_RF")
            ' The old table is removed first because DataTableCollection.Add rejects a duplicate
            ' table name; if the removal throws, the Catch leaves the dataset unchanged.
            MainDataSet.Tables.Remove("ACCOUNT_HEAD_RF")
            MainDataSet.Tables.Add(dt)
            ' Marks the fresh rows as unchanged so they are not treated as pending edits.
            MainDataSet.AcceptChanges()
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Writes one tag value to ACCOUNT_HEAD_RF. If the local copy of that table already has the
    ''' identifier, it updates; otherwise it inserts. It returns True only when the statement
    ''' affects at least one row. The choice depends on the local table being current, so callers
    ''' reload it after a successful save.
    ''' </summary>
    Private Function SaveTagPath(tagLabel As String, tagValue As String, tagKey As String) As Boolean
        Try
            Dim cmd As OleDbCommand
            cmd = New OleDbCommand
            Try
                If MainDataSet.Tables("ACCOUNT_HEAD_RF").Select("IDENTIFIER='" & ToStr(tagKey) & "'").Length > 0 Then
                    ' OleDb binds ? placeholders by position, not by name, so the parameters must
                    ' be added in placeholder order: value, then identifier.
                    cmd.CommandText = "UPDATE ACCOUNT_HEAD_RF SET TAG_VALUE=? WHERE IDENTIFIER=?"
                    Dim p1 = cmd.Parameters.AddWithValue("@TAG_VALUE", tagValue)
                    Dim p2 = cmd.Parameters.AddWithValue("@IDENTIFIER", tagKey)
                    _remoteServer.InitialiseConn(Connection, ConnectionString & SourcePath, Application.StartupPath, 0)
                    ' A failed update returns False without a message, unlike the insert path
                    ' below.
                    If CInt(_remoteServer.ExecuteNonQueryNew(Connection, cmd.CommandText, ConnectionStatus, GetCommandParameters(cmd))) > 0 Then Return True Else Return False
                End If

                cmd.CommandText = "INSERT INTO ACCOUNT_HEAD_RF (IDENTIFIER, TAG_NAME, TAG_VALUE) VALUES (?, ?, ?)"
                Dim p3 = cmd.Parameters.AddWithValue("@IDENTIFIER", tagKey)
                Dim p4 = cmd.Parameters.AddWithValue("@TAG_NAME", tagLabel)
                Dim p5 = cmd.Parameters.AddWithValue("@TAG_VALUE", tagValue)
                _remoteServer.InitialiseConn(Connection, ConnectionString & SourcePath, Application.StartupPath, 0)
                If CInt(_remoteServer.ExecuteNonQueryNew(Connection, cmd.CommandText, ConnectionStatus, GetCommandParameters(cmd))) > 0 Then
                    Return True
                End If
                ' Shows the status text left by the failed insert before returning False.
                Dim msgResult As MsgBoxResult = MsgBox(ConnectionStatus, MsgBoxStyle.Exclamation)
                Return False
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
        Return False
    End Function

    Private Sub OnTaxonomyCellClick(sender As Object, e As DataGridViewCellEventArgs)
        ' Acts only while linking and with a node selected. VB's And evaluates both operands.
        If _isLinking And (tgv_Taxonomy.CurrentNode Is Nothing) = False Then
            If e.ColumnIndex = 3 Then
                Dim tagLabel As String = Clean(tgv_Taxonomy.CurrentNode.Cells(0).Value)
                Dim tagValue As String = Clean(tgv_Taxonomy.CurrentCell.Value)
                ' Column 3 saves the typed value under the node's first tag element. On success
                ' the tag table is reloaded; on failure the cell is cleared, so it never shows an
                ' unsaved value.
                If SaveTagPath(tagLabel, tagValue, Clean(tgv_Taxonomy.CurrentNode.Tag(0))) Then
                    Call LoadTagData()
                    Exit Sub
                End If
                tgv_Taxonomy.CurrentCell.Value = ""
                Exit Sub
            End If
            ' Columns 4 and 5 respond only after a drag, refreshing with the year key for that
            ' column. The drag flag is then cleared so a plain click does nothing.
            If e.ColumnIndex = 4 And _isDragging Then
                Call RefreshNodeValues(tgv_Taxonomy.CurrentNode, CDbl(Original))
                _isDragging = False
                Exit Sub
            End If
            If e.ColumnIndex = 5 And _isDragging Then
                Call RefreshNodeValues(tgv_Taxonomy.CurrentNode, CDbl(Current))
                _isDragging = False
            End If
        End If
    End Sub

    Private Sub OnAddFootNoteClick(sender As Object, e As EventArgs) Handles AddFootNoteToolStripMenuItem1.Click
        Try
            AddTrailFootNote2013Form = New frm_AddTrailFootNote2013
            Dim tagName As String = CStr(tgv_Taxonomy.CurrentNode.Cells(0).Value)
            ' Passes the node's label with the Current year key; this handler neither checks the
            ' combo nor reloads footnotes.
            AddTrailFootNote2013Form.Gettagname(tagName, CDbl(Current))
            Dim dlgResult As DialogResult = AddTrailFootNote2013Form.ShowDialog()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnEditFootNote(sender As Object, e As EventArgs) Handles EditFootNoteToolStripMenuItem1.Click
        Try
            Dim intColumn As Integer = 0
            If cmb_Year.Text = "Current Year" Then
                intColumn = 4
            ElseIf cmb_Year.Text = "Previous Year" Then
                intColumn = 5
            Else
                Exit Sub
            End If
            AddTrailFootNote2013Form = New frm_AddTrailFootNote2013
            ' Opens the footnote form for the selected node without an edit flag.
            AddTrailFootNote2013Form.SendOption(tgv_Taxonomy.CurrentNode, mdl_year)
            Dim dlgResult As DialogResult = AddTrailFootNote2013Form.ShowDialog()
            ' When FootNoteRequired is set after the dialog closes, the node's year cell is bolded
            ' and the flag is reset for the next dialog.
            If FootNoteRequired Then
                Call SetNodeCellBoldFont(tgv_Taxonomy.CurrentNode, intColumn)
                FootNoteRequired = False
            End If
            Call ReloadDataSet()
        Catch ex As Exception
            Dim msgResult As DialogResult = MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub OnEditTagNote(sender As Object, e As EventArgs)
        Try
            Dim intColumn As Integer = 0
            If cmb_Year.Text = "Current Year" Then
                intColumn = 4
            ElseIf cmb_Year.Text = "Previous Year" Then
                intColumn = 5
            Else
                Exit Sub
            End If
            ' Stores the parent label and top-level text in form fields before the dialog opens.
            _dataSourcePath = GetParentNodeLabel(tgv_Taxonomy.CurrentNode)
            _lastSearchText = GetTopLevelNodeText(tgv_Taxonomy.CurrentNode)
            ' Takes NOTE_ID from the first footnote row matching the node's key. With no match,
            ' indexing (0) throws and the empty Catch ends the handler without opening the form.
            Dim noteId As String = CStr(MainDataSet.Tables("TAG_FOOTNOTE").Select("TAG_NAME='" & ToStr(tgv_Taxonomy.CurrentNode.Tag(0)) & "'")(0).Item("NOTE_ID"))
            AddTrailFootNote2013Form = New frm_AddTrailFootNote2013
            AddTrailFootNote2013Form.editflag("Edit", noteId)
            AddTrailFootNote2013Form.SendOption(tgv_Taxonomy.CurrentNode, mdl_year)
            Dim dlgResult As DialogResult = AddTrailFootNote2013Form.ShowDialog()
            If FootNoteRequired Then
                Call SetNodeCellBoldFont(tgv_Taxonomy.CurrentNode, intColumn)
                FootNoteRequired = False
            End If
            Call ReloadDataSet()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnDeleteTagClick(sender As Object, e As EventArgs) Handles RemoveFootNoteToolStripMenuItem1.Click
        Try
            _dataSourcePath = GetParentNodeLabel(tgv_Taxonomy.CurrentNode)
            _lastSearchText = GetTopLevelNodeText(tgv_Taxonomy.CurrentNode)
            Dim tagKey As String = CStr(tgv_Taxonomy.CurrentNode.Tag(0))
            Dim cmd As OleDbCommand = New OleDbCommand
            cmd.CommandText = "DELETE FROM TAG_FOOTNOTE WHERE TAG_NAME=?"
            Dim p1 = cmd.Parameters.AddWithValue("@TAG_NAME", tagKey)
            _remoteServer.InitialiseConn(Connection, ConnectionString & SourcePath, Application.StartupPath, 0)
            ' Local rows are deleted only after the database reports at least one deleted row.
            ' Select returns an array, so deleting inside the loop does not disturb the iteration.
            If CInt(_remoteServer.ExecuteNonQueryNew(Connection, cmd.CommandText, ConnectionStatus, GetCommandParameters(cmd))) > 0 Then
                For Each row As DataRow In MainDataSet.Tables("TAG_FOOTNOTE").Select("TAG_NAME='" & ToStr(Trim(tagKey)) & "' ")
                    row.Delete()
                Next
                ' Restyles the node to match its footnote state.
                Call ApplyNodeStyle(tgv_Taxonomy.CurrentNode)
            Else
                Dim msgResult As MsgBoxResult = MsgBox("The footnote could not be deleted.", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ReloadDataSet()
        Try
            ' Rows are cleared before the refill, so footnotes deleted in the database do not stay
            ' alongside the fresh rows.
            MainDataSet.Tables("TAG_FOOTNOTE").Rows.Clear()
            _remoteServer.InitialiseConn(Connection, ConnectionString & SourcePath, Application.StartupPath, 0)
            _remoteServer.GetDataSet(Connection, "SELECT * FROM TAG_FOOTNOTE", ConnectionStatus, MainDataSet, "TAG_FOOTNOTE")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as OnEditFootNote, for the other Add menu item.
    ''' </summary>
    Private Sub OnAddNoteClick(sender As Object, e As EventArgs) Handles AddFootNoteToolStripMenuItem.Click
        Try
            Dim intColumn As Integer = 0
            If cmb_Year.Text = "Current Year" Then
                intColumn = 4
            ElseIf cmb_Year.Text = "Previous Year" Then
                intColumn = 5
            Else
                Exit Sub
            End If
            AddTrailFootNote2013Form = New frm_AddTrailFootNote2013
            AddTrailFootNote2013Form.SendOption(tgv_Taxonomy.CurrentNode, mdl_year)
            Dim dlgResult As DialogResult = AddTrailFootNote2013Form.ShowDialog()
            If FootNoteRequired Then
                Call SetNodeCellBoldFont(tgv_Taxonomy.CurrentNode, intColumn)
                FootNoteRequired = False
            End If
            Call ReloadDataSet()
        Catch ex As Exception
            Dim msgResult As DialogResult = MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as OnEditTagNote, wired to the Edit menu item. It fails silently when the node
    ''' has no footnote row.
    ''' </summary>
    Private Sub OnEditNoteClick(sender As Object, e As EventArgs) Handles EditFootNoteToolStripMenuItem.Click
        Try
            Dim intColumn As Integer = 0
            If cmb_Year.Text = "Current Year" Then
                intColumn = 4
            ElseIf cmb_Year.Text = "Previous Year" Then
                intColumn = 5
            Else
                Exit Sub
            End If
            _dataSourcePath = GetParentNodeLabel(tgv_Taxonomy.CurrentNode)
            _lastSearchText = GetTopLevelNodeText(tgv_Taxonomy.CurrentNode)
            Dim noteId As String = CStr(MainDataSet.Tables("TAG_FOOTNOTE").Select("TAG_NAME='" & ToStr(tgv_Taxonomy.CurrentNode.Tag(0)) & "'")(0).Item("NOTE_ID"))
            AddTrailFootNote2013Form = New frm_AddTrailFootNote2013
            AddTrailFootNote2013Form.editflag("Edit", noteId)
            AddTrailFootNote2013Form.SendOption(tgv_Taxonomy.CurrentNode, mdl_year)
            Dim dlgResult As DialogResult = AddTrailFootNote2013Form.ShowDialog()
            If FootNoteRequired Then
                Call SetNodeCellBoldFont(tgv_Taxonomy.CurrentNode, intColumn)
                FootNoteRequired = False
            End If
            Call ReloadDataSet()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as OnDeleteTagClick, for the other Remove menu item.
    ''' </summary>
    Private Sub OnDeleteNoteClick(sender As Object, e As EventArgs) Handles RemoveFootNoteToolStripMenuItem.Click
        Try
            _dataSourcePath = GetParentNodeLabel(tgv_Taxonomy.CurrentNode)
            _lastSearchText = GetTopLevelNodeText(tgv_Taxonomy.CurrentNode)
            Dim tagKey As String = CStr(tgv_Taxonomy.CurrentNode.Tag(0))
            Dim cmd As OleDbCommand = New OleDbCommand
            cmd.CommandText = "DELETE FROM TAG_FOOTNOTE WHERE TAG_NAME=?"
            Dim p1 = cmd.Parameters.AddWithValue("@TAG_NAME", tagKey)
            _remoteServer.InitialiseConn(Connection, ConnectionString & SourcePath, Application.StartupPath, 0)
            If CInt(_remoteServer.ExecuteNonQueryNew(Connection, cmd.CommandText, ConnectionStatus, GetCommandParameters(cmd))) > 0 Then
                For Each row As DataRow In MainDataSet.Tables("TAG_FOOTNOTE").Select("TAG_NAME='" & ToStr(Trim(tagKey)) & "' ")
                    row.Delete()
                Next
                Call ApplyNodeStyle(tgv_Taxonomy.CurrentNode)
            Else
                Dim msgResult As MsgBoxResult = MsgBox("The footnote could not be deleted.", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
