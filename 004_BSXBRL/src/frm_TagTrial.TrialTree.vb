' Builds the form's two tree grids: the trial balance ledger tree and the taxonomy tree.
' FillTrialTree goes through the unmapped ledgers of the selected year that keep balances. For
' each ledger with vouchers it adds one top-level node and lets BuildTallyNodes add the children.
' It compares Dr and Cr voucher sums to flag mismatches, drops empty leaves and stores each node's
' index path in two hash tables. ApplyTallyLayout reads the flags from that pass, so it runs after
' it. LoadTaxonomyTree builds the taxonomy roots, and ProcessNodes walks a built Tally tree
' recursively to set context menus.
Imports System.IO
Imports System.Text
Partial Public Class frm_TagTrial
    Inherits System.Windows.Forms.Form

    Public Sub FillTrialTree()
        ' Select with no filter counts every row in the trial balance table, so double buffering
        ' depends on the table's total size, not on the year or the filters.
        If MainDataSet.Tables(BSEnum.T_TallyTrialBalance_New).Select.Length > 50 Then
            tgv_Tally.DoubleBuffered(True)
        Else
            tgv_Tally.DoubleBuffered(False)
        End If
        ' Per-run state is reset before any node is added. The mismatch flag later decides the
        ' layout, and the log builder is written out at the end only if text was added to it
        ' during this run.
        _isRefreshing = False
        _pendingNodes = New ArrayList
        _hasMismatch = False
        _logBuilder = New StringBuilder


        btn_ShowUntagged.Text = "Apply Filters"
        tgv_Tally.Nodes.Clear()

        ScheduleTable = New DataTable
        ' ScheduleTable starts as a full copy of the trial balance table, and the rows of the
        ' shown ledgers are appended to it again below.
        ScheduleTable = MainDataSet.Tables(BSEnum.T_TallyTrialBalance_New).Copy
        Dim ll_CategorizationID As Double = 0
        ' Only the two listed years map to a categorization ID. Any other year returns with the
        ' grid already cleared and before the path tables are reset.
        If cmb_Year.SelectedValue = "2015-16" Then
            ll_CategorizationID = Categorization.Year2015
        ElseIf cmb_Year.SelectedValue = "2016-17" Then
            ll_CategorizationID = Categorization.Year2016
        Else
            Exit Sub
        End If
        ht_TallyNodePath = rs.GetHashTable
        ht_TallyNodePath_New = rs.GetHashTable
        Dim COA_Rows() As DataRow
        ' All three WebCombo1 branches use the same filter: ledgers that keep balances in the
        ' chosen year, ordered by Group_Fix.
        If WebCombo1.SelectedValue = "1" Then
            COA_Rows = MainDataSet.Tables(BSEnum.T_TallyTrialBalance_New).Select("Maintain_Balances = 'Yes'  AND  GrpCaption10 = " & ll_CategorizationID, "Group_Fix")
        ElseIf WebCombo1.SelectedValue = "2" Then
            COA_Rows = MainDataSet.Tables(BSEnum.T_TallyTrialBalance_New).Select("Maintain_Balances = 'Yes'  AND  GrpCaption10 = " & ll_CategorizationID, "Group_Fix")
        Else
            COA_Rows = MainDataSet.Tables(BSEnum.T_TallyTrialBalance_New).Select("Maintain_Balances = 'Yes'  AND  GrpCaption10 = " & ll_CategorizationID, "Group_Fix")
        End If
        Dim dtm As DataTable = MainDataSet.Tables(BSEnum.T_TallyTrialBalance_New)
        dtm.DisableIndexes(True)

        For Each dr In COA_Rows
            ' A row becomes a top-level node only when its Mapped value is blank and
            ' CheckNodeHasVouchers reports vouchers for its COA.
            If Trim(dr("Mapped")) = "" Then

                If CheckNodeHasVouchers(CStr(dr("COA")), MainDataSet) Then
                    _isLeafPending = False
                    Dim tn As AdvancedDataGridView.TreeGridNode = tgv_Tally.Nodes.Add(dr("COA"))
                    Try
                        ' The first fifteen columns are copied by position into ScheduleTable. Any
                        ' failure here is ignored, so the node is still built.
                        ScheduleTable.Rows.Add(dr(0), dr(1), dr(2), dr(3), dr(4), dr(5), dr(6), dr(7), dr(8), dr(9), dr(10), dr(11), dr(12), dr(13), dr(14))
                    Catch ex As Exception
                    End Try

                    Dim isMapped As Boolean = rs.mapped.IsMappedLine(dr("COA"))
                    ' tn is re-read as the last top-level node, the one just added, so every later
                    ' step and the possible removal below act on this ledger.
                    tn = tgv_Tally.Nodes(tgv_Tally.Nodes.Count - 1)
                    ' The Tag holds two items: the row ID at index 0 and the ledger name at index
                    ' 1.
                    tn.Tag = New ArrayList
                    tn.Tag.Add(dr("ID"))
                    tn.Tag.Add(dr("Ledger_Name"))

                    tn.Cells(TrialChildColumns.COA_ID).Value = dr("PrimaryKey").ToString.Trim
                    If dr("IsGroupADefaultGroup").ToString.Trim = "" Then
                        tn.Cells(TrialChildColumns.IsGroupADefaultGroup).Value = ""
                    Else
                        ' Only a trimmed, case-insensitive YES marks the ledger as a default group
                        ' with an asterisk. Any other value shows blank.
                        tn.Cells(TrialChildColumns.IsGroupADefaultGroup).Value = IIf(dr("IsGroupADefaultGroup").ToString.Trim.ToUpper = "YES", "*", "")
                    End If

                    BuildTallyNodes(tn, MainDataSet, ll_CategorizationID, dtm)

                    ' Dr and Cr, in any letter case, map to the two AcSignBehaviour values. Any
                    ' other sign text is shown as it stands.
                    If dr("Sign").ToString.Trim.ToLower = "dr" Then
                        tn.Cells(TrialChildColumns.Sign).Value = AcSignBehaviour.Bakijama
                    ElseIf dr("Sign").ToString.Trim.ToLower = "cr" Then
                        tn.Cells(TrialChildColumns.Sign).Value = AcSignBehaviour.KaEttuj
                    Else
                        tn.Cells(TrialChildColumns.Sign).Value = dr("Sign")
                    End If

                    tn.Cells(TrialChildColumns.Amount).Value = GetDisplayAmount(CDbl(dr("Closing_Balance")))

                    Try
                        Dim dblAmount1 As Double = 0
                        Dim dblAmount2 As Double = 0

                        Try
                            ' Sums the Dr closing balances in the voucher table for this node's
                            ' group, resolved through ResolveTagPath so merged ledgers match on
                            ' their merged name. When no rows match, SUM gives DBNull and CDbl
                            ' throws, so the catch sets 0.
                            dblAmount1 = CDbl(GetDisplayAmount(CDbl(mdl_Voucher.Tables(T_Map_DayBook_09).Compute("SUM(Closing_Balance)", "Sign = 'Dr' AND PrimaryKey = '" & Replace(ResolveTagPath(CStr(tn.Cells(TrialChildColumns.Group_Fix).Value)), "'", "''") & "' AND GrpCaption10 = " & ll_CategorizationID))))
                        Catch ex As Exception
                            dblAmount1 = 0.00
                        End Try

                        Try
                            dblAmount2 = CDbl(GetDisplayAmount(CDbl(mdl_Voucher.Tables(T_Map_DayBook_09).Compute("SUM(Closing_Balance)", "Sign = 'Cr' AND PrimaryKey = '" & Replace(ResolveTagPath(CStr(tn.Cells(TrialChildColumns.Group_Fix).Value)), "'", "''") & "' AND GrpCaption10 = " & ll_CategorizationID))))
                        Catch ex As Exception
                            dblAmount2 = 0.00
                        End Try


                        ' The larger side sets the sign, and the difference is shown positive. For
                        ' example, Dr 500 and Cr 200 give Bakijama with 300.00, and Dr 200 and Cr
                        ' 500 give KaEttuj with 300.00. Both cases set the mismatch flag.
                        If dblAmount1 > dblAmount2 Then
                            _hasMismatch = True
                            tn.Cells(TrialChildColumns.Sign).Value = AcSignBehaviour.Bakijama
                            tn.Cells(TrialChildColumns.Difference).Value = rs.FormatNumeric(Val(dblAmount1 - dblAmount2), "N2")
                        ElseIf dblAmount2 > dblAmount1 Then
                            _hasMismatch = True
                            tn.Cells(TrialChildColumns.Sign).Value = AcSignBehaviour.KaEttuj
                            tn.Cells(TrialChildColumns.Difference).Value = rs.FormatNumeric(Val(-dblAmount1 + dblAmount2), "N2")
                        Else
                            ' When the sums are equal, including both 0, the Sign cell takes the
                            ' Amount cell's value and Difference is left empty.
                            tn.Cells(TrialChildColumns.Sign).Value = tn.Cells(TrialChildColumns.Amount).Value
                            tn.Cells(TrialChildColumns.Difference).Value = ""
                        End If

                        FormatNodeAmounts(tn, False)

                    Catch ex As Exception
                    End Try

                    ' A leaf gets the balance-based context menu only when the day book holds
                    ' entries for this ledger in the chosen year. A parent instead has its totals
                    ' recalculated, starting from its first child.
                    If Not tn.HasChildren Then
                        _isLeafPending = False
                        If MainDataSet.Tables(BSEnum.T_Map_DayBook_09).Select("Ledger_Name='" & Replace(CStr(dr("COA")), "'", "''") & "' AND GrpCaption10 = " & ll_CategorizationID).Length > 0 Then
                            FormatTallyChildContextMenuAsPerBalance(tn)
                        End If

                    Else
                        RecalculateParentTotals(tn.Nodes(0))

                    End If

                    RecalcNodeTotals(tn)

                    ' A leaf whose amount is zero is dropped. It is always the last top-level
                    ' node, so removing it does not shift any index path already stored for
                    ' earlier ledgers.
                    If CDbl(tn.Cells(TrialChildColumns.Amount).Value) = 0 And tn.HasChildren = False Then
                        tgv_Tally.Nodes.Remove(tn)
                    Else

                        Try
                            ' Paths are kept per COA and per PrimaryKey. The first path for a key
                            ' is stored, and a later path replaces it only when this node is a
                            ' leaf. Errors from either table are ignored.
                            If ht_TallyNodePath(dr("COA")) Is Nothing Then
                                ht_TallyNodePath.Add(dr("COA"), tgv_Tally.FullIndexPath(tn))
                            ElseIf Not tn.HasChildren Then
                                ht_TallyNodePath(dr("COA")) = tgv_Tally.FullIndexPath(tn)
                            End If

                            If ht_TallyNodePath_New(dr("PrimaryKey")) Is Nothing Then
                                ht_TallyNodePath_New.Add(dr("PrimaryKey"), tgv_Tally.FullIndexPath(tn))
                            ElseIf Not tn.HasChildren Then
                                ht_TallyNodePath_New(dr("PrimaryKey")) = tgv_Tally.FullIndexPath(tn)
                            End If

                        Catch ex As Exception
                        End Try
                        ' Styles are applied only to kept nodes: parents get the total style and
                        ' leaves the subtotal style.
                        If tn.HasChildren Then
                            ApplyTotalStyle(tn)
                        ElseIf Not tn.HasChildren Then
                            ApplySubtotalStyle(tn)
                        End If
                    End If
                End If
            End If
        Next

        Dim ll_Count As Integer = _pendingNodes.Count
        Dim ll_Index As Integer = 0
        ' The layout must follow the loop because it reads the mismatch flag set there.
        ApplyTallyLayout()
        RecalculateBalances()

        Try
            ' Any collected log text is appended to TrialMismatch.log in the settings folder.
            ' Write failures are ignored.
            If _logBuilder.ToString.Trim <> "" Then
                Dim Sw As StreamWriter = New StreamWriter(GetSettingsPath() & "\TrialMismatch.log", True)
                Sw.WriteLine(_logBuilder.ToString)
                Sw.Flush()
                Sw.Close()
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Gives the ledger name in its merged form. With COA Cash and PrimaryKey Cash-HO the result is
    ''' "Cash (Merge As Cash-HO)". When the key is blank or equals the COA, the trimmed COA is
    ''' returned. When no row matches, the input comes back unchanged. An unlisted year leaves the
    ''' ID at 0.
    ''' </summary>
    Private Function ResolveTagPath(aa As String) As String
        Dim la As Integer = 0
        If cmb_Year.SelectedValue = "2015-16" Then
            la = Categorization.Year2015
        ElseIf cmb_Year.SelectedValue = "2016-17" Then
            la = Categorization.Year2016
        End If

        Dim dr As DataRow() = MainDataSet.Tables(BSEnum.T_TallyTrialBalance_New).Select("COA ='" & Replace(aa, "'", "''") & "' AND GrpCaption10=" & la)
        If dr.Length > 0 Then
            Return CStr(IIf(Trim(dr(0)("COA")) = Trim(dr(0)("PrimaryKey")) Or Trim(dr(0)("PrimaryKey")) = "", Trim(dr(0)("COA")), Trim(dr(0)("COA")) & " (Merge As " & Trim(dr(0)("PrimaryKey")) & ")"))
        Else
            Return aa
        End If

    End Function

    Private Sub ApplyTallyLayout()
        Dim la As Integer = 0
        If cmb_Year.SelectedValue = "2015-16" Then
            la = Categorization.Year2015
        ElseIf cmb_Year.SelectedValue = "2016-17" Then
            la = Categorization.Year2016
        End If
        ' The Sign, Difference, Debit and Credit columns appear only when FillTrialTree found a
        ' Dr/Cr mismatch. Amount then narrows to 100 to make room, and otherwise widens to 150.
        If _hasMismatch Then
            tgv_Tally.Columns(TrialChildColumns.Sign).Visible = True
            tgv_Tally.Columns(TrialChildColumns.Difference).Visible = True
            tgv_Tally.Columns(TrialChildColumns.DebitAmount).Visible = True
            tgv_Tally.Columns(TrialChildColumns.CreditAmount).Visible = True
            tgv_Tally.Columns(TrialChildColumns.Amount).Width = 100
        Else
            tgv_Tally.Columns(TrialChildColumns.Sign).Visible = False
            tgv_Tally.Columns(TrialChildColumns.Difference).Visible = False
            tgv_Tally.Columns(TrialChildColumns.DebitAmount).Visible = False
            tgv_Tally.Columns(TrialChildColumns.CreditAmount).Visible = False
            tgv_Tally.Columns(TrialChildColumns.Amount).Width = 150
        End If
        ' When the year has added ledgers, OriginalName is shown and takes COA_ID's current width.
        ' COA_ID is then widened to 200 and renamed, so these two lines must stay in this order.
        If MainDataSet.Tables(BSEnum.T_TallyTrialBalance_New).Select("IsAddedLedger = 'Yes' AND GrpCaption10 = " & la).Length > 0 Then
            tgv_Tally.Columns(TrialChildColumns.OriginalName).Visible = True
            tgv_Tally.Columns(TrialChildColumns.OriginalName).Width = tgv_Tally.Columns(TrialChildColumns.COA_ID).Width
            tgv_Tally.Columns(TrialChildColumns.COA_ID).Width = 200
            tgv_Tally.Columns(TrialChildColumns.COA_ID).HeaderText = "Merged Ledger"
        Else
            tgv_Tally.Columns(TrialChildColumns.OriginalName).Visible = False
            tgv_Tally.Columns(TrialChildColumns.COA_ID).HeaderText = "Ledger"
        End If
        ' ApplyViewMode runs last, with no sender or event args, once the columns are set.
        ApplyViewMode(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Walks the Tally tree depth first, visiting each parent before its children. A node gets the
    ''' balance-based menu when the day book has rows for its OriginalName in the given year, and
    ''' the plain menu otherwise. Called with no parent, it starts from the top-level nodes.
    ''' </summary>
    Private Sub ProcessNodes(ll_CategorizationID As Integer, Optional parentNode As AdvancedDataGridView.TreeGridNode = Nothing)
        Dim tn As AdvancedDataGridView.TreeGridNode
        If parentNode Is Nothing Then
            For Each tn In tgv_Tally.Nodes
                If MainDataSet.Tables(BSEnum.T_Map_DayBook_09).Select("Ledger_Name='" & Replace(CStr(tn.Cells(TrialChildColumns.OriginalName).Value), "'", "''") & "' AND GrpCaption10 = " & ll_CategorizationID).Length > 0 Then
                    FormatTallyChildContextMenuAsPerBalance(tn)
                Else
                    FormatTallyChildContextMenu(tn)
                End If
                ProcessNodes(ll_CategorizationID, tn)
            Next
        Else
            For Each childNode As AdvancedDataGridView.TreeGridNode In parentNode.Nodes
                If MainDataSet.Tables(BSEnum.T_Map_DayBook_09).Select("Ledger_Name='" & Replace(CStr(childNode.Cells(TrialChildColumns.OriginalName).Value), "'", "''") & "' AND GrpCaption10 = " & ll_CategorizationID).Length > 0 Then
                    FormatTallyChildContextMenuAsPerBalance(childNode)
                Else
                    FormatTallyChildContextMenu(childNode)
                End If
                ProcessNodes(ll_CategorizationID, childNode)
            Next
        End If
    End Sub

    Private Sub LoadTaxonomyTree()
        BuildTables()
        tgv_Taxonomy.Nodes.Clear()
        _nodeIndexPaths = rs.GetHashTable
        ht_TaxonomyNodePath = rs.GetHashTable
        ' _isLinking stays True while the tree is built and is cleared only after balances are
        ' recalculated.
        _isLinking = True
        ' Only rows with ParentID 0 are read here as roots.
        Dim TaxonomyRows() As DataRow = MainDataSet.Tables(BSEnum.T_Taxonomy).Select("ParentID = 0")
        For Each dr In TaxonomyRows
            ' A failure for one root is swallowed, so the remaining roots are still processed.
            Try
                ' A fresh key builder for each root means each root's key log is written out
                ' separately at the end of its own iteration.
                _keyBuilder = New StringBuilder
                Dim addedNode As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes.Add("")
                Dim tn As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes(0)
                Dim trNode As TreeNode = New TreeNode
                tn.Tag = New ArrayList
                tn.Tag.Add(dr("ID"))
                tn.Nodes.Add(New AdvancedDataGridView.TreeGridNode)
                Try
                    tn.Cells(TaxonomyColumns.Element).Value = dr("Element")
                Catch ex As Exception
                End Try
                tn.ImageIndex = 0
                ' The root's ID, as a string, is linked to _lastTaxonomyPath only the first time
                ' it is seen. A repeated ID keeps its earlier path.
                If ht_TaxonomyNodePath(CStr(tn.Tag(0))) Is Nothing Then
                    ht_TaxonomyNodePath.Add(CStr(tn.Tag(0)), _lastTaxonomyPath)
                End If
                ' WebCombo1 picks the tag column and the mode passed on: 1 uses COA_Tag, 2 uses
                ' Tally_Tag, and any other value uses Merge_Tag with 3.
                If WebCombo1.SelectedValue = "1" Then
                    PopulateTreeNodes(dr, tn, MainDataSet.Tables(BSEnum.T_Taxonomy), "COA_Tag", 1)
                ElseIf WebCombo1.SelectedValue = "2" Then
                    PopulateTreeNodes(dr, tn, MainDataSet.Tables(BSEnum.T_Taxonomy), "Tally_Tag", 2)
                Else
                    PopulateTreeNodes(dr, tn, MainDataSet.Tables(BSEnum.T_Taxonomy), "Merge_Tag", 3)
                End If
                If _keyBuilder.ToString.Trim <> "" Then
                    Dim Sw As StreamWriter = New StreamWriter(GetSettingsPath() & "\TaxonomyKeys.log", True)
                    Sw.WriteLine(_keyBuilder.ToString)
                    Sw.Flush()
                    Sw.Close()
                End If
            Catch ex As Exception
            End Try
        Next
        RecalculateBalances()
        _isLinking = False
        ' Assumes at least one root was added. The first root is expanded, the wait form is closed
        ' with any error ignored, and WebCombo1 is reset to its first entry.
        tgv_Taxonomy.Nodes(0).Expand()
        Try
            WaitForm.Close()
        Catch ex As Exception
        End Try
        WebCombo1.SelectedIndex = 0
    End Sub

End Class
