' Partial form code that ties a tally tree grid (tgv_Tally) to a taxonomy tree grid (tgv_Taxonomy)
' through the tag tables in MainDataSet. Most handlers first turn the cmb_Year choice
' "PreviousYear" or "CurrentYear" into the Original or Current year value, and stop when neither
' is chosen. That year then filters tblTag, tblTagForm and _tallyTable. Keyboard shortcuts, the
' import button and the taxonomy cell click each end by calling the form's rebuild, refresh or
' mapping routines, so their order of calls matters. The form state used across handlers is
' MainDataSet, _nodeIndexPaths, _expandedTaxonomyNodes, IsAutoSave, TemplateName and the last
' mouse position.
Imports AdvancedDataGridView

Partial Public Class frm_TagTrial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles Ctrl shortcuts on the tally grid. The key codes are System.Windows.Forms.Keys
    ''' values: 222 is OemQuotes, 220 is OemPipe and 219 is OemOpenBrackets.
    ''' </summary>
    Private Sub HandleKeyDown(ByVal e As Object, ByVal f As System.Windows.Forms.KeyEventArgs) Handles tgv_Tally.KeyDown
        If f.Control And CInt(f.KeyCode) = 222 Then
            Try
                Dim year As Integer = 0
                If cmb_Year.SelectedItem = "PreviousYear" Then
                    year = CInt(Original)
                    Dim otherYear As Integer = CInt(Current)
                    Dim tax_column As Integer = tgv_Taxonomy.Columns("IndicatorName").Index
                ElseIf cmb_Year.SelectedItem = "CurrentYear" Then
                    year = CInt(Current)
                    Dim otherYear As Integer = CInt(Original)
                    Dim tax_column As Integer = tgv_Taxonomy.Columns("IndicatorName_New").Index
                Else
                    Exit Sub
                End If

                ' Looks up tag rows for the selected year whose ParentQuestion equals the first
                ' cell of the current tally node. The xpath of the first match is the key into
                ' _nodeIndexPaths, and the resulting node path is passed to AddorUpdateTagTrial.
                ' Any exception, such as a missing node or table, is swallowed, and the key press
                ' then does nothing.
                If MainDataSet.Tables("tblTag").Select("ParentQuestion='" & CStr(tgv_Tally.CurrentNode.Cells(0).Value) & "' AND entity=" & CStr(year)).Length > 0 Then
                    Dim s_question As String = CStr(MainDataSet.Tables("tblTag").Select("ParentQuestion='" & CStr(tgv_Tally.CurrentNode.Cells(0).Value) & "' AND entity=" & CStr(year))(0)("xpath"))
                    Dim s_Nodepath As String = CStr(_nodeIndexPaths.Item(s_question))
                    If s_Nodepath IsNot Nothing Then
                        AddorUpdateTagTrial(s_Nodepath, s_question, True, True)
                    End If
                End If
            Catch ex As Exception
            End Try
            Dim bm As Boolean = tgv_Taxonomy.AllowUserToAddRows
        ElseIf f.Control And CInt(f.KeyCode) = 220 Then
            'Coding for new select node
            Dim frm_NewSelectNode As New Frm_NewSelectNode2013
            ' Passes the whole dataset, the code of the current tally node, the form table, the
            ' WebCombo1 selection and ht_TaxonomyNodePath to the dialog. The dialog result itself
            ' is not used after it closes.
            frm_NewSelectNode.SendOption(MainDataSet, GetNodeCode(tgv_Tally.CurrentNode), MainDataSet.Tables("form"), WebCombo1.SelectedItem, ht_TaxonomyNodePath)
            Dim res As DialogResult
            res = frm_NewSelectNode.ShowDialog()

            ' The flag is cleared before the save call, so a failing AddorUpdateTagTrial, whose
            ' errors are swallowed, cannot leave it set for the next Ctrl+220. TemplateName is
            ' also the lookup key into _nodeIndexPaths, and it is reset together with OutputFile
            ' afterwards.
            If IsAutoSave Then
                IsAutoSave = False
                Dim s_Nodepath As String = CStr(_nodeIndexPaths.Item(TemplateName))
                Try
                    AddorUpdateTagTrial(s_Nodepath, TemplateName, True, True)
                Catch ex As Exception
                End Try
                TemplateName = ""
                OutputFile = ""

            End If
        ElseIf f.Control And CInt(f.KeyCode) = 219 And (tgv_Tally.CurrentNode Is Nothing) = False Then
            ' Any Ctrl+219 is handled here, provided a tally node is selected; the current node is
            ' passed to ExpandNodesRecursive.
            ExpandNodesRecursive(tgv_Tally.CurrentNode)
        ElseIf f.Control And f.Shift And CInt(f.KeyCode) = 219 And (tgv_Tally.CurrentNode Is Nothing) = False Then
            ExpandNodesRecursive(tgv_Tally.CurrentNode)
        End If
    End Sub

    ''' <summary>
    ''' Goes through the taxonomy nodes collected in _expandedTaxonomyNodes. A node with tag rows
    ''' for its statement code in the selected year goes to ClearBlockTrial, and any other node goes
    ''' to ClearBlock. When no year is selected, the early exit also skips the final Clear, so the
    ''' collected nodes are kept.
    ''' </summary>
    Private Sub ApplyNodeVisibility(ByVal e As Object, ByVal f As System.EventArgs)
        If _expandedTaxonomyNodes.Count > 0 Then
            Dim intYear As Integer = 0
            If cmb_Year.SelectedItem = "PreviousYear" Then
                intYear = CInt(Original)
            ElseIf cmb_Year.SelectedItem = "CurrentYear" Then
                intYear = CInt(Current)
            Else
                Exit Sub
            End If

            For index As Integer = 0 To _expandedTaxonomyNodes.Count - 1
                Dim tve_Node As TreeGridNode = CType(_expandedTaxonomyNodes.Item(index), TreeGridNode)
                If MainDataSet.Tables("tblTag").Select("statement_code = '" & CStr(tve_Node.Cells(0).Value) & "' AND entity = " & CStr(intYear)).Length > 0 Then
                    ClearBlockTrial(tve_Node)
                Else
                    ClearBlock(tve_Node)
                End If
            Next
        End If
        _expandedTaxonomyNodes.Clear()
    End Sub

    ''' <summary>
    ''' Imports a tally XML file through frm_SelectTallyXml for the selected year. It then deletes
    ''' remote responses tied to questions that are mapped both before and after the import, reloads
    ''' the trial tree and rebuilds the taxonomy tree. If the project has no tags yet,
    ''' HandleActionClick is also run.
    ''' </summary>
    Private Sub ImportTallyXml(ByVal e As Object, ByVal f As System.EventArgs) Handles btn_Import.Click
        Dim fr As New frm_SelectTallyXml
        Dim sYear As String
        If cmb_Year.SelectedItem = "PreviousYear" Then
            fr.SendOption(Original, MainDataSet.Tables("statements"))
            sYear = Original
        ElseIf cmb_Year.SelectedItem = "CurrentYear" Then
            fr.SendOption(Current, MainDataSet.Tables("statements"))
            sYear = Current
        Else
            fr.Dispose()
            Exit Sub
        End If
        ' Snapshot of the mappings taken before the dialog runs. It lets the loop below compare
        ' the old mappings with the table as it stands after the import and RefreshTrialTree.
        Dim dtMapDelRef As DataTable = MainDataSet.Tables("tblTagForm").Copy()
        Dim res As DialogResult
        ' The result of the dialog is ignored, so the refresh and the cleanup run whether the user
        ' confirms or cancels.
        res = fr.ShowDialog()
        fr.Dispose()

        StartProgress(0, 100)
        SetProgress("Refreshing trial balance...", 10, 100)
        RefreshTrialTree()
        Dim dr_MapDelRef() As DataRow = dtMapDelRef.Select("Year = " & sYear)
        For Each dr As DataRow In dr_MapDelRef
            ' A pre-import ParentQuestion that still has a tblTagForm row for the same year
            ' triggers a delete on the remote server. The connection is initialised again for each
            ' such row.
            If MainDataSet.Tables("tblTagForm").Select("ParentQuestion='" & CStr(dr("ParentQuestion")) & "' AND Year = " & sYear).Length > 0 Then
                _remoteServer.InitialiseConn(Connection, ConnectionString & SourcePath, user_ID, 0)
                'remove the response if the metadata file is changed
                Dim delpara2 As String = "EXEC sp_executesql N'delete from response where custom1 = @cust1 ',N'@cust1 int',@cust1 = '" & CStr(CLng(Val(CStr(dr("ParentQuestion"))))) & "'"
                Dim reply2 As Object = _remoteServer.ExecuteNonQueryNew(Connection, delpara2, ConnectionStatus, Nothing)
            End If
        Next

        RefreshTrialTree()
        SetProgress("Loading trial balance...", 50, 100)
        ' FillTrialTree and SplitSelectedEntries run after the second RefreshTrialTree, so they
        ' see the tables with the deletions done. The progress bar jumps from 10 to 50 and then
        ' stops.
        FillTrialTree()
        SplitSelectedEntries()
        StopProgress()
        If HasImportableData() Then
            HandleActionClick(Nothing, Nothing)
        End If
        RebuildTaxonomyTree(False)
    End Sub

    ''' <summary>
    ''' Returns True when tblTag has no rows at all, because Select("") returns every row, or when
    ''' tblTagForm has no row for the selected year. For example, 5 tag rows and 0 form rows for the
    ''' year give True. When no year is chosen, the result is False. Both Select calls run, because
    ''' Or does not short-circuit.
    ''' </summary>
    Private Function HasImportableData() As Boolean
        If cmb_Year.SelectedItem = "PreviousYear" Then
            If MainDataSet.Tables("tblTag").Select("").Length = 0 Or MainDataSet.Tables("tblTagForm").Select("Year=" & Original).Length < 1 Then
                HasImportableData = True
            Else
                HasImportableData = False
            End If
        ElseIf cmb_Year.SelectedItem = "CurrentYear" Then
            If MainDataSet.Tables("tblTag").Select("").Length = 0 Or MainDataSet.Tables("tblTagForm").Select("Year=" & Current).Length < 1 Then
                HasImportableData = True
            Else
                HasImportableData = False
            End If
        Else
            HasImportableData = False
        End If
    End Function

    ''' <summary>
    ''' Reloads the trial tree, fills it and then rebuilds the taxonomy tree with its default
    ''' argument, in that order.
    ''' </summary>
    Private Sub OnRefreshClick(ByVal e As Object, ByVal f As System.EventArgs) Handles btn_Refresh.Click
        RefreshTrialTree()
        FillTrialTree()
        RebuildTaxonomyTree()

    End Sub

    ''' <summary>
    ''' After a Yes on the confirmation, clears all mappings of the selected year with
    ''' ClearBlockOfSingleRef(year, True), then rebuilds the taxonomy tree and recalculates
    ''' balances. A No answer does nothing, and with no year chosen the user is only asked to set
    ''' one.
    ''' </summary>
    Private Sub ConfirmAndClear(ByVal e As Object, ByVal f As System.EventArgs) Handles Button3.Click
        Dim mdl_DB_Year As Integer = 0

        If cmb_Year.SelectedItem = "PreviousYear" Then
            If MessageBox.Show("Do you want to remove mapping of all tagged elements of the previous year?", "Remove Mapping", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                mdl_DB_Year = CInt(Original)
                ClearBlockOfSingleRef(mdl_DB_Year, True)
                RebuildTaxonomyTree()
                RecalculateBalances()
                Exit Sub
            End If
        ElseIf cmb_Year.SelectedItem = "CurrentYear" Then
            If MessageBox.Show("Do you want to remove mapping of all tagged elements of the current year?", "Remove Mapping", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                mdl_DB_Year = CInt(Current)
                ClearBlockOfSingleRef(mdl_DB_Year, True)
                RebuildTaxonomyTree()
                RecalculateBalances()
                Exit Sub
            End If
        Else
            Dim xx As DialogResult = MessageBox.Show("Kindly Set Year First")
        End If

    End Sub

    ''' <summary>
    ''' Removes the mapping of one taxonomy node for the selected year. Tag(0) is its statement code
    ''' and Tag(1) its key. The method clears every tally node linked through tblTag, records the
    ''' code in AuxTable, deletes the matching _tallyTable rows and blanks the year's column. It
    ''' then recomputes through RollUpColumn, ProcessTaxonomyKey or LoadAccountByAmount. Tag(0) must
    ''' convert to Double for LoadAccountByAmount.
    ''' </summary>
    Private Sub FillNodeAmounts(ByVal e As TreeGridNode)
        Dim year As Integer = 0
        Dim colIndex As Integer = 0
        If cmb_Year.SelectedItem = "PreviousYear" Then
            year = CInt(Original)
            colIndex = tgv_Taxonomy.Columns("IndicatorName").Index
        ElseIf cmb_Year.SelectedItem = "CurrentYear" Then
            year = CInt(Current)
            colIndex = tgv_Taxonomy.Columns("IndicatorName_New").Index
        Else
            Exit Sub
        End If

        ' This filter uses the Year column of tblTag, while the other lookups in this file use
        ' entity.
        If MainDataSet.Tables("tblTag").Select("statement_code='" & CStr(e.Tag(0)) & "' AND Year = " & CStr(year)).Length > 0 Then
            Dim dr_Tag() As DataRow = MainDataSet.Tables("tblTag").Select("statement_code='" & CStr(e.Tag(0)) & "' AND Year = " & CStr(year))
            For Each dr As DataRow In dr_Tag
                If dr("ParentQuestion").ToString().Trim() <> "" Then
                    Dim tallyNode As TreeGridNode = FindTallyNode(CStr(dr("ParentQuestion")))
                    If tallyNode IsNot Nothing Then
                        ClearBlock(tallyNode)
                    End If
                End If
            Next

            ' The row holds the statement code in the second position and the year in the fifth,
            ' with empty strings elsewhere.
            Dim newRow As DataRow = AuxTable.Rows.Add(New Object() {"", e.Tag(0), "", "", year})

            Dim dr_Tally() As DataRow = _tallyTable.Select("statement_code='" & CStr(e.Tag(0)) & "' AND entity=" & CStr(year))
            For Each dr As DataRow In dr_Tally
                dr.Delete()
            Next
            ' AcceptChanges commits the deletions, so the removed rows leave _tallyTable instead
            ' of staying in the Deleted state.
            _tallyTable.AcceptChanges()
            e.Cells(colIndex).Value = ""

            ' Keys containing "total" in any case first roll the cleared column up into the parent
            ' node. A key with a suffix from GetNodeSuffix goes to ProcessTaxonomyKey with 0, and
            ' any other key goes to LoadAccountByAmount with 0.
            If CStr(e.Tag(1)).ToLower().Contains("total") Then
                RollUpColumn(e.Parent, year, colIndex)
                If GetNodeSuffix(CStr(e.Tag(1))) <> "" Then
                    ProcessTaxonomyKey(CStr(e.Tag(1)), colIndex, year, 0)
                    Exit Sub
                End If
                LoadAccountByAmount(CDbl(e.Tag(0)), 0)
                Exit Sub
            End If

            If GetNodeSuffix(CStr(e.Tag(1))).Trim() <> "" Then
                ProcessTaxonomyKey(CStr(e.Tag(1)), colIndex, year, 0)
                Exit Sub
            End If
            LoadAccountByAmount(CDbl(e.Tag(0)), 0)
        End If
    End Sub

    ''' <summary>
    ''' Returns 1 when trial_balance has any row for the node's statement code, and -1 otherwise.
    ''' </summary>
    Private Function HasTrialRows(ByVal e As TreeGridNode) As Integer
        If MainDataSet.Tables("trial_balance").Select("statement_code ='" & CStr(e.Tag(0)) & "'").Length > 0 Then
            HasTrialRows = 1
        Else
            HasTrialRows = -1
        End If
    End Function

    ''' <summary>
    ''' Reads IsTally of the form row whose form_num equals e and compares the trimmed text with
    ''' "1". A missing form row makes the (0) index throw.
    ''' </summary>
    Private Function HasTallyRecord(ByVal e As Integer) As Boolean
        If MainDataSet.Tables("form").Select("form_num = " & e.ToString())(0)("IsTally").ToString().Trim() = "1" Then
            HasTallyRecord = True
        Else
            HasTallyRecord = False
        End If
    End Function

#Region "ContextMenuStrip Event"
    ''' <summary>
    ''' Sets which context-menu items are visible for the clicked taxonomy node, then opens a menu
    ''' at _lastMouseX and _lastMouseY. An exception, for example with no current node or a Tag with
    ''' too few items, is swallowed before any menu is shown.
    ''' </summary>
    Private Sub ShowTaxonomyContextMenu(ByVal e As Object, ByVal f As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles tgv_Taxonomy.CellMouseClick
        Try
            AddElementToolStripMenuItem.Visible = True
            ToolStripMenuItem2.Visible = True

            If NodeHasTrialData(tgv_Taxonomy.CurrentNode) Then
                DeleteElementToolStripMenuItem.Visible = True
                DeleteElementToolStripMenuItem1.Visible = True
            Else
                DeleteElementToolStripMenuItem.Visible = False
                DeleteElementToolStripMenuItem1.Visible = False
            End If
            ' With HasTrialRows giving 1 or -1, the schedule and note items show for nodes with
            ' trial_balance rows, and Case Else hides them for all others.
            Select Case HasTrialRows(tgv_Taxonomy.CurrentNode)
                Case 0
                    LinkScheduleToolStripMenuItem.Visible = True
                    LinkScheduleToolStripMenuItem1.Visible = True
                    RemoveSchduleToolStripMenuItem.Visible = True
                    RemoveScheduleToolStripMenuItem.Visible = True

                    AddNoteNoToolStripMenuItem.Visible = True
                    RemoveNoteNoToolStripMenuItem.Visible = True
                Case 1
                    LinkScheduleToolStripMenuItem.Visible = True
                    LinkScheduleToolStripMenuItem1.Visible = True
                    RemoveSchduleToolStripMenuItem.Visible = True
                    RemoveScheduleToolStripMenuItem.Visible = True

                    AddNoteNoToolStripMenuItem.Visible = True
                    RemoveNoteNoToolStripMenuItem.Visible = True
                Case 2
                    LinkScheduleToolStripMenuItem.Visible = True
                    LinkScheduleToolStripMenuItem1.Visible = True
                    RemoveSchduleToolStripMenuItem.Visible = True
                    RemoveScheduleToolStripMenuItem.Visible = True

                    AddNoteNoToolStripMenuItem.Visible = True
                    RemoveNoteNoToolStripMenuItem.Visible = True
                Case Else
                    LinkScheduleToolStripMenuItem.Visible = False
                    LinkScheduleToolStripMenuItem1.Visible = False
                    RemoveSchduleToolStripMenuItem.Visible = False
                    RemoveScheduleToolStripMenuItem.Visible = False

                    AddNoteNoToolStripMenuItem.Visible = False
                    RemoveNoteNoToolStripMenuItem.Visible = False
            End Select
            If tgv_Taxonomy.CurrentNode.Tag(3).ToString().Trim().ToLower().Contains("text_block_type") Then

                ' MouseButtons values: 1048576 is Left and 2097152 is Right. mdl_year becomes
                ' Original for a left click or no button, and Current for a right click.
                If CInt(f.Button) = 1048576 Then
                    mdl_year = CDec(Original)
                ElseIf CInt(f.Button) = 2097152 Then
                    mdl_year = CDec(Current)
                ElseIf f.Button = 0 Then
                    mdl_year = CDec(Original)
                End If

                Dim strBlockName As String = GetParentNodeLabel(tgv_Taxonomy.CurrentNode)
                Dim strMemName As String = GetTopLevelNodeText(tgv_Taxonomy.CurrentNode)
                'default textblock file
                If MainDataSet.Tables("Prefix").Select("prefix='" & CStr(tgv_Taxonomy.CurrentNode.Tag(0)) & "'").Length > 0 Then
                    AddFootNoteToolStripMenuItem.Visible = True
                    EditFootNoteToolStripMenuItem.Visible = True
                    RemoveFootNoteToolStripMenuItem.Visible = True

                    AddFootNoteToolStripMenuItem2.Visible = True
                    EditFootNoteToolStripMenuItem2.Visible = True
                    RemoveFootNoteToolStripMenuItem2.Visible = True

                    AddFootNoteToolStripMenuItem1.Visible = True
                    EditFootNoteToolStripMenuItem1.Visible = True
                    RemoveFootNoteToolStripMenuItem1.Visible = True
                Else
                    AddFootNoteToolStripMenuItem.Visible = False
                    EditFootNoteToolStripMenuItem.Visible = False
                    RemoveFootNoteToolStripMenuItem.Visible = False

                    AddFootNoteToolStripMenuItem2.Visible = False
                    EditFootNoteToolStripMenuItem2.Visible = False
                    RemoveFootNoteToolStripMenuItem2.Visible = False

                    AddFootNoteToolStripMenuItem1.Visible = False
                    EditFootNoteToolStripMenuItem1.Visible = False
                    RemoveFootNoteToolStripMenuItem1.Visible = False
                End If

            Else
                AddFootNoteToolStripMenuItem.Visible = False
                EditFootNoteToolStripMenuItem.Visible = False
                RemoveFootNoteToolStripMenuItem.Visible = False

                AddFootNoteToolStripMenuItem2.Visible = False
                EditFootNoteToolStripMenuItem2.Visible = False
                RemoveFootNoteToolStripMenuItem2.Visible = False

                AddFootNoteToolStripMenuItem1.Visible = False
                EditFootNoteToolStripMenuItem1.Visible = False
                RemoveFootNoteToolStripMenuItem1.Visible = False
            End If
            ' Right-click opens ContextMenuStrip1 only on blue nodes, which RefreshNodeIcons
            ' colours when they have children. Left-click always opens ContextMenuStrip3.
            If tgv_Taxonomy.CurrentNode.DefaultCellStyle.ForeColor = Color.Blue And CInt(f.Button) = 2097152 Then
                ContextMenuStrip1.Show(Me.tgv_Taxonomy, _lastMouseX, _lastMouseY)
            ElseIf CInt(f.Button) = 1048576 Then
                ContextMenuStrip3.Show(Me.tgv_Taxonomy, _lastMouseX, _lastMouseY)
            End If
        Catch ex As Exception
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' A single shared bold font used for every cell styled by SetNodeCellBoldFont, so no new Font
    ''' is made per cell.
    ''' </summary>
    Private Shared ReadOnly _boldCellFont As New Font("Verdana", 10.0F, FontStyle.Bold)

    Private Sub SetNodeCellBoldFont(ByVal e As AdvancedDataGridView.TreeGridNode, ByVal f As Integer)
        e.Cells(f).Style.ForeColor = Color.Blue
        e.Cells(f).Style.Font = _boldCellFont
    End Sub

    ''' <summary>
    ''' Colours each direct child blue when both NodeHasChildren and HasChildren hold, and black
    ''' otherwise. It then repeats for the parent until Parent is Nothing, so the siblings at every
    ''' ancestor level are recoloured. Exceptions stop the walk silently.
    ''' </summary>
    Private Sub RefreshNodeIcons(ByVal e As AdvancedDataGridView.TreeGridNode)
        Try
            For Each y As AdvancedDataGridView.TreeGridNode In e.Nodes
                If NodeHasChildren(y) And y.HasChildren Then
                    y.DefaultCellStyle.ForeColor = Color.Blue
                Else
                    y.DefaultCellStyle.ForeColor = Color.Black
                End If
            Next

            If e.Parent IsNot Nothing Then
                RefreshNodeIcons(e.Parent)
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
