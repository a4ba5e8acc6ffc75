' Drives two linked tree grids on the form, a taxonomy tree and a tally tree: it filters their
' visible rows by a view mode, finds nodes from comma-separated index paths, and colors the rows
' it matches. Tables are fetched through _remoteServer into fresh DataTables, which replace the
' same-named table in MainDataSet before TreeGridData_Fill repopulates the grids. Key and mouse
' handlers turn a taxonomy concept into tally tags, look up each tag's path in ht_TallyNodePath
' and walk that path to the row. Highlighted nodes are kept in lists so ClearPendingNodes can
' reset them later. Tagging changes go back to the database as update and insert statements
' through the same server object.
Imports System.ComponentModel
Imports WebControl
Imports AdvancedDataGridView
Imports App

Partial Public Class frm_TagTrial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index 2 shows every row. Index 1 keeps taxonomy children that pass IsRowFlagged and tally
    ''' rows marked DR. Index 0 uses IsRowIncluded and CR instead. Only the direct children of the
    ''' first taxonomy root and the top-level tally nodes are filtered. A row is collapsed before it
    ''' is hidden.
    ''' </summary>
    Private Sub ApplyViewMode(sender As Object, e As EventArgs) Handles WebCombo1.SelectedIndexChanged
        If WebCombo1.SelectedIndex = 2 Then
            For Each n As TreeGridNode In tgv_Taxonomy.Nodes(0).Nodes
                n.Visible = True
            Next
            For Each n As TreeGridNode In tgv_Tally.Nodes
                n.Visible = True
            Next
        ElseIf WebCombo1.SelectedIndex = 1 Then
            For Each n As TreeGridNode In tgv_Taxonomy.Nodes(0).Nodes
                ' Val reads only leading digits, so a tag such as "12x" gives 12 and a non-numeric
                ' tag gives 0.
                If IsRowFlagged(CInt(Val(n.Tag(0)))) Then
                    n.Visible = True
                Else
                    n.Collapse()
                    n.Visible = False
                End If
            Next
            For Each n As TreeGridNode In tgv_Tally.Nodes
                ' The test is trimmed and case-insensitive, so " dr " matches. A row with a blank
                ' column 5 stays visible in both filtered modes.
                If Trim(UCase(CStr(n.Cells(1).Value))) = "DR" _
                Or Trim(UCase(CStr(n.Cells(5).Value))) = "" Then
                    n.Visible = True
                Else
                    n.Collapse()
                    n.Visible = False
                End If
            Next
        ElseIf WebCombo1.SelectedIndex = 0 Then
            For Each n As TreeGridNode In tgv_Taxonomy.Nodes(0).Nodes
                If IsRowIncluded(CInt(Val(n.Tag(0)))) Then
                    n.Visible = True
                Else
                    n.Collapse()
                    n.Visible = False
                End If
            Next
            For Each n As TreeGridNode In tgv_Tally.Nodes
                If Trim(UCase(CStr(n.Cells(1).Value))) = "CR" _
                Or Trim(UCase(CStr(n.Cells(5).Value))) = "" Then
                    n.Visible = True
                Else
                    n.Collapse()
                    n.Visible = False
                End If
            Next
        End If
    End Sub

    Private Sub RunFillInBackground(sender As Object, e As DoWorkEventArgs) Handles bkw_FillTree.DoWork
        ' DoWork normally runs on a worker thread, so FillTree is queued on the UI thread with
        ' BeginInvoke and the handler returns without waiting for it.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New DoProcess(AddressOf FillTree))
            Exit Sub
        End If
        ' When the handler is already on the UI thread, Invoke runs FillTree synchronously.
        Me.Invoke(New DoProcess(AddressOf FillTree))
    End Sub

    Private Sub LoadTaxonomyTable(Optional ByRef conn As OleDbConnection = Nothing)
        ' The new table is filled completely before the old one is touched. The swap happens only
        ' after GetDataTable returns.
        Dim dt As DataTable = InitializeDataTable()
        _remoteServer.GetDataTable(AppSettings.Connection, "Select * From Taxonomy_Structure", AppSettings.ConnectionStatus, dt, TableName.Taxonomy_Structure)
        ' The old table must be removed first, because a DataSet refuses a second table with the
        ' same name.
        MainDataSet.Tables.Remove(TableName.Taxonomy_Structure)
        MainDataSet.Tables.Add(dt)
        TreeGridData_Fill(MainDataSet)
    End Sub

    Private Sub LoadVoucherData(Optional ByRef conn As OleDbConnection = Nothing)
        Dim voucherBytes As Byte() = _remoteServer.GetVoucherData(AppSettings.Connection, AppSettings.ConnectionStatus)
        ' The server returns the voucher data as a compressed byte array, which is decoded into
        ' the data set held in mdl_Voucher.
        Me.mdl_Voucher = WebControlCS.DataSetCodec.DecompressDataSet(voucherBytes, 0)
    End Sub

    Private Sub OnRefreshClicked(sender As Object, e As EventArgs)
        ' Totals are recomputed and saved first. If a tally node was remembered in _lastNode, its
        ' rows are refreshed, the marker is cleared so it is not refreshed twice, and the changes
        ' are saved again. Only then is the status of the current tally node rebuilt.
        UpdateTaxonomyTotals(Nothing, Nothing)
        SaveTagChanges()
        If _lastNode IsNot Nothing Then
            RefreshTallyNodes(_lastNode)
            _lastNode = Nothing
            SaveTagChanges()
        End If
        RebuildCurrentNode(tgv_Tally.CurrentNode)
    End Sub

    Private Sub OnResetClicked(sender As Object, e As EventArgs)
        ' Reset inserts the taxonomy rows, saves them, then rebuilds status with no node, so the
        ' whole view is recalculated rather than one branch.
        InsertTaxonomyRows(Nothing, Nothing)
        SaveTagChanges()
        RebuildCurrentNode(Nothing)
    End Sub

    Private Sub FindNodeByPath(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tgv_Taxonomy.KeyDown
        ' Ctrl+U picks an activity ID from the year combo: value "0" maps to AppSettings.Original,
        ' "1" to AppSettings.Current, and any other value leaves the handler. Each
        ' Taxonomy_Structure row for the current concept and activity gives one tally tag to
        ' locate. Any error ends the search quietly, and focus then moves to the tally grid.
        If e.Control And e.KeyCode = Keys.U Then
            Try
                Dim ActivityID As Integer = 1
                If cmb_Year.SelectedValue = "0" Then
                    ActivityID = CInt(AppSettings.Original)
                ElseIf cmb_Year.SelectedValue = "1" Then
                    ActivityID = CInt(AppSettings.Current)
                Else
                    Exit Sub
                End If
                Dim MakeRed As Integer = 0
                If MainDataSet.Tables(TableName.Taxonomy_Structure).Select("ConceptID='" & CStr(tgv_Taxonomy.CurrentNode.Tag(0)) & "' And ActivityID=" & CStr(ActivityID)).Length > 0 Then
                    For Each lgr As DataRow In MainDataSet.Tables(TableName.Taxonomy_Structure).Select("ConceptID='" & CStr(tgv_Taxonomy.CurrentNode.Tag(0)) & "' And ActivityID=" & CStr(ActivityID))
                        Dim TallyTag As String = lgr.Item(FixedParameter.TaxonomyNode.TallyTagIdentificationField)
                        ' A Hashtable returns Nothing for a missing key instead of throwing, which
                        ' is what lets the lookup fall back to ht_TallyNodePath_New.
                        Dim TallyNodePath As String = ht_TallyNodePath(TallyTag)
                        If TallyNodePath Is Nothing Then
                            TallyNodePath = ht_TallyNodePath_New(TallyTag)
                        End If
                        If TallyNodePath IsNot Nothing Then
                            ' MakeRed counts the paths that resolved. With three resolved rows,
                            ' the first is selected, scrolled to and highlighted, and the second
                            ' and third are only highlighted.
                            If MakeRed = 0 Then
                                SelectTallyNodeByTaxonomyTagid(TallyNodePath, TallyTag, True, True)
                            Else
                                SelectTallyNodeByTaxonomyTagid(TallyNodePath, TallyTag, False, True)
                            End If
                            MakeRed += 1
                        End If
                    Next
                End If
            Catch ex As Exception
            End Try
            tgv_Tally.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            If tgv_Taxonomy.CurrentNode IsNot Nothing Then
                ' Enter colors the status advisor cell according to StatusIsOK, which checks
                ' whether Errors_Deviation holds a row for this concept.
                If StatusIsOK(tgv_Taxonomy.CurrentNode) = True Then
                    Collection_Tool.SetColor(tgv_Taxonomy.CurrentNode.Cells(Concept.StatusAdvisor), True)
                Else
                    Collection_Tool.SetColor(tgv_Taxonomy.CurrentNode.Cells(Concept.StatusAdvisor), False)
                End If
            End If
        ElseIf e.KeyCode = Keys.I And tgv_Taxonomy.CurrentNode IsNot Nothing Then
            ' The current cell moves to the concept ID column, and a simulated F2 then opens that
            ' cell for editing.
            tgv_Taxonomy.CurrentCell = tgv_Taxonomy.CurrentNode.Cells(Concept.ConceptId)
            SendKeys.Send("{F2}")
        ElseIf e.KeyCode = Keys.N Then
            HandleNodeAction()
        ElseIf e.KeyCode = Keys.Delete And tgv_Taxonomy.CurrentNode Is Nothing And Not (e.Control And e.Shift) Then
            RebuildTagTree(Nothing, Nothing)
        ElseIf e.Control = True And e.Shift = True And e.KeyCode = Keys.Delete And tgv_Taxonomy.CurrentNode Is Nothing Then
            OpenCustomCalendarFromMenu(Nothing, Nothing)
        End If
    End Sub

    Private Function StatusIsOK(tn As TreeGridNode) As Boolean
        Try
            ' At least one Errors_Deviation row for the node's concept counts as OK. A failed
            ' lookup, such as a missing table, counts as not OK.
            If MainDataSet.Tables(FixedParameter.TableName.Errors_Deviation).Select(FixedParameter.ErrorDeviation.ConceptID & "='" & CStr(tn.Tag(0)) & "'").Length > 0 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub CheckNodeMapping(tn As TreeGridNode)
        ' The first root row is skipped by comparing column 0. For any other node, the
        ' Taxonomy_Mapping rows naming it as parent and as concept are counted.
        If Not (tn.Cells(0).Value = tgv_Taxonomy.Nodes(0).Cells(0).Value) Then
            Dim parentRows As DataRow() = MainDataSet.Tables("Taxonomy_Mapping").Select("ParentID='" & CStr(tn.Tag(0)) & "'")
            Dim conceptRows As DataRow() = MainDataSet.Tables("Taxonomy_Mapping").Select(FixedParameter.ErrorDeviation.ConceptID & "='" & CStr(tn.Tag(0)) & "'")
            Dim parentCount As Integer = parentRows.Length
            Dim conceptCount As Integer = conceptRows.Length
        End If
    End Sub

    Private Function FindTallyNodeByPath(ByVal NodePath As String, ByVal TallyTag As String) As TreeGridNode
        ' Paths are stored leaf first, so the walk starts at the last element as a top-level
        ' index. For "2,0,5" it takes tgv_Tally.Nodes(5), expands it, takes its child 0, expands
        ' that, then takes child 2. Blank elements, such as one left by a trailing comma, are
        ' skipped.
        Dim parts As Array = NodePath.Split(","c)
        Dim tn As TreeGridNode = Nothing
        For i As Integer = parts.Length - 1 To 0 Step -1
            If Trim(CStr(parts.GetValue(i))) <> "" Then
                If tn IsNot Nothing Then
                    ' Each node is expanded before its children are indexed, so the rows along the
                    ' path are shown in the grid.
                    tn.Expand()
                    tn = tn.Nodes(CInt(Val(parts.GetValue(i))))
                Else
                    tn = tgv_Tally.Nodes(CInt(Val(parts.GetValue(i))))
                End If
            End If
        Next
        ' The final node is returned only when its column 0 equals TallyTag. A path that now leads
        ' to a different row yields Nothing.
        If tn.Cells(0).Value = TallyTag Then
            Return tn
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' This uses the same leaf-first walk as FindTallyNodeByPath. On a match, Highlight colors the
    ''' row yellow and adds it to _expandedTaxonomyNodes, and SelectNode makes it the current cell
    ''' and the first row shown.
    ''' </summary>
    Private Sub SelectTallyNodeByTaxonomyTagid(ByVal NodePath As String, ByVal TallyTag As String, Optional ByVal SelectNode As Boolean = False, Optional ByVal Highlight As Boolean = True)
        Dim parts As Array = NodePath.Split(","c)
        Dim tn As TreeGridNode = Nothing
        For i As Integer = parts.Length - 1 To 0 Step -1
            If Trim(CStr(parts.GetValue(i))) <> "" Then
                If tn IsNot Nothing Then
                    tn.Expand()
                    tn = tn.Nodes(CInt(Val(parts.GetValue(i))))
                Else
                    tn = tgv_Tally.Nodes(CInt(Val(parts.GetValue(i))))
                End If
            End If
        Next
        If tn.Cells(0).Value = TallyTag Then
            If Highlight Then
                ShowNodeInfo(tn)
                _expandedTaxonomyNodes.Add(tn)
            End If
            If SelectNode Then
                tgv_Tally.CurrentCell = tn.Cells(0)
                tgv_Tally.FirstDisplayedScrollingRowIndex = tn.Cells(0).RowIndex
            End If
        End If
    End Sub

    ''' <summary>
    ''' This is the leaf-first walk on the taxonomy grid. When an intermediate node is hidden, a
    ''' message is shown and the walk stays on that node, so any match and highlight apply to that
    ''' ancestor.
    ''' </summary>
    Private Sub SelectTaxonomyNodeByTaxonomyTagid(ByVal NodePath As String, ByVal TaxonomyTag As String, Optional ByVal SelectNode As Boolean = False, Optional ByVal Highlight As Boolean = True)
        Dim parts As Array = NodePath.Split(","c)
        Dim tn As TreeGridNode = Nothing
        For i As Integer = parts.Length - 1 To 0 Step -1
            If Trim(CStr(parts.GetValue(i))) <> "" Then
                If tn IsNot Nothing Then
                    If Not tn.Visible Then
                        ' The message repeats once for each remaining path element below the
                        ' hidden node.
                        MessageBox.Show("The node is hidden in the current view.")
                    Else
                        tn.Expand()
                        tn = tn.Nodes(CInt(Val(parts.GetValue(i))))
                    End If
                Else
                    tn = tgv_Taxonomy.Nodes(CInt(Val(parts.GetValue(i))))
                End If
            End If
        Next
        ' The match is a case-insensitive substring test, so a tag "ab" matches a node whose
        ' Tag(0) reads "XABY".
        If UCase(CStr(tn.Tag(0))).Contains(UCase(Trim(CStr(TaxonomyTag)))) Then
            If Highlight Then
                ShowNodeInfo(tn)
                _expandedTallyNodes.Add(tn)
            End If
            If SelectNode Then
                tgv_Taxonomy.CurrentCell = tn.Cells(0)
                ' Scrolling leaves up to three rows above the selected node, clamped at 0 near the
                ' top of the grid.
                tgv_Taxonomy.FirstDisplayedScrollingRowIndex = Math.Max(0, tn.Cells(0).RowIndex - 3)
            End If
        End If
    End Sub

    Private Sub MarkNodeTagged(tn As TreeGridNode)
        tn.DefaultCellStyle.BackColor = Color.LightGreen
        ' The whole Tag is replaced by True, which ClearNodeHighlight checks for.
        tn.Tag = True
    End Sub

    Private Sub RebuildCurrentNode(Optional tn As TreeGridNode = Nothing)
        ' Status is rebuilt only while the button caption reads "Show Untagged". A given node is
        ' replaced by its ancestor from FindNodeAncestor, and errors are ignored.
        If btn_ShowUntagged.Text = "Show Untagged" Then
            Try
                If tn IsNot Nothing Then
                    ApplyNodeStatus(FindNodeAncestor(tn))
                Else
                    ApplyNodeStatus(Nothing)
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub ClearNodeHighlight(tn As TreeGridNode)
        tn.DefaultCellStyle.BackColor = Color.White
        Try
            ' Comparing a Tag that cannot convert to Boolean throws. The catch lets such nodes
            ' just be recolored white.
            If tn.Tag = True Then
                tn.Tag = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ShowNodeInfo(tn As TreeGridNode)
        tn.DefaultCellStyle.BackColor = Color.Yellow
    End Sub

    Private Sub ClearPendingNodes(sender As Object, e As EventArgs)
        ' These are the nodes that SelectTaxonomyNodeByTaxonomyTagid highlighted. Each is reset,
        ' and the list is then emptied.
        If _expandedTallyNodes.Count > 0 Then
            For i As Integer = 0 To _expandedTallyNodes.Count - 1
                ClearNodeHighlight(CType(_expandedTallyNodes(i), TreeGridNode))
            Next
        End If
        _expandedTallyNodes.Clear()
    End Sub

    Public Sub RefreshTrialTree()
        ' This follows the same remove-then-add swap for Trial_Tree as LoadTaxonomyTable.
        Dim dt As DataTable = InitializeDataTable()
        _remoteServer.GetDataTable(AppSettings.Connection, "Select * From Trial_Tree", AppSettings.ConnectionStatus, dt, "Trial_Tree")
        MainDataSet.Tables.Remove("Trial_Tree")
        MainDataSet.Tables.Add(dt)
        TreeGridData_Fill(MainDataSet)
    End Sub

    Private Sub RefreshData()
        ' Both tables are fetched before either old table is removed. Both are swapped, the grids
        ' are refilled, and LoadTaxonomyTree then rebuilds the taxonomy tree.
        Dim dt As DataTable = InitializeDataTable()
        Dim dt1 As DataTable = InitializeDataTable()
        _remoteServer.GetDataTable(AppSettings.Connection, "Select * From Taxonomy_Structure", AppSettings.ConnectionStatus, dt, TableName.Taxonomy_Structure)
        _remoteServer.GetDataTable(AppSettings.Connection, "Select * from Trial_Structure", AppSettings.ConnectionStatus, dt1, TableName.TallyTable)

        MainDataSet.Tables.Remove(TableName.Taxonomy_Structure)
        MainDataSet.Tables.Remove(TableName.TallyTable)
        MainDataSet.Tables.Add(dt)
        MainDataSet.Tables.Add(dt1)
        TreeGridData_Fill(MainDataSet)
        LoadTaxonomyTree()
    End Sub

    Private Sub OpenTaxonomySelector(sender As Object, e As DataGridViewCellMouseEventArgs) Handles tgv_Tally.CellMouseDoubleClick
        If tgv_Tally.CurrentNode IsNot Nothing Then
            ' The dialog gets the data set, the current tally node's label, the tally table, the
            ' view mode and the taxonomy path table.
            Dim frm_NewSelectnode As New Frm_NewSelectNode2013
            frm_NewSelectnode.SendOption(MainDataSet, GetNodeLabel2(tgv_Tally.CurrentNode), MainDataSet.Tables(TableName.TallyTable), WebCombo1.SelectedValue, ht_TaxonomyNodePath)
            Dim dialogre As DialogResult
            dialogre = frm_NewSelectnode.ShowDialog()
            ' If AppSettings.IsAutoSave is set when the dialog closes, the flag is cleared and the
            ' node named by TemplateName is highlighted without being selected. TemplateName and
            ' OutputFile are then emptied.
            If AppSettings.IsAutoSave = True Then
                AppSettings.IsAutoSave = False
                Dim TaxonomyNodePath As String = _nodeIndexPaths(AppSettings.TemplateName)

                Try
                    SelectTaxonomyNodeByTaxonomyTagid(TaxonomyNodePath, AppSettings.TemplateName, False, True)
                Catch ex As Exception
                End Try
                AppSettings.TemplateName = ""

                AppSettings.OutputFile = ""
            End If
        End If
    End Sub

    Private Sub ApplyNodeAmount(sender As Object, e As MouseEventArgs) Handles tgv_Taxonomy.MouseDown
        ' Each mouse press on the taxonomy grid records its coordinates in _lastMouseX and
        ' _lastMouseY.
        _lastMouseX = e.X
        _lastMouseY = e.Y
    End Sub

    Private Sub tagunTagOneLineItem(ByVal TaxonomyNodePath As Integer, Optional Tagging As Boolean = True)
        Try
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, Application.StartupPath, 60)
            Dim sQuery As String = ""
            If Tagging = True Then
                ' Tagging sets IsTagged to 1 and untagging sets it to 0, for the ConceptID equal
                ' to the integer argument.
                sQuery = "Update Taxonomy_Structure Set IsTagged=1 Where ConceptID=" & CStr(TaxonomyNodePath)
            Else
                sQuery = "Update Taxonomy_Structure Set IsTagged=0 Where ConceptID=" & CStr(TaxonomyNodePath)
            End If
            Dim vChk_No As Object = _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, sQuery, AppSettings.ConnectionStatus, Nothing)
            ' The status message appears only when the call returns nonzero and ConnectionStatus
            ' is not blank. Exceptions are dropped.
            If Not CBool(vChk_No = 0 Or Trim(AppSettings.ConnectionStatus) = "") Then
                MessageBox.Show(AppSettings.ConnectionStatus)
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub tagunTagWithLedgerNode(ByVal TaxonomyNodePath As Integer, ByVal TallyNodePaths As Hashtable)
        Try
            For Each _key As Object In TallyNodePaths.Keys
                ' One row is inserted per hashtable key, with the key used as the tally tag.
                ' Single quotes are doubled, so A'B is written as 'A''B'.
                Dim sQuery As String = CStr("Insert Into Trial_Tagging (TallyTag, ConceptID) Values ('" & Replace(CStr(_key), "'", "''") & "', " & TaxonomyNodePath & ")")
                ' The connection is initialised again before each insert.
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, Application.StartupPath, 60)
                Dim vChk_No As Object = _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, sQuery, AppSettings.ConnectionStatus, Nothing)
                If Not CBool(vChk_No = 0 Or Trim(AppSettings.ConnectionStatus) = "") Then
                    MessageBox.Show(AppSettings.ConnectionStatus)
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub

End Class
