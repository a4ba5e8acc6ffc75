' Imports the previous year's trial-balance tagging into the current year inside the tagging form,
' and keeps the debit/credit totals of the tally tree consistent. ProcessTrialTally reads the
' source year's rows from the "Head" table and matches each ledger against ScheduleTable for the
' target year. For each match it writes a summed balance into one column of the taxonomy grid,
' then hands off to the form's roll-up, save and refresh routines. The tally-tree helpers share
' one cell layout: amount/side pairs in columns 4/5, 6/7 and 8/9, where columns 8/9 are derived
' from the other two pairs. FormatNodeAmounts and RecalculateParentTotals call each other to push
' a change from a node up to the root.
Imports CustomMessageBox
Imports AdvancedDataGridView

Partial Public Class frm_TagTrial
    Inherits System.Windows.Forms.Form

#Region "Import Trial from Previous Years"
    ''' <summary>
    ''' Copies tagged amounts from the source year into the target year. It asks before overwriting
    ''' target-year rows, and it stops without changes when the source year has no rows.
    ''' </summary>
    Private Sub ProcessTrialTally()
        Try

            ' These defaults are replaced in both year branches below; any other combo value exits
            ' before they are used.
            Dim CurrentYear As Integer = ImportYear.Year1
            Dim LastYear As Integer = ImportYear.Year2
            Dim NumberLevel As Integer = 0

            ' Current-year import fills the Balancesheet column and uses AppSettings.Original as
            ' target and Current as source; last-year import swaps the two years and fills the
            ' ProfitAndLoss column.
            If cmb_Year.SelectedValue = YearType.CurrentYear Then
                CurrentYear = CInt(AppHelpers.AppSettings.Original)
                LastYear = CInt(AppHelpers.AppSettings.Current)
                NumberLevel = tgv_Taxonomy.Columns(XBRLTaxonomy.Balancesheet).Index
            ElseIf cmb_Year.SelectedValue = YearType.LastYear Then
                CurrentYear = CInt(AppHelpers.AppSettings.Current)
                LastYear = CInt(AppHelpers.AppSettings.Original)
                NumberLevel = tgv_Taxonomy.Columns(XBRLTaxonomy.ProfitAndLoss).Index
            Else
                Exit Sub
            End If

            Dim dt As DataTable = getTable(MainDataSet, "Head")
            ' The source year must have rows in Head; otherwise the else branch shows a message
            ' and nothing is imported.
            If dt.Select("Year1_Year2 = " & LastYear).Length > 0 Then
                If cmb_Year.SelectedValue = YearType.CurrentYear Then
                    ' This checks for target-year rows, since CurrentYear equals Original in this
                    ' branch; only then does the user get a Yes/No overwrite prompt.
                    If MainDataSet.Tables("Head").Select("Year1_Year2 = " & AppHelpers.AppSettings.Original).Length > 0 Then
                        If CustomMessageBox(YearOverwriteMsg, Title:="Balance Sheet Information Alert", buttons:=MessageBoxButtons.YesNo, icon:=MessageBoxIcon.Warning) = DialogResult.No Then
                            Exit Sub
                        End If
                    End If
                Else
                    If MainDataSet.Tables("Head").Select("Year1_Year2 = " & AppHelpers.AppSettings.Current).Length > 0 Then
                        If CustomMessageBox(YearOverwriteMsg, Title:="P & L Information Alert", buttons:=MessageBoxButtons.YesNo, icon:=MessageBoxIcon.Warning) = DialogResult.No Then
                            Exit Sub
                        End If
                    End If
                End If

                ' Runs only after the overwrite prompt passes, before any tree cells are cleared
                ' or written.
                UpdateYearColumns(CurrentYear, True)

            Else
                ' This branch is reached only when Head has no rows for the source year. Each
                ' result variable is discarded; the message is informational only.
                If cmb_Year.SelectedValue = YearType.CurrentYear Then
                    Dim RemoteMessageBoxResult = CustomMessageBox(BalanceSheetAlreadyImportMsg)
                Else
                    Dim RemoteMessageBoxResult = CustomMessageBox(PnLAlreadyImportMsg)
                End If
                Exit Sub
            End If
            ' The progress range is the number of source rows plus one, e.g. 12 rows gives a range
            ' of 0 to 13.
            lbxmlexp.Set(0, dt.Select("Year1_Year2 = " & LastYear).Length + 1)
            LoadData("Pending Process of Adding Information")

            ' Keys are ledger names already handled in this run, so a ledger that appears on
            ' several source rows is imported only once.
            Dim htTallyName As Hashtable
            htTallyName = GeneralFunction.CreateHashTable

            ' Blanks the target column under the first root node, so amounts from an earlier
            ' import do not mix with the new ones. The root node's own cell is not cleared.
            ClearCellValues(If(tgv_Taxonomy.Nodes.Count > 0, tgv_Taxonomy.Nodes(0), Nothing), NumberLevel)

            Dim dtLastYearTrial As DataRow() = dt.Select("Year1_Year2 = " & LastYear)
            Dim sel As DataRow

            For Each sel In dtLastYearTrial
                LoadData("Adding Information " & sel("Tally_Ledger") & "...")

                'Check All Tally Ledgers of last Year and check if it is already imported in current Year
                If htTallyName.Item(GetStringFromObject(sel("Tally_Ledger").ToString)) Is Nothing Then
                    htTallyName.Add(GetStringFromObject(sel("Tally_Ledger")), GetStringFromObject(sel("Tally_Ledger")))

                    ' A ledger is imported only if ScheduleTable also holds it for the target
                    ' year; ledgers that exist only in the source year are skipped.
                    If ScheduleTable.Select("Tally_Ledger='" & C(sel("Tally_Ledger")) & "' and Year1_Year2=" & CurrentYear).Length > 0 Then
                        Try

                            ' If several target-year rows share the ledger name, only the first is
                            ' used.
                            Dim dtrCurrentTrial As DataRow = ScheduleTable.Select("Tally_Ledger='" & C(sel("Tally_Ledger")) & "' and Year1_Year2=" & CurrentYear)(0)
                            Dim oTgvRow As TreeGridNode
                            Dim OpeningBal As Double

                            oTgvRow = FindTaxonomyNodeByKey(sel("Taxonomy_Tag"))
                            If oTgvRow IsNot Nothing Then
                                ' In VB, And binds tighter than Or. A row qualifies when it is a
                                ' Balancesheet node with side "Dr", a ProfitAndLoss node with side
                                ' "Cr", or it has a blank or "-" side regardless of node type.
                                If (Trim(MyH.ValToEmptyString(IsBsOrPl(oTgvRow))) = "Balancesheet") And MyH.ValToEmptyString(Trim(GetStringFromObject(dtrCurrentTrial("Value_FC_Dr")))) = "Dr" Or _
             (Trim(MyH.ValToEmptyString(IsBsOrPl(oTgvRow))) = "ProfitAndLoss") And MyH.ValToEmptyString(Trim(GetStringFromObject(dtrCurrentTrial("Value_FC_Dr")))) = "Cr" Or _
             (MyH.ValToEmptyString(Trim(GetStringFromObject(dtrCurrentTrial("Value_FC_Dr")))) = "" Or MyH.ValToEmptyString(Trim(GetStringFromObject(dtrCurrentTrial("Value_FC_Dr")))) = "-") Then

                                    Try
                                        ' Sums Value_FC over every target-year row with this
                                        ' taxonomy tag. If Compute returns no value and CDbl
                                        ' throws, the catch sets the balance to 0.
                                        OpeningBal = CDbl(GetStringFromObject(_tallyTable.Compute("Sum(Value_FC)", "Taxonomy_Tag='" & C(sel("Taxonomy_Tag")) & "' and Year1_Year2=" & CurrentYear)))
                                    Catch ex As Exception
                                        OpeningBal = 0
                                    End Try
                                    Dim OpeningNode As TreeGridNode = FindTallyNode(sel("Tally_Ledger"))
                                    If OpeningNode IsNot Nothing Then
                                        ' This runs before the cell write below; afterwards the
                                        ' taxonomy node shows OpeningBal in the column chosen by
                                        ' the year selection.
                                        AccumulateNodeTotals(OpeningNode, CurrentYear, oTgvRow, OpeningBal)

                                        oTgvRow.Cells(NumberLevel).Value = OpeningBal

                                        ' IsCredit is a form-level flag set from the node's
                                        ' Tag(3). It is set here, before the processing calls
                                        ' below.
                                        If IsRowIncluded(oTgvRow.Tag(3)) Then
                                            IsCredit = True
                                        Else
                                            IsCredit = False
                                        End If
                                        ' The two branches differ only in the extra RollUpColumn
                                        ' on the parent for group nodes. In both, a node whose key
                                        ' has a suffix goes to ProcessTaxonomyKey, and one without
                                        ' a suffix goes to LoadAccountByAmount.
                                        If Trim(oTgvRow.Tag(4).ToString).Contains("Group") Then
                                            RollUpColumn(oTgvRow.Parent, CurrentYear, NumberLevel)
                                            If GetNodeSuffix(oTgvRow.Tag(0)) <> "" Then
                                                ProcessTaxonomyKey(oTgvRow.Tag(0), NumberLevel, CurrentYear, 0)
                                            Else
                                                LoadAccountByAmount(oTgvRow.Tag(0), 0)
                                            End If
                                        Else
                                            If GetNodeSuffix(oTgvRow.Tag(0)) <> "" Then
                                                ProcessTaxonomyKey(oTgvRow.Tag(0), NumberLevel, CurrentYear, 0)
                                            Else
                                                LoadAccountByAmount(oTgvRow.Tag(0), 0)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                        End Try

                    End If
                End If
            Next

            ' Saving, refreshing the tally tree and reprocessing nodes happen once, after all
            ' ledgers, rather than once per ledger.
            LoadData("Page Sorting Process")
            SaveTagChanges()
            RefreshTallyNodes(Nothing)
            ProcessNodes(CurrentYear, Nothing)

            HideWaitDialog()
        Catch ex As Exception
            ' The wait dialog is closed on both the success and failure paths so it is never left
            ' open.
            HideWaitDialog()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Walks the subtree depth first and blanks the given column on every descendant. The passed
    ''' node itself is left unchanged, and Nothing is a no-op.
    ''' </summary>
    Private Sub ClearCellValues(ByVal node As TreeGridNode, ByVal columnIndex As Integer)
        If node IsNot Nothing Then
            For Each childNode As TreeGridNode In node.Nodes
                childNode.Cells(columnIndex).Value = ""
                ClearCellValues(childNode, columnIndex)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The Import button is shown only for the last-year choice, and only when the remote store
    ''' reports the user's last-year file. For example, Current = 2023 labels it "Import 2022-2023".
    ''' </summary>
    Private Sub UpdateImportState(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Year.SelectedIndexChanged

        If cmb_Year.SelectedValue = YearType.LastYear Then
            If _remoteServer.CheckIfExists(GetUserId, GetUserId & LastTrialBalanceSheetData & AppHelpers.AppSettings.Current & ".xbrl" & AppHelpers.AppSettings.CompanyId & FilePath, AppHelpers.AppSettings.ConnectionStatus) Then
                btn_Import.Text = "Import " & (CDbl(AppHelpers.AppSettings.Current) - 1).ToString & "-" & AppHelpers.AppSettings.Current
                btn_Import.Visible = True
            Else
                btn_Import.Visible = False
            End If
        Else
            btn_Import.Visible = False
        End If

        ' The tree is rebuilt only when _isDirty is set. FillTrialTree is queued with BeginInvoke
        ' when IsFormUIThreadCall is true, so it runs after this handler returns; otherwise Invoke
        ' blocks until it finishes.
        If _isDirty Then
            RefreshTrialTree()
            If IsFormUIThreadCall() Then
                Dim dd As IAsyncResult = BeginInvoke(New DoProcess(AddressOf FillTrialTree))
            Else
                Dim dd = Invoke(New DoProcess(AddressOf FillTrialTree))
            End If

            SplitSelectedEntries()
        End If
    End Sub

    ''' <summary>
    ''' True when TrialMap has at least one row for the ledger name.
    ''' </summary>
    Private Function HasPrimaryEntry(ByVal strTallyLedger As String) As Boolean
        If getTable(MainDataSet, "TrialMap").Select("Tally_Ledger='" & C(strTallyLedger) + "'").Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' True when TrialMap maps at least one ledger to the tag.
    ''' </summary>
    Private Function HasSecondaryEntry(ByVal strTag As String) As Boolean
        If getTable(MainDataSet, "TrialMap").Select("Taxonomy_Tag='" & C(strTag) + "'").Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' The Integer tag is put into the filter without quotes, so it is compared as a number against
    ''' Taxonomy_Tag.
    ''' </summary>
    Private Function HasRowForCode(ByVal strTag As Integer) As Boolean
        If getTable(MainDataSet, "Taxonomy").Select("Taxonomy_Tag=" & C(strTag)).Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Opens the tally context menu at the last recorded mouse position on right-click. The listed
    ''' items are hidden in every case. ExpandAll alone keeps its previous visibility for a parent
    ''' node whose code HasTallyEntries accepts.
    ''' </summary>
    Private Sub ShowTallyContextMenu(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles tgv_Tally.CellMouseClick
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            If tgv_Tally.CurrentNode IsNot Nothing Then
                If tgv_Tally.CurrentNode.HasChildren = False Then
                    ToolStripMenuItem6.Visible = False
                    CreateGroupLedgerToolStripMenuItem.Visible = False
                    DeleteSplittedEntriesToolStripMenuItem.Visible = False
                    UpdateSplittedEntriesToolStripMenuItem.Visible = False
                    ExpandAllToolStripMenuItem.Visible = False
                    SearchInTaxonomyToolStripMenuItem.Visible = False
                Else
                    If HasTallyEntries(tgv_Tally.CurrentNode.Cells(1).Value) Then
                        ToolStripMenuItem6.Visible = False
                        CreateGroupLedgerToolStripMenuItem.Visible = False
                        DeleteSplittedEntriesToolStripMenuItem.Visible = False
                        UpdateSplittedEntriesToolStripMenuItem.Visible = False
                        SearchInTaxonomyToolStripMenuItem.Visible = False
                    Else
                        ToolStripMenuItem6.Visible = False
                        CreateGroupLedgerToolStripMenuItem.Visible = False
                        DeleteSplittedEntriesToolStripMenuItem.Visible = False
                        UpdateSplittedEntriesToolStripMenuItem.Visible = False
                        ExpandAllToolStripMenuItem.Visible = False
                        SearchInTaxonomyToolStripMenuItem.Visible = False
                    End If
                End If

            Else
                ToolStripMenuItem6.Visible = False
                CreateGroupLedgerToolStripMenuItem.Visible = False
                DeleteSplittedEntriesToolStripMenuItem.Visible = False
                UpdateSplittedEntriesToolStripMenuItem.Visible = False
                ExpandAllToolStripMenuItem.Visible = False
                SearchInTaxonomyToolStripMenuItem.Visible = False
            End If
            ContextMenuStrip4.Show(tgv_Tally, _lastMouseX, _lastMouseY)
        End If
    End Sub
    Private Sub HandleCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    End Sub

    ''' <summary>
    ''' Derives the node's 8/9 pair from 4/5 and 6/7. Equal sides add up: 100 Dr and 30 Dr give
    ''' 130.00 Dr. Opposite sides net against each other: 100 Dr and 30 Cr give 70.00 Dr, while 30
    ''' Dr and 100 Cr give 70.00 Cr. A zero difference takes the side in column 5.
    ''' </summary>
    Private Sub FormatNodeAmounts(ByVal node As TreeGridNode, Optional ByVal updateParents As Boolean = True)
        Try
            If Trim(MyH.ValToEmptyString(GetStringFromObject(node.Cells(5).Value))) = Trim(MyH.ValToEmptyString(GetStringFromObject(node.Cells(7).Value))) Then
                node.Cells(8).Value = (CDbl(GetStringFromObject(node.Cells(4).Value)) + CDbl(GetStringFromObject(node.Cells(6).Value))).ToString("0.00")
                node.Cells(9).Value = node.Cells(5).Value
            Else
                Dim difference As Double = 0
                difference = CDbl(GetStringFromObject(node.Cells(4).Value)) - CDbl(GetStringFromObject(node.Cells(6).Value))
                If difference >= 0 Then
                    node.Cells(8).Value = Val(difference).ToString("0.00")
                    node.Cells(9).Value = node.Cells(5).Value
                Else
                    node.Cells(8).Value = Val(Math.Abs(difference)).ToString("0.00")
                    node.Cells(9).Value = node.Cells(7).Value
                End If
            End If
            ' RecalculateParentTotals calls back here with updateParents False. It does the upward
            ' walk itself, so the two methods never recurse into each other.
            If updateParents Then
                RecalculateParentTotals(node)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sums the children's 8/9 pairs, with Dr as plus and Cr as minus. It queues the node in
    ''' _pendingNodes and sets _isRefreshing when the absolute sum, rounded to 2 places, differs
    ''' from the node's column 8 and the node's code passes HasTallyEntries. The side is not
    ''' compared, so 50 Dr against 50 Cr counts as a match.
    ''' </summary>
    Private Sub RecalcNodeTotals(ByVal node As TreeGridNode)
        Dim total As Double = 0
        For Each childNode As TreeGridNode In node.Nodes
            If childNode.Cells(9).Value = "Dr" Then
                total = total + childNode.Cells(8).Value
            Else
                total = total - childNode.Cells(8).Value
            End If
        Next
        If node.HasChildren Then
            If FormatAmount(CStr(Math.Abs(total)), 2) <> FormatAmount(CStr(Math.Abs(Val(node.Cells(8).Value))), 2) And HasTallyEntries(node.Cells(1).Value) Then
                _isRefreshing = True
                _pendingNodes.Add(node)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Nets all siblings' 4/5 and 6/7 pairs into the parent, then recomputes the parent's 8/9 pair
    ''' and repeats one level up until the root is reached. For example, children at 100 Dr and 40
    ''' Cr give the parent 60.00 Dr, and a zero net is written as Dr.
    ''' </summary>
    Private Sub RecalculateParentTotals(ByVal node As TreeGridNode)
        Try
            If node.Parent IsNot Nothing Then
                Dim openingTotal As Double = 0
                Dim movementTotal As Double = 0
                For Each childNode As TreeGridNode In node.Parent.Nodes
                    If childNode.Cells(5).Value = "Dr" Then
                        openingTotal = openingTotal + childNode.Cells(4).Value
                    Else
                        openingTotal = openingTotal - childNode.Cells(4).Value
                    End If
                    If childNode.Cells(7).Value = "Dr" Then
                        movementTotal = movementTotal + childNode.Cells(6).Value
                    Else
                        movementTotal = movementTotal - childNode.Cells(6).Value
                    End If
                Next

                ' For a parent whose code passes HasTallyEntries, only the 4/5 pair is rewritten
                ' and its own 6/7 pair is kept. Other parents get both pairs from their children.
                If HasTallyEntries(node.Parent.Cells(1).Value) Then
                    If openingTotal >= 0 Then
                        node.Parent.Cells(5).Value = "Dr"
                        node.Parent.Cells(4).Value = Val(openingTotal).ToString("0.00")
                    Else
                        node.Parent.Cells(5).Value = "Cr"
                        node.Parent.Cells(4).Value = Val(Math.Abs(openingTotal)).ToString("0.00")
                    End If
                    FormatNodeAmounts(node.Parent, False)
                Else
                    If openingTotal >= 0 Then
                        node.Parent.Cells(5).Value = "Dr"
                        node.Parent.Cells(4).Value = Val(openingTotal).ToString("0.00")
                    Else
                        node.Parent.Cells(5).Value = "Cr"
                        node.Parent.Cells(4).Value = Val(Math.Abs(openingTotal)).ToString("0.00")
                    End If
                    If movementTotal >= 0 Then
                        node.Parent.Cells(7).Value = "Dr"
                        node.Parent.Cells(6).Value = Val(movementTotal).ToString("0.00")
                    Else
                        node.Parent.Cells(7).Value = "Cr"
                        node.Parent.Cells(6).Value = Val(Math.Abs(movementTotal)).ToString("0.00")
                    End If
                    FormatNodeAmounts(node.Parent, False)
                End If
                ' Recursion stops at a root node. An exception at any level ends the upward walk
                ' there.
                RecalculateParentTotals(node.Parent)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Nets the siblings' 8/9 pairs into the parent, rounded to 2 places and stored as Double, and
    ''' goes only one level up. A parent that fails HasTallyEntries gets the result in 4/5; one that
    ''' passes gets it in 8/9.
    ''' </summary>
    Private Sub SetParentSummary(ByVal node As TreeGridNode)
        Dim total As Double
        If node.Parent IsNot Nothing Then
            total = 0
            For Each childNode As TreeGridNode In node.Parent.Nodes
                If childNode.Cells(9).Value = "Dr" Then
                    total = total + childNode.Cells(8).Value
                Else
                    total = total - childNode.Cells(8).Value
                End If
            Next
            If Not HasTallyEntries(node.Parent.Cells(1).Value) Then
                If total >= 0 Then
                    node.Parent.Cells(5).Value = "Dr"
                    node.Parent.Cells(4).Value = CDbl(total.ToString("0.00"))
                Else
                    node.Parent.Cells(5).Value = "Cr"
                    node.Parent.Cells(4).Value = Math.Abs(CDbl(total.ToString("0.00")))
                End If
            Else
                If total >= 0 Then
                    node.Parent.Cells(9).Value = "Dr"
                    node.Parent.Cells(8).Value = CDbl(total.ToString("0.00"))
                Else
                    node.Parent.Cells(9).Value = "Cr"
                    node.Parent.Cells(8).Value = Math.Abs(CDbl(total.ToString("0.00")))
                End If
            End If
        End If
    End Sub

End Class
