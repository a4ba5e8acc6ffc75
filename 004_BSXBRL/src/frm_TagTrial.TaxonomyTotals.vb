' Tallies amounts from the tally tree (tgv_Tally) into the taxonomy tree (tgv_Taxonomy) for the
' period picked in cmb_Year, keeping _tallyTable, AuxTable and the 明細 table of MainDataSet in
' step. Only the two recognised combo texts select a period and target column; any other selection
' makes these methods do nothing. UpdateTaxonomyTotals walks every tally row, and
' AccumulateNodeTotals descends to the leaves that have a total rate, adds a signed amount to a
' running total and rewrites that leaf's _tallyTable row; the sum is then added to the taxonomy
' cell before a roll-up, a key or amount step and RecalculateBalances run. InsertTaxonomyRows and
' RebuildCurrentNode first clear a taxonomy node's cell and its _tallyTable rows.
' InsertTaxonomyRows then calls UpdateTaxonomyTotals, whose leaf step calls InsertTaxonomyRows
' again, so these methods re-enter each other. Each step that removes _tallyTable rows first
' appends an AuxTable row, and most methods swallow exceptions in empty Catch blocks.
Imports WebDock
Imports BrasatiaDownload
Imports WebControl
Imports WebControlCS
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports unvell.ReoGrid
Imports unvell.ReoGrid.Formula
Imports unvell.ReoGrid.DataFormat
Imports unvell.ReoGrid.Utility
Imports AdvancedDataGridView
Imports System.Collections.Generic
Partial Public Class frm_TagTrial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pairs the two lists by index, so arTrial(idx) is the tally node and arTax(idx) the taxonomy
    ''' node for each UpdateTaxonomyTotals call; SaveTagChanges runs once after all pairs. arTrial
    ''' needs at least as many items as arTax, because an exception in the loop lands in the empty
    ''' Catch and also skips SaveTagChanges.
    ''' </summary>
    Sub SaveMultiNodeData(ByVal arTax As ArrayList, ByVal arTrial As ArrayList)
        Try
            For idx As Integer = 0 To arTax.Count - 1
                UpdateTaxonomyTotals(arTrial(idx), arTax(idx))
            Next
            SaveTagChanges()
        Catch ex As Exception
        End Try


    End Sub

    Private Sub UpdateTaxonomyTotals(Optional nodea As TreeGridNode = Nothing, Optional nodeb As TreeGridNode = Nothing)
        Dim period As Integer = 1000
        Dim columnIndex As Integer = 1

        ' The period and the target column, which is the display index of the Add3Sp or Add3Cp
        ' column, come only from these two combo texts; any other selection exits with nothing
        ' changed.
        If cmb_Year.SelectedItem = "当月概算(円)" Then
            period = Year.期間１
            columnIndex = tgv_Taxonomy.Columns(Html.Add3Sp).DisplayIndex
        ElseIf cmb_Year.SelectedItem = "累計概算(円)" Then
            period = Year.期間2
            columnIndex = tgv_Taxonomy.Columns(Html.Add3Cp).DisplayIndex
        Else
            Exit Sub
        End If
        ' Either node left out falls back to the current node of its grid; nodea is used only to
        ' set _lastNode at the end.
        If nodea Is Nothing Then
            nodea = tgv_Tally.CurrentNode
        End If
        If nodeb Is Nothing Then
            nodeb = tgv_Taxonomy.CurrentNode
        End If
        Try
            Dim total As Double = 0
            If nodeb Is Nothing Then
            Else
                ' The label text is saved so that the confirmation box is shown only if nothing
                ' called below changed lbl_Message.
                Dim previousMessage As String = lbl_Message.Text
                For Each rows As DataGridViewRow In tgv_Tally.Rows
                    ' total restarts for each tally row, and each row's total is added onto the
                    ' cell's existing value, so a cell at 100 with rows giving 300 and -50 ends at
                    ' 350.
                    total = 0
                    Dim node As TreeGridNode = tgv_Tally.GetNodeForRow(rows)
                    AccumulateNodeTotals(node, period, nodeb, total)
                    nodeb.Cells(columnIndex).Value = CDbl(AppHelpers.SessionState.Clean(nodeb.Cells(columnIndex).Value)) + total
                Next

                Dim strs As String = CStr(nodeb.Tag(Html.項目名))
                ' Item names containing Html.割合 also roll the column up into the parent node.
                ' After that, both branches run the same step: ProcessTaxonomyKey when the URL tag
                ' yields a suffix, otherwise LoadAccountByAmount with the item name read as a
                ' number.
                If strs.Contains(Html.割合) Then
                    RollUpColumn(nodeb.Parent, period, columnIndex)
                    If GetNodeSuffix(CStr(nodeb.Tag(Html.割合_URL))) <> "" Then
                        ProcessTaxonomyKey(CStr(nodeb.Tag(Html.割合_URL)), columnIndex, period, 0)
                    Else
                        LoadAccountByAmount(CDbl(nodeb.Tag(Html.項目名)), 0)
                    End If
                Else
                    If GetNodeSuffix(CStr(nodeb.Tag(Html.割合_URL))) <> "" Then
                        ProcessTaxonomyKey(CStr(nodeb.Tag(Html.割合_URL)), columnIndex, period, 0)
                    Else
                        LoadAccountByAmount(CDbl(nodeb.Tag(Html.項目名)), 0)
                    End If
                End If
                RecalculateBalances()

                If previousMessage = lbl_Message.Text Then
                    Dim result As DialogResult
                    result = MessageBox.Show("集計しました")
                    _lastNode = nodea
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Recursive: a leaf adds its signed amount to total and rewrites its _tallyTable row, while an
    ''' inner node recurses only into children for which IsHasTotalRate is true, so other branches
    ''' add nothing. Because total is passed ByRef, the caller's sum grows across the whole
    ''' recursion.
    ''' </summary>
    Private Sub AccumulateNodeTotals(node As TreeGridNode, period As Double, node_HasChildren As TreeGridNode, ByRef total As Double)
        '①末端ノードの場合
        Dim amountColumn As Integer = 2
        Dim amount As Double = 0
        If node.HasChildren = False Then
            Dim row As System.Data.DataRow
            Dim rows As System.Data.DataRow()
            Dim idx As Integer

            amount = 0
            ' Sign rule: the taxonomy node's item name, read with Val and passed to GetLinkedCode,
            ' is compared as text with the leaf's first cell. A match keeps the third-column
            ' amount, and anything else negates it, so 500 becomes -500.
            If CStr(GetLinkedCode(CInt(Val(node_HasChildren.Tag(Html.項目名))))) = CStr(AppHelpers.SessionState.Clean(node.Cells(0).Value)) Then


                amount = CDbl(AppHelpers.SessionState.Clean(node.Cells(amountColumn).Value))
            Else
                amount = -CDbl(AppHelpers.SessionState.Clean(node.Cells(amountColumn).Value))
            End If
            total += amount

            Dim auxRow As DataRow = AuxTable.Rows.Add(GetNodeCode(node), "", "", "", period)

            Dim code As String = GetNodeCode(node)
            Try
                Dim removeList As New ArrayList
                ' Existing rows for this code and period are removed before the new row is added,
                ' so unless the removal throws, the pair is left with only the freshly added row.
                rows = _tallyTable.Select(Html.年度月 & AppHelpers.SessionState.ToStr(code) & Html.年度月期間 & period)
                For idx = 0 To rows.Length - 1
                    row = rows(idx)
                    Dim position As Integer = removeList.Add(row)
                Next

                For idx = 0 To removeList.Count - 1
                    _tallyTable.Rows.Remove(DirectCast(removeList.Item(idx), System.Data.DataRow))
                    _tallyTable.AcceptChanges()
                Next
            Catch ex As Exception
            End Try
            ' The new row stores the leaf code, the taxonomy item name, the signed amount and the
            ' period. The InsertTaxonomyRows call that follows passes this leaf on, and that
            ' method ends by calling UpdateTaxonomyTotals again.
            Dim tallyRow As DataRow = _tallyTable.Rows.Add(code, node_HasChildren.Tag(Html.項目名), "", "", amount, period)
            _tallyTable.AcceptChanges()

            '中計に何か入力されていたら反映させる

            InsertTaxonomyRows(node)

            Return
        End If
        '②中計の場合
        For Each item As TreeGridNode In node.Nodes
            If IsHasTotalRate(item) Then
                AccumulateNodeTotals(item, period, node_HasChildren, total)
            Else
            End If
        Next
    End Sub
    ''' <summary>
    ''' Walks the same total-rate subtree as AccumulateNodeTotals. For each qualifying leaf, it
    ''' consumes that leaf's 明細 rows: each row's key names a taxonomy node whose markingPositon cell
    ''' is recomputed. A leaf without a total rate falls to the Else branch, whose loop finds no
    ''' children and does nothing, and period is cast with CInt for the callees.
    ''' </summary>
    Private Sub PropagateNodeAmounts(node As TreeGridNode, period As Double, markingPositon As Integer)
        Try
            '①末端ノードの場合
            If (node.HasChildren = False) And (IsHasTotalRate(node)) Then
                Dim rows As DataRow()
                Dim idx As Integer
                Dim row As DataRow
                Dim key As String
                Dim target As TreeGridNode
                If MainDataSet.Tables(Html.明細).Select(Html.年度月 & AppHelpers.SessionState.ToStr(GetNodeCode(node)) & Html.年度月期間 & period).Length > 0 Then
                    rows = MainDataSet.Tables(Html.明細).Select(Html.年度月 & AppHelpers.SessionState.ToStr(GetNodeCode(node)) & Html.年度月期間 & period)
                    For idx = 0 To rows.Length - 1

                        row = rows(idx)
                        key = CStr(row.Item(Html.割合の対象金額))
                        Try
                            ' The row is removed before the Compute below, so the recomputed
                            ' figure covers only the rows still left for that key and period.
                            MainDataSet.Tables(Html.明細).Rows.Remove(row)
                        Catch ex As Exception
                        End Try
                        MainDataSet.Tables(Html.明細).AcceptChanges()
                        target = FindTaxonomyNodeByKey(key)
                        ' A key with no node in the taxonomy tree is skipped, and the loop goes
                        ' on with the next row.
                        If target Is Nothing Then Continue For
                        target.Cells(markingPositon).Value = CDbl(AppHelpers.SessionState.Clean(MainDataSet.Tables(Html.明細).Compute(Html.集計式, Html.項目名 & AppHelpers.SessionState.ToStr(key) & Html.集計条件 & period)))

                        ' A zero total is shown as a blank cell when exactly one row for the key
                        ' and period remains.
                        If Val(target.Cells(markingPositon).Value) = 0 And MainDataSet.Tables(Html.明細).Select(Html.項目名 & AppHelpers.SessionState.ToStr(key) & Html.年度月期間 & period).Length = 1 Then
                            target.Cells(markingPositon).Value = ""
                        End If

                        Dim auxRow As DataRow = AuxTable.Rows.Add(GetNodeCode(node), "", "", "", period)

                        Dim tallyRows As DataRow()
                        Dim idx2 As Integer
                        ' This leaf's _tallyTable rows for the period are deleted and committed
                        ' while the first 明細 row is handled, so on later rows this select finds
                        ' nothing.
                        tallyRows = _tallyTable.Select(Html.年度月 & GetNodeCode(node) & Html.年度月期間 & period)
                        For idx2 = 0 To tallyRows.Length - 1
                            tallyRows(idx2).Delete()
                        Next
                        _tallyTable.AcceptChanges()

                        ' The same roll-up and key or amount step as in UpdateTaxonomyTotals,
                        ' applied here to the target node and the markingPositon column.
                        If CStr(target.Tag(Html.項目名)).Contains(Html.割合) Then
                            RollUpColumn(target.Parent, CInt(period), markingPositon)
                            If GetNodeSuffix(CStr(target.Tag(Html.割合_URL))) <> "" Then
                                ProcessTaxonomyKey(CStr(target.Tag(Html.割合_URL)), markingPositon, CInt(period), 0)
                            Else
                                LoadAccountByAmount(CDbl(target.Tag(Html.項目名)), 0)
                            End If
                        Else
                            If GetNodeSuffix(CStr(target.Tag(Html.割合_URL))) <> "" Then
                                ProcessTaxonomyKey(CStr(target.Tag(Html.割合_URL)), markingPositon, CInt(period), 0)
                            Else
                                LoadAccountByAmount(CDbl(target.Tag(Html.項目名)), 0)
                            End If

                        End If
                    Next
                End If
            Else
                '②中計の場合
                For Each item As TreeGridNode In node.Nodes
                    If IsHasTotalRate(item) Then
                        PropagateNodeAmounts(item, period, markingPositon)
                    Else
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clears what the taxonomy node holds for the chosen period and then recomputes it. For each
    ''' matching 明細 row, it unlinks the affected tally node and deletes the node's _tallyTable rows;
    ''' it then blanks the cell and calls UpdateTaxonomyTotals with both nodes. If no taxonomy node
    ''' is given or current, reading its Tag throws, and the empty Catch ends the method.
    ''' </summary>
    Private Sub InsertTaxonomyRows(Optional node_HasChildren As TreeGridNode = Nothing, Optional nodeb As TreeGridNode = Nothing)
        Try
            Dim period As Integer = 1000
            Dim columnIndex As Integer = 1

            If cmb_Year.SelectedItem = "当月概算(円)" Then
                period = Year.期間１
                columnIndex = tgv_Taxonomy.Columns(Html.Add3Sp).DisplayIndex
            ElseIf cmb_Year.SelectedItem = "累計概算(円)" Then
                period = Year.期間2
                columnIndex = tgv_Taxonomy.Columns(Html.Add3Cp).DisplayIndex
            Else
                Exit Sub
            End If
            If node_HasChildren Is Nothing Then
                node_HasChildren = tgv_Tally.CurrentNode
            End If
            If nodeb Is Nothing Then
                nodeb = tgv_Taxonomy.CurrentNode
            End If
            Dim detailRows As DataRow()
            detailRows = MainDataSet.Tables(Html.明細) _
                     .Select(Html.項目名 & AppHelpers.SessionState.ToStr(nodeb.Tag(Html.項目名)) & Html.年度月期間 & period)
            For Each dr As DataRow In detailRows
                Dim tallyNode As TreeGridNode
                ' Only rows with a non-empty affected-value field name a tally node, and
                ' FindTallyNode returning Nothing skips the unlink.
                If CStr(AppHelpers.SessionState.Clean(dr(Html.影響を与える数値))) <> "" Then
                    tallyNode = FindTallyNode(CStr(dr(Html.影響を与える数値)))
                    If tallyNode IsNot Nothing Then
                        ClearNodeLink(tallyNode)
                    End If
                End If

                ' An AuxTable row with the item name and period is added once per detail row,
                ' while the _tallyTable delete below finds rows only on the first pass.
                Dim auxRow As DataRow = AuxTable.Rows.Add("", nodeb.Tag(Html.項目名), "", "", period)
                Dim tallyRows As DataRow()
                tallyRows = _tallyTable.Select(Html.項目名 & AppHelpers.SessionState.ToStr(nodeb.Tag(Html.項目名)) & Html.年度月期間 & period)
                For idx = 0 To tallyRows.Length - 1
                    tallyRows(idx).Delete()
                Next
                _tallyTable.AcceptChanges()

            Next
            ' Blanking the cell first means UpdateTaxonomyTotals, which adds its sums onto the
            ' cell's current value, starts from this cleared value instead of the old figure.
            nodeb.Cells(columnIndex).Value = ""

            UpdateTaxonomyTotals(node_HasChildren, nodeb)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Works only on the two grids' current nodes. It blanks the taxonomy node's period column and
    ''' deletes the _tallyTable rows matched by the node's label, parent label, top-level text and
    ''' period. It then runs the key or amount step, without recomputing totals or rolling up the
    ''' parent.
    ''' </summary>
    Private Sub RebuildCurrentNode()
        Dim period As Integer
        Dim columnIndex As Integer
        If cmb_Year.SelectedItem = "当月概算(円)" Then
            period = Year.期間１
            columnIndex = tgv_Taxonomy.Columns(Html.Add3Sp).DisplayIndex
        ElseIf cmb_Year.SelectedItem = "累計概算(円)" Then
            period = Year.期間2
            columnIndex = tgv_Taxonomy.Columns(Html.Add3Cp).DisplayIndex
        Else
            Exit Sub
        End If
        Try
            tgv_Taxonomy.CurrentNode.Cells(columnIndex).Value = ""

            Dim rw As TreeGridNode = tgv_Tally.CurrentNode
            Dim taxNode As TreeGridNode = tgv_Taxonomy.CurrentNode
            Dim auxRow As DataRow = AuxTable.Rows.Add("", GetNodeLabel(taxNode), GetParentNodeLabel(taxNode), GetTopLevelNodeText(taxNode), period)
            Dim holdmst As DataRow() = _tallyTable.Select(Html.項目名 & GetNodeLabel(taxNode) & Html.単位 & GetParentNodeLabel(taxNode) & Html.摘要 & GetTopLevelNodeText(taxNode) & Html.年度月期間 & period)
            Dim idx As Integer
            For idx = 0 To holdmst.Length - 1
                holdmst(idx).Delete()
            Next
            _tallyTable.AcceptChanges()

            If GetNodeSuffix(CStr(tgv_Taxonomy.CurrentNode.Tag(Html.割合_URL))) <> "" Then
                ProcessTaxonomyKey(CStr(tgv_Taxonomy.CurrentNode.Tag(Html.割合_URL)), columnIndex, period, 0)
            Else
                LoadAccountByAmount(CDbl(tgv_Taxonomy.CurrentNode.Tag(Html.項目名)), 0)
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
