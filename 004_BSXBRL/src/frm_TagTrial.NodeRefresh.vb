' Keeps the amounts in the taxonomy and tally trees, their side tables and the saved tag data in
' step for the year chosen in cmb_Year, and answers checks about vouchers, unmatched nodes, the
' current selections and node moves. Most methods first turn the year choice into a year type and
' the index of one of two named tgv_Taxonomy columns, and return at once when neither year
' matches. RefreshNodeValues rewrites the AuxTable and _tallyTable rows for a node and for each
' node linked to it, then hands the key or amount to ProcessTaxonomyKey or LoadAccountByAmount.
' The tally-side methods pass each node to PropagateNodeAmounts, and the methods that write call
' SaveTagChanges after their edits.
Imports AdvancedDataGridView

Partial Public Class frm_TagTrial
    Inherits Form

#Region "Variables"

#End Region

    ''' <summary>
    ''' Writes the node's amount for the given year type into the tally tables, rolls it up or
    ''' pushes it on, and copies it to each node linked to this one. yearType is a Double here and
    ''' is compared directly with AppSettings.Original and AppSettings.Current, so any other value
    ''' returns before anything is touched. Any exception inside the Try ends the method with no
    ''' message, leaving the table edits already made in place and skipping SaveTagChanges.
    ''' </summary>
    Private Sub RefreshNodeValues(ByVal node As TreeGridNode, ByVal yearType As Double)
        ' This is only a starting value: both accepted year types overwrite it, and every other
        ' year type exits.
        Dim columnIndex As Integer = AppHelpers.EnumLookup.GetInt(353820)
        If yearType = AppHelpers.AppSettings.Original Then
            columnIndex = tgv_Taxonomy.Columns(AppHelpers.ManifestDataHolder.GetString2(458331)).Index
        ElseIf yearType = AppHelpers.AppSettings.Current Then
            columnIndex = tgv_Taxonomy.Columns(AppHelpers.ManifestDataHolder.GetString2(458342)).Index
        Else
            Exit Sub
        End If
        Try
            ' The amount is read once from the chosen column. CDbl throws on an empty or
            ' non-numeric cell, and the Catch below absorbs that, so nothing is written for the
            ' node.
            Dim amount As Double = CDbl(node.Cells(columnIndex).Value)
            Dim currentNode As TreeGridNode = node
            ' The filter joins a looked-up prefix, the node's key cell, a looked-up separator and
            ' the year type as text. A row is added to AuxTable only when that filter finds none.
            If AuxTable.Select(AppHelpers.ManifestDataHolder.GetString2(12716) & CStr(AppHelpers.NodeAccessor.GetCells(currentNode)(AppHelpers.EnumLookup.GetInt(353832))) & AppHelpers.ManifestDataHolder.GetString2(21329) & CStr(yearType)).Length = 0 Then
                AuxTable.Rows.Add("", AppHelpers.NodeAccessor.GetCells(currentNode)(AppHelpers.EnumLookup.GetInt(353856)), "", "", yearType)
            End If
            ' The tally entry is replaced rather than updated: every _tallyTable row for this key
            ' and year type is deleted, and a new row holding the amount is added below.
            Dim oldRows As DataRow() = _tallyTable.Select(AppHelpers.ManifestDataHolder.GetString2(12716) & CStr(AppHelpers.NodeAccessor.GetCells(currentNode)(AppHelpers.EnumLookup.GetInt(353880))) & AppHelpers.ManifestDataHolder.GetString2(21329) & CStr(yearType))
            For Each oldRow As DataRow In oldRows
                oldRow.Delete()
            Next
            ' AcceptChanges turns the Deleted rows into removed rows, so later Select calls and
            ' the save no longer see them. The second call after the Add commits the new row as
            ' unchanged instead of added.
            _tallyTable.AcceptChanges()
            _tallyTable.Rows.Add("", AppHelpers.NodeAccessor.GetCells(currentNode)(AppHelpers.EnumLookup.GetInt(353912)), "", "", amount, yearType)
            _tallyTable.AcceptChanges()
            ' When the normalized key contains a looked-up marker, RollUpColumn first recomputes
            ' the parent's column before the node is pushed on. The inner branches are the same in
            ' both arms.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.NodeAccessor.GetCells(currentNode)(AppHelpers.EnumLookup.GetInt(353940)))), AppHelpers.ManifestDataHolder.GetString2(158472)) Then
                RollUpColumn(currentNode.Parent, CInt(yearType), columnIndex)
                ' A non-empty suffix from GetNodeSuffix sends the key cell to ProcessTaxonomyKey
                ' with the column and year type. An empty suffix sends an amount cell, converted
                ' with CDbl, to LoadAccountByAmount instead.
                If AppHelpers.StringComparer.CompareString(GetNodeSuffix(CStr(AppHelpers.NodeAccessor.GetCells(currentNode)(AppHelpers.EnumLookup.GetInt(353952)))), "", AppHelpers.EnumLookup.GetInt(353956) <> 0) <> 0 Then
                    ProcessTaxonomyKey(CStr(AppHelpers.NodeAccessor.GetCells(currentNode)(AppHelpers.EnumLookup.GetInt(353968))), columnIndex, CInt(yearType), AppHelpers.EnumLookup.GetConstant(353972))
                Else
                    LoadAccountByAmount(CDbl(AppHelpers.NodeAccessor.GetCells(currentNode)(AppHelpers.EnumLookup.GetInt(353988))), AppHelpers.EnumLookup.GetConstant(353992))
                End If
            Else
                If AppHelpers.StringComparer.CompareString(GetNodeSuffix(CStr(AppHelpers.NodeAccessor.GetCells(currentNode)(AppHelpers.EnumLookup.GetInt(354008)))), "", AppHelpers.EnumLookup.GetInt(354012) <> 0) <> 0 Then
                    ProcessTaxonomyKey(CStr(AppHelpers.NodeAccessor.GetCells(currentNode)(AppHelpers.EnumLookup.GetInt(354024))), columnIndex, CInt(yearType), AppHelpers.EnumLookup.GetConstant(354028))
                Else
                    LoadAccountByAmount(CDbl(AppHelpers.NodeAccessor.GetCells(currentNode)(AppHelpers.EnumLookup.GetInt(354044))), AppHelpers.EnumLookup.GetConstant(354048))
                End If
            End If
            ' Rows in this mdl_ds table link the current key to other taxonomy keys. Each linked
            ' node that FindTaxonomyNodeByKey finds gets the same cell value and goes through the
            ' same AuxTable and _tallyTable replacement, with no RollUpColumn step. A linked key
            ' with no node is skipped.
            Dim linkedRows As DataRow() = mdl_ds.Tables(AppHelpers.ManifestDataHolder.GetString2(359358)).Select(AppHelpers.ManifestDataHolder.GetString2(459961) & CStr(AppHelpers.NodeAccessor.GetCells(currentNode)(AppHelpers.EnumLookup.GetInt(354064))) & AppHelpers.ManifestDataHolder.GetString2(459982))
            For Each linkedRow As DataRow In linkedRows
                Dim linkedNode As TreeGridNode = FindTaxonomyNodeByKey(CStr(linkedRow(AppHelpers.ManifestDataHolder.GetString2(135666))))
                If linkedNode IsNot Nothing Then
                    ' The value is copied from the current node's cell rather than from the Double
                    ' read earlier, and the same cell object also goes into the linked tally row.
                    linkedNode.Cells(columnIndex).Value = currentNode.Cells(columnIndex).Value
                    If AuxTable.Select(AppHelpers.ManifestDataHolder.GetString2(12716) & CStr(AppHelpers.NodeAccessor.GetCells(linkedNode)(AppHelpers.EnumLookup.GetInt(354080))) & AppHelpers.ManifestDataHolder.GetString2(21329) & CStr(yearType)).Length = 0 Then
                        AuxTable.Rows.Add("", AppHelpers.NodeAccessor.GetCells(linkedNode)(AppHelpers.EnumLookup.GetInt(354104)), "", "", yearType)
                    End If
                    Dim linkedOldRows As DataRow() = _tallyTable.Select(AppHelpers.ManifestDataHolder.GetString2(12716) & CStr(AppHelpers.NodeAccessor.GetCells(linkedNode)(AppHelpers.EnumLookup.GetInt(354128))) & AppHelpers.ManifestDataHolder.GetString2(21329) & CStr(yearType))
                    For Each oldRow As DataRow In linkedOldRows
                        oldRow.Delete()
                    Next
                    _tallyTable.AcceptChanges()
                    _tallyTable.Rows.Add("", AppHelpers.NodeAccessor.GetCells(linkedNode)(AppHelpers.EnumLookup.GetInt(354160)), "", "", currentNode.Cells(columnIndex).Value, yearType)
                    _tallyTable.AcceptChanges()
                    If AppHelpers.StringComparer.CompareString(GetNodeSuffix(CStr(AppHelpers.NodeAccessor.GetCells(linkedNode)(AppHelpers.EnumLookup.GetInt(354188)))), "", AppHelpers.EnumLookup.GetInt(354192) <> 0) <> 0 Then
                        ProcessTaxonomyKey(CStr(AppHelpers.NodeAccessor.GetCells(linkedNode)(AppHelpers.EnumLookup.GetInt(354204))), columnIndex, CInt(yearType), AppHelpers.EnumLookup.GetConstant(354208))
                    Else
                        LoadAccountByAmount(CDbl(AppHelpers.NodeAccessor.GetCells(linkedNode)(AppHelpers.EnumLookup.GetInt(354224))), AppHelpers.EnumLookup.GetConstant(354228))
                    End If
                End If
            Next
            ' Runs once, after the node and all of its linked nodes have been written.
            SaveTagChanges()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Pushes amounts for the year chosen in cmb_Year through PropagateNodeAmounts, either for the
    ''' given node or, when none is passed, for each row selected in tgv_Tally. The year text is
    ''' compared with two looked-up strings, and any other text returns without doing anything.
    ''' </summary>
    Private Sub RefreshTallyNodes(Optional ByVal node As TreeGridNode = Nothing)
        Dim yearType As Integer = AppHelpers.EnumLookup.GetInt(354240)
        Dim columnIndex As Integer = AppHelpers.EnumLookup.GetInt(354244)
        If AppHelpers.StringComparer.CompareString(cmb_Year.Text, AppHelpers.ManifestDataHolder.GetString2(25800), AppHelpers.EnumLookup.GetInt(354248) <> 0) = 0 Then
            yearType = CInt(AppHelpers.AppSettings.Original)
            columnIndex = tgv_Taxonomy.Columns(AppHelpers.ManifestDataHolder.GetString2(458331)).Index
        ElseIf AppHelpers.StringComparer.CompareString(cmb_Year.Text, AppHelpers.ManifestDataHolder.GetString2(25846), AppHelpers.EnumLookup.GetInt(354252) <> 0) = 0 Then
            yearType = CInt(AppHelpers.AppSettings.Current)
            columnIndex = tgv_Taxonomy.Columns(AppHelpers.ManifestDataHolder.GetString2(458342)).Index
        Else
            Exit Sub
        End If
        ' With no node passed, SaveTagChanges runs after each selected row instead of once at the
        ' end, and with no selected rows nothing is propagated or saved. No Try surrounds this
        ' code, so exceptions from propagation or saving reach the caller.
        If node Is Nothing Then
            For Each selectedRow As DataGridViewRow In tgv_Tally.SelectedRows
                Dim tallyNode As TreeGridNode = tgv_Tally.GetNodeForRow(selectedRow)
                PropagateNodeAmounts(tallyNode, yearType, columnIndex)
                SaveTagChanges()
            Next
        Else
            PropagateNodeAmounts(node, yearType, columnIndex)
            SaveTagChanges()
        End If
    End Sub

    ''' <summary>
    ''' Runs PropagateNodeAmounts on each node in arTrial, using the year type and column taken from
    ''' cmb_Year, then saves once. The For Each casts each element to TreeGridNode. A non-node
    ''' element, or any failure in propagation or saving, lands in the empty Catch, which stops the
    ''' loop with the earlier nodes already processed and the save skipped. An empty list still
    ''' leads to a save.
    ''' </summary>
    Public Sub RemovePreviousMultiNodes(ByVal arTrial As ArrayList)
        Dim yearType As Integer = AppHelpers.EnumLookup.GetInt(354256)
        Dim columnIndex As Integer = AppHelpers.EnumLookup.GetInt(354260)
        If AppHelpers.StringComparer.CompareString(cmb_Year.Text, AppHelpers.ManifestDataHolder.GetString2(25800), AppHelpers.EnumLookup.GetInt(354264) <> 0) = 0 Then
            yearType = CInt(AppHelpers.AppSettings.Original)
            columnIndex = tgv_Taxonomy.Columns(AppHelpers.ManifestDataHolder.GetString2(458331)).Index
        ElseIf AppHelpers.StringComparer.CompareString(cmb_Year.Text, AppHelpers.ManifestDataHolder.GetString2(25846), AppHelpers.EnumLookup.GetInt(354268) <> 0) = 0 Then
            yearType = CInt(AppHelpers.AppSettings.Current)
            columnIndex = tgv_Taxonomy.Columns(AppHelpers.ManifestDataHolder.GetString2(458342)).Index
        Else
            Exit Sub
        End If
        Try
            For Each trialNode As TreeGridNode In arTrial
                PropagateNodeAmounts(trialNode, yearType, columnIndex)
            Next
            SaveTagChanges()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether a node key, or any key below it, carries voucher activity for the selected
    ''' year. Node rows come from the given DataSet and voucher totals from mdl_Voucher. When the
    ''' year text matches neither option, the result is the Boolean default, False.
    ''' </summary>
    Private Function CheckNodeHasVouchers(ByVal nodeKey As String, ByVal ds As DataSet) As Boolean
        Dim result As Boolean
        Dim key As String = nodeKey
        Dim isMarkedKey As Boolean = AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(key), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(460013)))
        Dim yearType As Integer = AppHelpers.EnumLookup.GetInt(354272)
        If AppHelpers.StringComparer.CompareString(cmb_Year.Text, AppHelpers.ManifestDataHolder.GetString2(25800), AppHelpers.EnumLookup.GetInt(354276) <> 0) = 0 Then
            yearType = CInt(AppHelpers.AppSettings.Original)
        ElseIf AppHelpers.StringComparer.CompareString(cmb_Year.Text, AppHelpers.ManifestDataHolder.GetString2(25846), AppHelpers.EnumLookup.GetInt(354280) <> 0) = 0 Then
            yearType = CInt(AppHelpers.AppSettings.Current)
        Else
            Return result
        End If
        ' Visual Basic's Or evaluates all three tests: a formatted value from the node's own row
        ' in ds, and two Compute aggregates over the mdl_Voucher table filtered on the key and
        ' year type under two different prefixes. Each If(...,1,0) turns a comparison into a
        ' number that is compared with a looked-up value. When ds has no row for the key, indexing
        ' the empty Select result throws, and nothing in this function catches it.
        If If(AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(ds.Tables(AppHelpers.ManifestDataHolder.GetString2(458708)).Select(AppHelpers.ManifestDataHolder.GetString2(458949) & CStr(key) & AppHelpers.ManifestDataHolder.GetString2(21329) & CStr(yearType))(AppHelpers.EnumLookup.GetInt(354284))(AppHelpers.ManifestDataHolder.GetString2(21383)))) = AppHelpers.EnumLookup.GetConstant(354288), 1, 0) = AppHelpers.EnumLookup.GetInt(354296) _
            Or If(AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(mdl_Voucher.Tables(AppHelpers.ManifestDataHolder.GetString2(391525)).Compute(AppHelpers.ManifestDataHolder.GetString2(437528), AppHelpers.ManifestDataHolder.GetString2(458811) & CStr(nodeKey) & AppHelpers.ManifestDataHolder.GetString2(21329) & CStr(yearType)))) = AppHelpers.EnumLookup.GetConstant(354300), 1, 0) = AppHelpers.EnumLookup.GetInt(354308) _
            Or If(AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(mdl_Voucher.Tables(AppHelpers.ManifestDataHolder.GetString2(391525)).Compute(AppHelpers.ManifestDataHolder.GetString2(437528), AppHelpers.ManifestDataHolder.GetString2(458880) & CStr(nodeKey) & AppHelpers.ManifestDataHolder.GetString2(21329) & CStr(yearType)))) = AppHelpers.EnumLookup.GetConstant(354312), 1, 0) = AppHelpers.EnumLookup.GetInt(354320) Then
            result = AppHelpers.EnumLookup.GetInt(354324) <> 0
        ElseIf ds.Tables(AppHelpers.ManifestDataHolder.GetString2(458708)).Select(AppHelpers.ManifestDataHolder.GetString2(360108) & CStr(key) & AppHelpers.ManifestDataHolder.GetString2(21329) & CStr(yearType)).Length = 0 Then
            If CBool(ds.Tables(AppHelpers.ManifestDataHolder.GetString2(458708)).Select(AppHelpers.ManifestDataHolder.GetString2(458949) & CStr(key) & AppHelpers.ManifestDataHolder.GetString2(21329) & CStr(yearType))(AppHelpers.EnumLookup.GetInt(354328))(AppHelpers.ManifestDataHolder.GetString2(390365)) = AppHelpers.ManifestDataHolder.GetString2(267164) _
                Or ds.Tables(AppHelpers.ManifestDataHolder.GetString2(458708)).Select(AppHelpers.ManifestDataHolder.GetString2(458949) & CStr(key) & AppHelpers.ManifestDataHolder.GetString2(21329) & CStr(yearType))(AppHelpers.EnumLookup.GetInt(354336))(AppHelpers.ManifestDataHolder.GetString2(390365)) = AppHelpers.ManifestDataHolder.GetString2(269780)) Then
                result = AppHelpers.EnumLookup.GetInt(354344) <> 0
            Else
                result = AppHelpers.EnumLookup.GetInt(354348) <> 0
            End If
        Else
            ' Recurses into each child key with the same DataSet. The first child that returns
            ' True ends the search with the positive result, and otherwise the result is set only
            ' after every child has been checked. The rows must form a tree, because a cycle of
            ' keys would recurse until the stack runs out.
            Dim childRows As DataRow() = ds.Tables(AppHelpers.ManifestDataHolder.GetString2(458708)).Select(AppHelpers.ManifestDataHolder.GetString2(360108) & CStr(key) & AppHelpers.ManifestDataHolder.GetString2(21329) & CStr(yearType))
            For Each childRow As DataRow In childRows
                If CheckNodeHasVouchers(CStr(childRow(AppHelpers.ManifestDataHolder.GetString2(218258))), ds) Then
                    result = AppHelpers.EnumLookup.GetInt(354356) <> 0
                    Return result
                End If
            Next
            result = AppHelpers.EnumLookup.GetInt(354364) <> 0
        End If
        Return result
    End Function

    ''' <summary>
    ''' Walks a tally node and its visible descendants, looking for one whose tag rows for the year
    ''' type pass a count test. The first test compares HasChildren, as 1 or 0, with a looked-up
    ''' value and joins it with And, so node.Visible is read even when the first part fails.
    ''' Whenever the combined test fails, including for a hidden node, the Else branch recurses only
    ''' into visible children, and the first child that answers True ends the walk.
    ''' </summary>
    Private Function HasUnmatchedChild(ByVal node As TreeGridNode, ByVal yearType As Integer) As Boolean
        If If(node.HasChildren, 1, 0) = AppHelpers.EnumLookup.GetInt(354368) And node.Visible Then
            Dim tagTable As DataTable = mdl_ds.Tables(AppHelpers.ManifestDataHolder.GetString2(12130))
            ' The query joins the year type and the code from GetNodeCode. A count above the
            ' looked-up threshold returns the positive flag at once, and otherwise control falls
            ' through to the final return.
            If tagTable.Select(AppHelpers.ManifestDataHolder.GetString2(254073) & CStr(yearType) & AppHelpers.ManifestDataHolder.GetString2(460048) & CStr(GetNodeCode(node)) & AppHelpers.ManifestDataHolder.GetString2(460085)).Length > AppHelpers.EnumLookup.GetInt(354396) Then
                Return AppHelpers.EnumLookup.GetInt(354400) <> 0
            End If
        Else
            For Each childNode As TreeGridNode In node.Nodes
                If childNode.Visible Then
                    If HasUnmatchedChild(childNode, yearType) Then
                        Return AppHelpers.EnumLookup.GetInt(354404) <> 0
                    End If
                End If
            Next
        End If
        Return AppHelpers.EnumLookup.GetInt(354408) <> 0
    End Function

    ''' <summary>
    ''' Sorts the current pair of selections, the CurrentNode of tgv_Tally and of tgv_Taxonomy, into
    ''' a looked-up result code for the chosen year, and returns the Integer default 0 when the year
    ''' text matches neither option. The checks run in a fixed order and the first one that holds
    ''' decides the code: first an unmatched tally subtree together with tag rows under one taxonomy
    ''' filter, then tag rows under a second filter alone, then the unmatched subtree alone.
    ''' </summary>
    Private Function ValidateCurrentSelection() As Integer
        Dim result As Integer
        Dim yearType As Integer = AppHelpers.EnumLookup.GetInt(354412)
        If AppHelpers.StringComparer.CompareString(cmb_Year.Text, AppHelpers.ManifestDataHolder.GetString2(25800), AppHelpers.EnumLookup.GetInt(354416) <> 0) = 0 Then
            yearType = CInt(AppHelpers.AppSettings.Original)
            Dim currentColumnIndex As Integer = tgv_Taxonomy.Columns(AppHelpers.ManifestDataHolder.GetString2(458331)).Index
        ElseIf AppHelpers.StringComparer.CompareString(cmb_Year.Text, AppHelpers.ManifestDataHolder.GetString2(25846), AppHelpers.EnumLookup.GetInt(354420) <> 0) = 0 Then
            yearType = CInt(AppHelpers.AppSettings.Current)
            Dim previousColumnIndex As Integer = tgv_Taxonomy.Columns(AppHelpers.ManifestDataHolder.GetString2(458342)).Index
        Else
            Return result
        End If
        Try
            Dim tallyNode As TreeGridNode = tgv_Tally.CurrentNode
            Dim taxonomyNode As TreeGridNode = tgv_Taxonomy.CurrentNode
            ' With no current tally node, HasUnmatchedChild throws on the Nothing reference, and
            ' the Catch turns that, like any other failure, into the error code.
            Dim hasUnmatched As Boolean = HasUnmatchedChild(tallyNode, yearType)
            Dim unmatchedFound As Boolean = hasUnmatched
            ' And does not short-circuit, so the tag table query runs even when no unmatched child
            ' was found.
            If unmatchedFound And mdl_ds.Tables(AppHelpers.ManifestDataHolder.GetString2(12130)).Select(AppHelpers.ManifestDataHolder.GetString2(460118) & CStr(AppHelpers.NodeAccessor.GetCells(taxonomyNode)(AppHelpers.EnumLookup.GetInt(354432))) & AppHelpers.ManifestDataHolder.GetString2(21329) & CStr(yearType)).Length > AppHelpers.EnumLookup.GetInt(354436) Then
                result = AppHelpers.EnumLookup.GetInt(354440)
                Return result
            End If
            If mdl_ds.Tables(AppHelpers.ManifestDataHolder.GetString2(12130)).Select(AppHelpers.ManifestDataHolder.GetString2(460179) & CStr(AppHelpers.NodeAccessor.GetCells(taxonomyNode)(AppHelpers.EnumLookup.GetInt(354452))) & AppHelpers.ManifestDataHolder.GetString2(21329) & CStr(yearType)).Length > AppHelpers.EnumLookup.GetInt(354456) Then
                result = AppHelpers.EnumLookup.GetInt(354460)
                Return result
            End If
            If hasUnmatched Then
                result = AppHelpers.EnumLookup.GetInt(354464)
                Return result
            End If
            result = AppHelpers.EnumLookup.GetInt(354468)
        Catch ex As Exception
            ' Every kind of exception maps to this one code.
            result = AppHelpers.EnumLookup.GetInt(354472)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Moves the taxonomy view to the entry mapped to this node. A looked-up table in mdl_ds is
    ''' tried first, and the link table used by RefreshNodeValues is tried only when the first has
    ''' no row for the node's key. The matched row's key column selects a stored path in
    ''' _nodeIndexPaths, and both the path and the key go to SelectTaxonomyPath. A node with no
    ''' mapping in either table leaves the selection as it is, and any exception ends the method
    ''' with no message.
    ''' </summary>
    Private Sub RefreshNodeMapping(ByVal node As TreeGridNode)
        Try
            Dim mappingRow As DataRow
            ' Each Select runs twice: once to count the matches and once to take the row at a
            ' looked-up position.
            If mdl_ds.Tables(AppHelpers.ManifestDataHolder.GetString2(307736)).Select(AppHelpers.ManifestDataHolder.GetString2(12669) & CStr(AppHelpers.NodeAccessor.GetCells(node)(AppHelpers.EnumLookup.GetInt(354484))) & AppHelpers.ManifestDataHolder.GetString2(12688)).Length > AppHelpers.EnumLookup.GetInt(354488) Then
                mappingRow = mdl_ds.Tables(AppHelpers.ManifestDataHolder.GetString2(307736)).Select(AppHelpers.ManifestDataHolder.GetString2(12669) & CStr(AppHelpers.NodeAccessor.GetCells(node)(AppHelpers.EnumLookup.GetInt(354500))) & AppHelpers.ManifestDataHolder.GetString2(12688))(AppHelpers.EnumLookup.GetInt(354504))
                SelectTaxonomyPath(CStr(_nodeIndexPaths(mappingRow(AppHelpers.ManifestDataHolder.GetString2(21113)))), CStr(mappingRow(AppHelpers.ManifestDataHolder.GetString2(21113))), AppHelpers.EnumLookup.GetInt(354508) <> 0, AppHelpers.EnumLookup.GetInt(354512) <> 0)
            Else
                If mdl_ds.Tables(AppHelpers.ManifestDataHolder.GetString2(359358)).Select(AppHelpers.ManifestDataHolder.GetString2(12716) & CStr(AppHelpers.NodeAccessor.GetCells(node)(AppHelpers.EnumLookup.GetInt(354524))) & AppHelpers.ManifestDataHolder.GetString2(12688)).Length > AppHelpers.EnumLookup.GetInt(354528) Then
                    mappingRow = mdl_ds.Tables(AppHelpers.ManifestDataHolder.GetString2(359358)).Select(AppHelpers.ManifestDataHolder.GetString2(12716) & CStr(AppHelpers.NodeAccessor.GetCells(node)(AppHelpers.EnumLookup.GetInt(354540))) & AppHelpers.ManifestDataHolder.GetString2(12688))(AppHelpers.EnumLookup.GetInt(354544))
                    ' The link table holds the target key in a different column from the first
                    ' table.
                    SelectTaxonomyPath(CStr(_nodeIndexPaths(mappingRow(AppHelpers.ManifestDataHolder.GetString2(460240)))), CStr(mappingRow(AppHelpers.ManifestDataHolder.GetString2(460240))), AppHelpers.EnumLookup.GetInt(354548) <> 0, AppHelpers.EnumLookup.GetInt(354552) <> 0)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether node may be placed under targetNode by comparing a cell of the ancestor
    ''' returned by FindNodeAncestor with the statement type that IsBsOrPl reports for the target.
    ''' IsBsOrPl runs even when there is no ancestor.
    ''' </summary>
    Private Function ValidateNodeMove(ByVal node As TreeGridNode, ByVal targetNode As TreeGridNode) As Boolean
        Dim ancestorNode As TreeGridNode = FindNodeAncestor(node)
        Dim statementType As String = IsBsOrPl(targetNode)
        If ancestorNode IsNot Nothing Then
            ' An empty normalized ancestor cell returns at once, with no message.
            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(ancestorNode.Cells(AppHelpers.EnumLookup.GetInt(354556)).Value))), "", AppHelpers.EnumLookup.GetInt(354560) <> 0) = 0 Then
                Return AppHelpers.EnumLookup.GetInt(354564) <> 0
            End If
            ' Two pairings of ancestor value and statement type return silently. The two pairings
            ' below use the same strings crossed over, and they show a message before returning.
            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(ancestorNode.Cells(AppHelpers.EnumLookup.GetInt(354568)).Value))), AppHelpers.ManifestDataHolder.GetString2(460257), AppHelpers.EnumLookup.GetInt(354572) <> 0) = AppHelpers.EnumLookup.GetInt(354576) _
                And AppHelpers.StringComparer.CompareString(statementType, AppHelpers.ManifestDataHolder.GetString2(268790), AppHelpers.EnumLookup.GetInt(354580) <> 0) = AppHelpers.EnumLookup.GetInt(354584) Then
                Return AppHelpers.EnumLookup.GetInt(354588) <> 0
            End If
            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(ancestorNode.Cells(AppHelpers.EnumLookup.GetInt(354592)).Value))), AppHelpers.ManifestDataHolder.GetString2(460262), AppHelpers.EnumLookup.GetInt(354596) <> 0) = AppHelpers.EnumLookup.GetInt(354600) _
                And AppHelpers.StringComparer.CompareString(statementType, AppHelpers.ManifestDataHolder.GetString2(12908), AppHelpers.EnumLookup.GetInt(354604) <> 0) = AppHelpers.EnumLookup.GetInt(354608) Then
                Return AppHelpers.EnumLookup.GetInt(354612) <> 0
            End If
            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(ancestorNode.Cells(AppHelpers.EnumLookup.GetInt(354616)).Value))), AppHelpers.ManifestDataHolder.GetString2(460257), AppHelpers.EnumLookup.GetInt(354620) <> 0) = AppHelpers.EnumLookup.GetInt(354624) _
                And AppHelpers.StringComparer.CompareString(statementType, AppHelpers.ManifestDataHolder.GetString2(12908), AppHelpers.EnumLookup.GetInt(354628) <> 0) = AppHelpers.EnumLookup.GetInt(354632) Then
                MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(460267))
                Return AppHelpers.EnumLookup.GetInt(354636) <> 0
            End If
            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(ancestorNode.Cells(AppHelpers.EnumLookup.GetInt(354640)).Value))), AppHelpers.ManifestDataHolder.GetString2(460262), AppHelpers.EnumLookup.GetInt(354644) <> 0) = AppHelpers.EnumLookup.GetInt(354648) _
                And AppHelpers.StringComparer.CompareString(statementType, AppHelpers.ManifestDataHolder.GetString2(268790), AppHelpers.EnumLookup.GetInt(354652) <> 0) = AppHelpers.EnumLookup.GetInt(354656) Then
                MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(460376))
                Return AppHelpers.EnumLookup.GetInt(354660) <> 0
            End If
        End If
        ' Reached when there is no ancestor or when no pairing matched; the message is shown
        ' before the final looked-up result is returned.
        MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(460485))
        Return AppHelpers.EnumLookup.GetInt(354664) <> 0
    End Function

End Class
