Imports App

Partial Public Class frm_cstmTagging
    Inherits Form

    ''' <summary>
    ''' Shared DataSet that every method in this part reads and writes by table key. SyncTaggedNodes
    ''' and RefreshTagData remove rows or whole tables from it, so later Select calls see only what
    ''' remains.
    ''' </summary>
    Public mdl_ds As DataSet

    ''' <summary>
    ''' Spreadsheet control whose ActiveCell is the cell that HandleTaggingCommand passes to
    ''' WriteTagNode and SyncTaggedNodes.
    ''' </summary>
    Friend WithEvents exlnew As DevExpress.XtraSpreadsheet.SpreadsheetControl

    ''' <summary>
    ''' Removes the tag rows for the cell built from e, and then for the offset cell built from e,
    ''' under the item selected in cmb_Name. For each removed tag it recomputes the matching tree
    ''' node's cells, queues blank rows in _workTable, drops the cell's saved rows from dt_SaveData,
    ''' and refreshes the related taxonomy rows. Any exception ends the method silently, leaving the
    ''' work done so far in place.
    ''' </summary>
    Private Sub SyncTaggedNodes(ByVal e As Object)
        Try
            ' The filter joins the cell address with ItemData1 of the selected cmb_Name item. It
            ' is run once here as a guard and again as the loop source.
            If mdl_ds.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(360586) & SessionState.ToStr(BuildCellAddress(e)) & ManifestDataHolder.GetString2(387351) & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & ManifestDataHolder.GetString2(12688)).Length > 0 Then
                Dim tagNode As AdvancedDataGridView.TreeGridNode = Nothing
                ' Select returns a detached array, so removing each row from the table inside this
                ' loop does not disturb the iteration.
                For Each tagRow As DataRow In mdl_ds.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(360586) & SessionState.ToStr(BuildCellAddress(e)) & ManifestDataHolder.GetString2(387351) & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & ManifestDataHolder.GetString2(12688))
                    ' The tax id is read before the row is removed, because the removed row is no
                    ' longer usable afterwards.
                    Dim taxId As String = CStr(tagRow(ManifestDataHolder.GetString2(135666)))
                    Try
                        mdl_ds.Tables(ManifestDataHolder.GetString2(12130)).Rows.Remove(tagRow)
                    Catch ex As Exception
                    End Try
                    ' AcceptChanges runs even when the removal failed, so the table is committed
                    ' before the aggregate below is computed.
                    mdl_ds.Tables(ManifestDataHolder.GetString2(12130)).AcceptChanges()
                    ' If no node matches taxId, the cell access on the next line throws, and the
                    ' outer Catch skips every remaining row and the offset pass.
                    tagNode = FindNodeByPath(taxId)
                    ' The aggregate runs after the removal, so the node shows the value of the
                    ' tags still left for this tax id, combo item and the AppSettings.Original
                    ' variant.
                    tagNode.Cells(EnumLookup.GetInt(259244)).Value = Val(SessionState.Clean(mdl_ds.Tables(ManifestDataHolder.GetString2(12130)).Compute(ManifestDataHolder.GetString2(360625), ManifestDataHolder.GetString2(12716) & SessionState.ToStr(taxId) & ManifestDataHolder.GetString2(387351) & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & ManifestDataHolder.GetString2(21329) & AppSettings.Original)))
                    ' The cell is blanked only when both tests hold: the node's status cell equals
                    ' the looked-up constant, and no tag row is left for this tax id and variant.
                    If Val(tagNode.Cells(EnumLookup.GetInt(259276)).Value) = EnumLookup.GetConstant(259280) And mdl_ds.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(taxId) & ManifestDataHolder.GetString2(387351) & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & ManifestDataHolder.GetString2(21329) & AppSettings.Original).Length = 0 Then
                        tagNode.Cells(EnumLookup.GetInt(259320)).Value = ""
                    End If
                    Dim row, row1 As DataRow
                    ' Two blank rows for the same cell address are queued, one marked
                    ' AppSettings.Original and one AppSettings.Current, whichever variant was
                    ' removed.
                    row = _workTable.Rows.Add(BuildCellAddress(e), "", "", "", AppSettings.Original)
                    row1 = _workTable.Rows.Add(BuildCellAddress(e), "", "", "", AppSettings.Current)
                    ' Every saved row for this cell is deleted, and AcceptChanges then takes the
                    ' deleted rows out of dt_SaveData.
                    For Each dr As DataRow In dt_SaveData.Select(ManifestDataHolder.GetString2(360586) & SessionState.ToStr(BuildCellAddress(e)) & ManifestDataHolder.GetString2(12688))
                        dr.Delete()
                    Next
                    dt_SaveData.AcceptChanges()
                    ' When the node's normalized text contains the looked-up token, the parent's
                    ' totals are updated before the taxonomy row is refreshed. Either way, the key
                    ' passed to RefreshTaxonomyRow comes from one of two cells, picked by whether
                    ' LookupTaxonomyField returns a non-empty value.
                    If StringMatcher.Contains(TextNormalizer.Normalize(CStr(NodeAccessor.GetCells(tagNode)(EnumLookup.GetInt(259388)))), ManifestDataHolder.GetString2(158472)) Then
                        UpdateNodeTotals(tagNode.Parent)
                        If LookupTaxonomyField(CStr(NodeAccessor.GetCells(tagNode)(EnumLookup.GetInt(259400)))) <> "" Then
                            RefreshTaxonomyRow(CStr(NodeAccessor.GetCells(tagNode)(EnumLookup.GetInt(259416))))
                        Else
                            RefreshTaxonomyRow(CStr(NodeAccessor.GetCells(tagNode)(EnumLookup.GetInt(259428))))
                        End If
                    Else
                        If LookupTaxonomyField(CStr(NodeAccessor.GetCells(tagNode)(EnumLookup.GetInt(259440)))) <> "" Then
                            RefreshTaxonomyRow(CStr(NodeAccessor.GetCells(tagNode)(EnumLookup.GetInt(259456))))
                        Else
                            RefreshTaxonomyRow(CStr(NodeAccessor.GetCells(tagNode)(EnumLookup.GetInt(259468))))
                        End If
                    End If
                Next
                ' Runs once after the loop, on the node from the last iteration only. The offset
                ' pass below has no matching call.
                HandleNodeChanged(tagNode)
            End If
            ' This pass repeats the steps above for the offset cell, but it computes and checks
            ' against the AppSettings.Current variant instead of AppSettings.Original.
            If mdl_ds.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(360586) & SessionState.ToStr(BuildOffsetCellAddress(e)) & ManifestDataHolder.GetString2(387351) & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & ManifestDataHolder.GetString2(12688)).Length > 0 Then
                For Each tagRow As DataRow In mdl_ds.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(360586) & SessionState.ToStr(BuildOffsetCellAddress(e)) & ManifestDataHolder.GetString2(387351) & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & ManifestDataHolder.GetString2(12688))
                    Dim taxId As String = CStr(tagRow(ManifestDataHolder.GetString2(135666)))
                    Dim offsetNode As AdvancedDataGridView.TreeGridNode
                    Try
                        mdl_ds.Tables(ManifestDataHolder.GetString2(12130)).Rows.Remove(tagRow)
                    Catch ex As Exception
                    End Try
                    mdl_ds.Tables(ManifestDataHolder.GetString2(12130)).AcceptChanges()
                    offsetNode = FindNodeByPath(taxId)
                    ' As in the first pass, the sum is taken after the removal, so it covers only
                    ' the remaining Current-variant tags for this tax id.
                    offsetNode.Cells(EnumLookup.GetInt(259532)).Value = Val(SessionState.Clean(mdl_ds.Tables(ManifestDataHolder.GetString2(12130)).Compute(ManifestDataHolder.GetString2(360625), ManifestDataHolder.GetString2(12716) & SessionState.ToStr(taxId) & ManifestDataHolder.GetString2(387351) & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & ManifestDataHolder.GetString2(21329) & AppSettings.Current)))
                    If Val(offsetNode.Cells(EnumLookup.GetInt(259564)).Value) = EnumLookup.GetConstant(259568) And mdl_ds.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(taxId) & ManifestDataHolder.GetString2(387351) & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & ManifestDataHolder.GetString2(21329) & AppSettings.Current).Length = 0 Then
                        offsetNode.Cells(EnumLookup.GetInt(259608)).Value = ""
                    End If
                    Dim row, row1 As DataRow
                    row = _workTable.Rows.Add(BuildOffsetCellAddress(e), "", "", "", AppSettings.Original)
                    row1 = _workTable.Rows.Add(BuildOffsetCellAddress(e), "", "", "", AppSettings.Current)
                    For Each dr As DataRow In dt_SaveData.Select(ManifestDataHolder.GetString2(360586) & SessionState.ToStr(BuildOffsetCellAddress(e)) & ManifestDataHolder.GetString2(12688))
                        dr.Delete()
                    Next
                    dt_SaveData.AcceptChanges()
                    ' The branching matches the first pass; only the node and the looked-up cell
                    ' indexes differ.
                    If StringMatcher.Contains(TextNormalizer.Normalize(CStr(NodeAccessor.GetCells(offsetNode)(EnumLookup.GetInt(259676)))), ManifestDataHolder.GetString2(158472)) Then
                        UpdateNodeTotals(offsetNode.Parent)
                        If LookupTaxonomyField(CStr(NodeAccessor.GetCells(offsetNode)(EnumLookup.GetInt(259688)))) <> "" Then
                            RefreshTaxonomyRow(CStr(NodeAccessor.GetCells(offsetNode)(EnumLookup.GetInt(259704))))
                        Else
                            RefreshTaxonomyRow(CStr(NodeAccessor.GetCells(offsetNode)(EnumLookup.GetInt(259716))))
                        End If
                    Else
                        If LookupTaxonomyField(CStr(NodeAccessor.GetCells(offsetNode)(EnumLookup.GetInt(259728)))) <> "" Then
                            RefreshTaxonomyRow(CStr(NodeAccessor.GetCells(offsetNode)(EnumLookup.GetInt(259744))))
                        Else
                            RefreshTaxonomyRow(CStr(NodeAccessor.GetCells(offsetNode)(EnumLookup.GetInt(259756))))
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sends one command built from _filePath, _fileName and _cellAddress. A positive affected
    ''' count reloads the tag table and shows a confirmation. Otherwise the text held in
    ''' AppSettings.ConnectionStatus after the call is shown.
    ''' </summary>
    Private Sub SaveTagNames()
        Try
            ' The three values are joined between looked-up separator strings, so each must
            ' already be set; HandleTaggingCommand sets them before calling.
            If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, ManifestDataHolder.GetString2(360650) & SessionState.ToStr(_filePath) & ManifestDataHolder.GetString2(57649) & SessionState.ToStr(_fileName) & ManifestDataHolder.GetString2(57649) & SessionState.ToStr(_cellAddress) & ManifestDataHolder.GetString2(322526), AppSettings.ConnectionStatus, Nothing)) > 0 Then
                RefreshTagData()
                Dim MsgResult As DialogResult

                MsgResult = MessageBox.Show(ManifestDataHolder.GetString2(360790))
            Else
                Dim MsgResult As DialogResult

                MsgResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the record keyed by one cell of node e. It reports success only when the command
    ''' affects at least one row and AppSettings.ConnectionStatus is empty afterwards.
    ''' </summary>
    Private Sub DeleteTagNode(ByVal e As AdvancedDataGridView.TreeGridNode)
        Try
            ' And does not short-circuit, so the status check runs even when the count is zero;
            ' either failing test leads to the error message.
            If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, ManifestDataHolder.GetString2(360847) & SessionState.ToStr(NodeAccessor.GetCells(e)(EnumLookup.GetInt(259808))) & ManifestDataHolder.GetString2(12688), AppSettings.ConnectionStatus, Nothing)) > 0 _
            And StringConverter2.AsString(AppSettings.ConnectionStatus) = "" Then
                RefreshTagData()
                Dim MsgResult As DialogResult

                MsgResult = MessageBox.Show(ManifestDataHolder.GetString2(360930))
            Else
                Dim MsgResult As DialogResult

                MsgResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the tag table from the server and swaps it into mdl_ds. IsTagInUse and IsTagLinked
    ''' query the table under the same key.
    ''' </summary>
    Private Sub RefreshTagData()
        Try
            Dim dt_Tags As DataTable = New DataTable
            ' The same key is passed as the table name here and to Remove below. If the load
            ' throws, the Catch leaves the old table in mdl_ds untouched.
            _remoteServer.GetDataTable(AppSettings.Connection, ManifestDataHolder.GetString2(360989), AppSettings.ConnectionStatus, dt_Tags, ManifestDataHolder.GetString2(12650))
            ' The old table is removed before the new one is added; if Remove throws, the new
            ' table is never added.
            mdl_ds.Tables.Remove(ManifestDataHolder.GetString2(12650))
            mdl_ds.Tables.Add(dt_Tags)
            mdl_ds.AcceptChanges()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' True when any tag row matches node e's cell under this filter suffix; a failed query counts
    ''' as not in use.
    ''' </summary>
    Private Function IsTagInUse(ByVal e As AdvancedDataGridView.TreeGridNode) As Boolean
        Try
            If mdl_ds.Tables(ManifestDataHolder.GetString2(12650)).Select(ManifestDataHolder.GetString2(219394) & SessionState.ToStr(NodeAccessor.GetCells(e)(EnumLookup.GetInt(259832))) & ManifestDataHolder.GetString2(361036)).Length > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as IsTagInUse but with a different closing filter string; any exception yields
    ''' False.
    ''' </summary>
    Private Function IsTagLinked(ByVal e As AdvancedDataGridView.TreeGridNode) As Boolean
        Try
            If mdl_ds.Tables(ManifestDataHolder.GetString2(12650)).Select(ManifestDataHolder.GetString2(219394) & SessionState.ToStr(NodeAccessor.GetCells(e)(EnumLookup.GetInt(259860))) & ManifestDataHolder.GetString2(12688)).Length > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Walks the condition rows for tagId. When a condition applies and the user confirms, it opens
    ''' Frm_ConditionalTags, and after a save it recurses into the next tag id stored in that
    ''' condition row. The chain stops when no rows match, the user declines, or the dialog is
    ''' closed without saving.
    ''' </summary>
    Private Sub ShowConditionalTags(ByVal tagId As Integer)
        Try
            Dim conditionRows As DataRow() = mdl_ds.Tables(ManifestDataHolder.GetString2(361077)).Select(ManifestDataHolder.GetString2(392819) & tagId.ToString())
            If conditionRows.Length > 0 Then
                For Each conditionRow As DataRow In conditionRows
                    ' Indexing (0) throws when no row matches, and the outer Catch then abandons
                    ' the remaining conditions.
                    Dim elementId As String = SessionState.Clean(mdl_ds.Tables(ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(28053) & CStr(conditionRow(ManifestDataHolder.GetString2(361113))))(0)(ManifestDataHolder.GetString2(21113)))
                    ' Or evaluates both sides. The prompt appears when the element has no rows in
                    ' that table or the condition row's flag equals the looked-up value.
                    If mdl_ds.Tables(ManifestDataHolder.GetString2(19827)).Select(ManifestDataHolder.GetString2(12716) & SessionState.Clean(elementId) & ManifestDataHolder.GetString2(12688)).Length = 0 Or SessionState.Clean(conditionRow(ManifestDataHolder.GetString2(19812))) = ManifestDataHolder.GetString2(12221) Then
                        If MessageBox.Show(SessionState.Clean(conditionRow(ManifestDataHolder.GetString2(304146))), ManifestDataHolder.GetString2(361144), CType(EnumLookup.GetInt(259904), MessageBoxButtons), CType(EnumLookup.GetInt(259908), MessageBoxIcon)) = EnumLookup.GetInt(259912) Then
                            Dim conditionForm As New Frm_ConditionalTags()
                            conditionForm.StartPosition = CType(EnumLookup.GetInt(259916), FormStartPosition)
                            conditionForm.Text = SessionState.Clean(conditionRow(ManifestDataHolder.GetString2(361155)))
                            ' The dialog receives the element id and the same mdl_ds table that
                            ' was checked above.
                            conditionForm.SendOption(elementId, mdl_ds.Tables(ManifestDataHolder.GetString2(19827)))
                            Dim MsgResult As DialogResult = conditionForm.ShowDialog()
                            ' _SaveFlg is read after ShowDialog returns, so the recursion follows
                            ' only a saved dialog.
                            If conditionForm._SaveFlg Then
                                ShowConditionalTags(CInt(Val(conditionRow(ManifestDataHolder.GetString2(361113)))))
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Acts on the current taxonomy node and the active spreadsheet cell. It is either a three-step
    ''' link flow driven by _filePath and _cellAddress, or a tagging flow chosen by GetSaveStatus.
    ''' </summary>
    Private Sub HandleTaggingCommand(Optional ByVal isDirect As Boolean = False)
        ' This selected index stops all work with a warning, before any state below is read or
        ' changed.
        If cmb_Name.SelectedIndex = EnumLookup.GetInt(259924) Then
            Dim MsgResult As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(387106), ManifestDataHolder.GetString2(75272), CType(EnumLookup.GetInt(259928), MessageBoxButtons), CType(EnumLookup.GetInt(259932), MessageBoxIcon))
            Return
        End If
        Try
            ' A set _cellAddress is the second half of a link: the file name is taken from the
            ' current node, the link is saved, and all three fields plus the label are cleared.
            If _cellAddress <> "" Then
                _fileName = CStr(NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(EnumLookup.GetInt(259948)))
                SaveTagNames()
                lbl.Text = ""
                _filePath = ""
                _fileName = ""
                _cellAddress = ""
                Return
            End If
            ' With _filePath set and no address yet, this call only records the current node's
            ' address, so the next call takes the save branch above.
            If _filePath <> "" Then
                _cellAddress = CStr(NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(EnumLookup.GetInt(259964)))
                lbl.Text = ManifestDataHolder.GetString2(361337)
                Return
            End If
            ' Nodes whose back colour matches BlankColorProvider are not tagged.
            If ObjectEqualityChecker.Matches(StyleBackColorReader.ToValue(DefaultCellStyleReader.GetDefaultCellStyle(tgv_Taxonomy.CurrentNode)), BlankColorProvider.GetValue()) Then
                Return
            End If
            ' The direct path saves only for the two listed statuses, with no prompts and no
            ' conditional-tag follow-up.
            If isDirect Then
                Dim saveStatus As Integer = GetSaveStatus()
                If saveStatus = EnumLookup.GetInt(259968) Or saveStatus = EnumLookup.GetInt(259972) Then
                    WriteTagNode(tgv_Taxonomy.CurrentNode, exlnew.ActiveCell, "", "")
                    SaveTaggingData()
                    HandleNodeChanged(tgv_Taxonomy.CurrentNode)
                End If
                Return
            End If
            ' Only nodes with the default style colour enter the prompting flow; other nodes fall
            ' through and nothing happens.
            If DefaultColorMatcher.Matches(StyleColorReader.ToValue(DefaultCellStyleReader.GetDefaultCellStyle(tgv_Taxonomy.CurrentNode)), NodeStyleColorProvider.CreateDefault()) Then
                Dim status As Integer = GetSaveStatus()
                ' Status 0 tags the cell, saves, refreshes the node, and then runs the
                ' conditional-tag chain starting from the node's id cell.
                If status = 0 Then
                    WriteTagNode(tgv_Taxonomy.CurrentNode, exlnew.ActiveCell, "", "")
                    SaveTaggingData()
                    HandleNodeChanged(tgv_Taxonomy.CurrentNode)
                    ShowConditionalTags(CInt(Val(NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(EnumLookup.GetInt(259984)))))
                ElseIf status = EnumLookup.GetInt(259988) Then
                    ' After confirmation, the cell's existing tags are removed and the context
                    ' menu opens at _columnIndex and _levelCount; no new tag is written.
                    If MessageBox.Show(ManifestDataHolder.GetString2(361577), ManifestDataHolder.GetString2(379441), CType(EnumLookup.GetInt(259992), MessageBoxButtons), CType(EnumLookup.GetInt(259996), MessageBoxIcon)) = EnumLookup.GetInt(260000) Then
                        SyncTaggedNodes(exlnew.ActiveCell)
                        ContextMenuStrip2.Show(tgv_Taxonomy, _columnIndex, _levelCount)
                        Return
                    End If
                ElseIf status = EnumLookup.GetInt(260004) Then
                    ' This status opens the context menu directly without removing any tags.
                    ContextMenuStrip2.Show(tgv_Taxonomy, _columnIndex, _levelCount)
                    Return
                ElseIf status = EnumLookup.GetInt(260008) Then
                    ' Here confirmation removes the old tags and then writes the new one. The
                    ' order matters because SyncTaggedNodes deletes every saved row for the cell.
                    If MessageBox.Show(ManifestDataHolder.GetString2(361577), ManifestDataHolder.GetString2(379441), CType(EnumLookup.GetInt(260012), MessageBoxButtons), CType(EnumLookup.GetInt(260016), MessageBoxIcon)) = EnumLookup.GetInt(260020) Then
                        SyncTaggedNodes(exlnew.ActiveCell)
                        WriteTagNode(tgv_Taxonomy.CurrentNode, exlnew.ActiveCell, "", "")
                        SaveTaggingData()
                        HandleNodeChanged(tgv_Taxonomy.CurrentNode)
                        ShowConditionalTags(CInt(Val(NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(EnumLookup.GetInt(260032)))))
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
