Imports RemoteClass
Imports WebControlCS.clsEncdDcdStr
Imports WebControlCS
Imports System.ComponentModel
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.Spreadsheet
Imports Web.Ziper

Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Looks up tbl_PreValuesGrid for rows whose N_ParentId equals a key taken from the node's Tag,
    ''' and shows the first match's C_ValueText in cell 0 with the regular font. Any exception, such
    ''' as a Tag of Nothing or a missing table, is swallowed and leaves the node as it was. ByRef
    ''' here never replaces the node; only its cells change.
    ''' </summary>
    Private Sub RefreshNodeValue(ByRef e As AdvancedDataGridView.TreeGridNode)
        Try
            Dim dt_Data As DataTable = ModelDataSet.Tables("tbl_PreValuesGrid")
            Dim str_FindString As String = "N_ParentId = ("
            Dim obj_Tag As Object = e.Tag
            ' The Tag value is concatenated into the filter text without quotes, so it must
            ' already be a literal that DataTable.Select can parse, such as a number.
            Dim dr() As DataRow = dt_Data.Select(str_FindString & ToStr(obj_Tag(ManifestKeyHolder.GetInt(269340))) & ")")
            If dr.Length > 0 Then
                ' Only the first matching row is used; any further matches are ignored.
                e.Cells(0).Value = Clean(dr(0)("C_ValueText"))
                SetCellFont(e)
            Else
                ' Blanking the cell on no match stops text from an earlier lookup from staying on
                ' this node.
                e.Cells(0).Value = ""
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads one column of the row for nodeId. When that value is empty, it recurses with an id
    ''' read from a row of a second table, so the chain is followed until a non-empty value is
    ''' found. A non-empty value decides the result by whether its normalized text contains a marker
    ''' string. If any lookup fails, for example no row matches so indexing the Select result
    ''' throws, the Catch returns a fixed fallback and the recursion stops there.
    ''' </summary>
    Private Function IsParentFlagged(ByVal nodeId As Integer) As Boolean
        Dim result As Boolean
        Try
            If Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(28053) & nodeId)(ManifestKeyHolder.GetInt(269360))(ManifestDataHolder.GetString2(157765))) = "" Then
                ' CInt(Clean(...)) must yield a valid id; a blank or non-numeric value throws and
                ' lands in the fallback branch.
                result = IsParentFlagged(CInt(Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(28053) & nodeId)(ManifestKeyHolder.GetInt(269368))(ManifestDataHolder.GetString2(128536)))))
            ElseIf TextNormalizer.Normalize(Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(28053) & nodeId)(ManifestKeyHolder.GetInt(269372))(ManifestDataHolder.GetString2(157765)))).Contains(ManifestDataHolder.GetString2(219817)) Then
                result = ManifestKeyHolder.GetInt(269376) <> 0
            Else
                result = ManifestKeyHolder.GetInt(269380) <> 0
            End If
        Catch ex As Exception
            result = ManifestKeyHolder.GetInt(269384) <> 0
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Uses the same row lookup as IsParentFlagged but tests a different marker and has no Try. A
    ''' missing row or column therefore throws to the caller instead of giving a default.
    ''' </summary>
    Private Function IsNodeFlagged(ByVal nodeId As Integer) As Boolean
        Dim result As Boolean
        If TextNormalizer.Normalize(Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(28053) & nodeId)(ManifestKeyHolder.GetInt(269388))(ManifestDataHolder.GetString2(157765)))).Contains(ManifestDataHolder.GetString2(219814)) Then
            result = ManifestKeyHolder.GetInt(269392) <> 0
        Else
            result = ManifestKeyHolder.GetInt(269396) <> 0
        End If
        Return result
    End Function

    ''' <summary>
    ''' Clears node cells and raises expanding, then adds up amounts from table rows for the
    ''' selected combo item into node cells, first for the Original period and then for Current.
    ''' Clearing first matters because the sums build on what is already in the cells; without it,
    ''' repeated reloads would add the same amounts again.
    ''' </summary>
    Private Sub ReloadAll(ByVal sender As Object, ByVal e As EventArgs)
        ClearNodeCells(Nothing)
        RaiseExpandingForNodes(Nothing)
        Try
            Dim _datasource As DataTable = ModelDataSet.Tables(ManifestDataHolder.GetString2(12130))
            ' The filter joins the selected item's data with the period setting, so SelectedIndex
            ' must point at a real item. If this lookup throws, the outer Catch ends the reload
            ' with the cells already cleared.
            For Each dr As DataRow In _datasource.Select(ManifestDataHolder.GetString2(388783) & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & ManifestDataHolder.GetString2(21329) & AppSettings.Original)
                Try
                    ' Rows whose stored path finds no node are skipped rather than treated as
                    ' errors.
                    Dim _lineItemNode As AdvancedDataGridView.TreeGridNode = FindNodeByPath(CStr(dr(ManifestDataHolder.GetString2(135666))))
                    If _lineItemNode Is Nothing Then
                        Continue For
                    End If
                    ' Val turns empty or non-numeric cell text into 0, so amounts add up across
                    ' rows. Example: a blank cell plus a row amount of 250 gives 250, and a second
                    ' row of 100 for the same node makes it 350. A row with a null or non-numeric
                    ' amount throws in CDbl and skips only that row.
                    _lineItemNode.Cells(ManifestKeyHolder.GetInt(269404)).Value = Val(Clean(_lineItemNode.Cells(ManifestKeyHolder.GetInt(269408)).Value)) + CDbl(dr(ManifestDataHolder.GetString2(21383)))

                Catch ex As Exception
                End Try
            Next
            Dim _datasource1 As DataTable = ModelDataSet.Tables(ManifestDataHolder.GetString2(12130))
            For Each dr As DataRow In _datasource1.Select(ManifestDataHolder.GetString2(388783) & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & ManifestDataHolder.GetString2(372121) & AppSettings.Current)
                Try
                    Dim _lineItemNode As AdvancedDataGridView.TreeGridNode = FindNodeByPath(CStr(dr(ManifestDataHolder.GetString2(135666))))
                    If _lineItemNode Is Nothing Then
                        Continue For
                    End If
                    _lineItemNode.Cells(ManifestKeyHolder.GetInt(269420)).Value = Val(Clean(_lineItemNode.Cells(ManifestKeyHolder.GetInt(269424)).Value)) + CDbl(dr(ManifestDataHolder.GetString2(21383)))
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Both branches marshal BuildTaxonomyNodes to the form's thread through Invoke. The tree
    ''' building therefore runs on the UI thread while the worker thread blocks until it returns,
    ''' and the returned object is not used.
    ''' </summary>
    Private Sub RunInBackground(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bkw_FillTree.DoWork
        If InvokeRequired Then
            Dim result As Object = Invoke(New DoProcess(AddressOf BuildTaxonomyNodes))
        Else
            Dim value As Object = Invoke(New DoProcess(AddressOf BuildTaxonomyNodes))
        End If
    End Sub

    ''' <summary>
    ''' Always re-syncs the current node. When neither the marker test nor the taxonomy lookup
    ''' matches, it also re-syncs other nodes found through rows keyed by the current node's cell
    ''' value. It then saves the tagging data and calls HandleNodeChanged.
    ''' </summary>
    Private Sub RebuildNodeCells(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim isMatched As Boolean = TextNormalizer.Normalize(CStr(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(269440)))).Contains(ManifestDataHolder.GetString2(158472))
            If isMatched Or StringConverter2.AsString(LookupTaxonomyField(CStr(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(269452))))) <> "" Then
                SyncNodeTags(tgv_Taxonomy.CurrentNode)
            Else
                SyncNodeTags(tgv_Taxonomy.CurrentNode)
                For Each dr As DataRow In ModelDataSet.Tables(ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(28257) & ToStr(tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(269464)).Value) & ")")
                    ' A row whose value equals the current node's tag value is skipped, because
                    ' the current node was already synced just above.
                    If Not CDbl(dr(ManifestDataHolder.GetString2(96981))) = tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(269480)) Then
                        ' ResolveNode can return Nothing for a row with no node in the tree; such
                        ' rows are skipped.
                        Dim _node As AdvancedDataGridView.TreeGridNode = ResolveNode(CInt(dr(ManifestDataHolder.GetString2(26016))), CStr(dr(ManifestDataHolder.GetString2(21113))))
                        If _node IsNot Nothing Then
                            SyncNodeTags(_node)
                        End If
                    End If
                Next
            End If
            SaveTaggingData()
            HandleNodeChanged(tgv_Taxonomy.CurrentNode)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Passes empty texts, so SaveTagging takes its final branch, which clears the existing tagging
    ''' for both periods before writing.
    ''' </summary>
    Private Sub ApplyCurrentNode(ByVal sender As Object, ByVal e As EventArgs)
        SaveTagging(tgv_Taxonomy.CurrentNode, Spreadsheet.ActiveCell, "", "")
        SaveTaggingData()
    End Sub

    ''' <summary>
    ''' Calls WriteTagNode directly, so earlier rows for this node are not removed first, unlike
    ''' ApplyCurrentNode.
    ''' </summary>
    Private Sub ApplyAndRefreshNode(ByVal sender As Object, ByVal e As EventArgs)
        WriteTagNode(tgv_Taxonomy.CurrentNode, Spreadsheet.ActiveCell, "", "")
        SaveTaggingData()
        HandleNodeChanged(tgv_Taxonomy.CurrentNode)
    End Sub

    ''' <summary>
    ''' Picks one of three branches: a non-empty originalText clears only Original-period data,
    ''' otherwise a non-empty currentText clears only Current, otherwise both are cleared.
    ''' originalText wins when both are given. For each matching model row it may write a cell text,
    ''' queues a row in _workTable, deletes the matching saved rows and blanks the node's cell, then
    ''' writes the node tag. WriteTagNode runs even when no rows match.
    ''' </summary>
    Private Sub SaveTagging(ByVal node As AdvancedDataGridView.TreeGridNode, ByVal cellValue As Object, Optional ByVal originalText As String = "", Optional ByVal currentText As String = "")
        Try
            If originalText <> "" Then
                For Each dr As DataRow In ModelDataSet.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(12716) & ToStr(node.Tag(ManifestKeyHolder.GetInt(269516))) & ManifestDataHolder.GetString2(387351) & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & ManifestDataHolder.GetString2(21329) & AppSettings.Original)
                    If StringConverter2.AsString(Clean(dr(ManifestDataHolder.GetString2(218258)))) <> "" Then
                        If StringConverter2.AsString(Clean(dr(ManifestDataHolder.GetString2(219197)))) <> "" Then
                            WriteCellText(Clean(dr(ManifestDataHolder.GetString2(219197))))
                        End If
                    End If
                    ' One _workTable row is added per matching model row, so several matches queue
                    ' several rows for the same node tag.
                    _workTable.Rows.Add(New Object() {"", node.Tag(ManifestKeyHolder.GetInt(269568)), "", "", AppSettings.Original})
                    ' This deletion runs inside the outer loop, so after the first pass there is
                    ' usually nothing left to delete.
                    For Each savedRow As DataRow In dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & ToStr(node.Tag(ManifestKeyHolder.GetInt(269592))) & ManifestDataHolder.GetString2(21329) & AppSettings.Original)
                        savedRow.Delete()
                    Next
                    ' AcceptChanges removes the deleted rows for good but also commits every other
                    ' pending change in dt_SaveData, which resets their RowState.
                    dt_SaveData.AcceptChanges()
                Next
                node.Cells(ManifestKeyHolder.GetInt(269608)).Value = ""
                WriteTagNode(node, cellValue, originalText, "")
            ElseIf currentText <> "" Then
                For Each dr As DataRow In ModelDataSet.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(12716) & ToStr(node.Tag(ManifestKeyHolder.GetInt(269636))) & ManifestDataHolder.GetString2(387351) & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & ManifestDataHolder.GetString2(21329) & AppSettings.Current)
                    If StringConverter2.AsString(Clean(dr(ManifestDataHolder.GetString2(218258)))) <> "" Then
                        If StringConverter2.AsString(Clean(dr(ManifestDataHolder.GetString2(219197)))) <> "" Then
                            WriteCellText(Clean(dr(ManifestDataHolder.GetString2(219197))))
                        End If
                    End If
                    _workTable.Rows.Add(New Object() {"", node.Tag(ManifestKeyHolder.GetInt(269688)), "", "", AppSettings.Current})
                    For Each savedRow As DataRow In dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & ToStr(node.Tag(ManifestKeyHolder.GetInt(269712))) & ManifestDataHolder.GetString2(21329) & AppSettings.Current)
                        savedRow.Delete()
                    Next
                    dt_SaveData.AcceptChanges()
                Next
                node.Cells(ManifestKeyHolder.GetInt(269728)).Value = ""
                WriteTagNode(node, cellValue, "", currentText)
            Else
                ' Without a period condition the filter matches both periods, so each match queues
                ' two _workTable rows below, one for Original and one for Current.
                For Each dr As DataRow In ModelDataSet.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(12716) & ToStr(node.Tag(ManifestKeyHolder.GetInt(269752))) & ManifestDataHolder.GetString2(387351) & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & ")")
                    If StringConverter2.AsString(Clean(dr(ManifestDataHolder.GetString2(218258)))) <> "" Then
                        If StringConverter2.AsString(Clean(dr(ManifestDataHolder.GetString2(219197)))) <> "" Then
                            WriteCellText(Clean(dr(ManifestDataHolder.GetString2(219197))))
                        End If
                    End If
                    _workTable.Rows.Add(New Object() {"", node.Tag(ManifestKeyHolder.GetInt(269800)), "", "", AppSettings.Original})
                    _workTable.Rows.Add(New Object() {"", node.Tag(ManifestKeyHolder.GetInt(269836)), "", "", AppSettings.Current})
                    For Each savedRow As DataRow In dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & ToStr(node.Tag(ManifestKeyHolder.GetInt(269860))) & ")")
                        savedRow.Delete()
                    Next
                    dt_SaveData.AcceptChanges()
                Next
                node.Cells(ManifestKeyHolder.GetInt(269876)).Value = ""
                node.Cells(ManifestKeyHolder.GetInt(269880)).Value = ""
                WriteTagNode(node, cellValue, "", "")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Walks the path parts from last to first, so the last part indexes the root level and each
    ''' earlier part indexes a child. Example: parts 2, 5, 0 select root node 0, then its child 5,
    ''' then that node's child 2. Empty parts are skipped. A non-numeric part throws out of this
    ''' method. An all-empty path leaves node as Nothing, so the Tag access below throws.
    ''' </summary>
    Private Sub SelectNodeByPath(ByVal nodePath As String, ByVal searchText As String, Optional ByVal selectCell As Boolean = False, Optional ByVal openNode As Boolean = True)
        Dim parts As Array = nodePath.Split(ChrW(ManifestKeyHolder.GetInt(269892)))
        Dim node As AdvancedDataGridView.TreeGridNode = Nothing
        For index As Integer = parts.Length - 1 To 0 Step -1
            If StringConverter2.AsString(Clean(parts.GetValue(index))) <> "" Then
                If node IsNot Nothing Then
                    ' Each ancestor is expanded before its child is taken, so the target row is
                    ' visible in the grid.
                    node.Expand()
                    node = node.Nodes(CInt(CDbl(parts.GetValue(index))))
                Else
                    node = tgv_Taxonomy.Nodes(CInt(CDbl(parts.GetValue(index))))
                End If
            End If
        Next
        If TextNormalizer.Normalize(CStr(node.Tag(ManifestKeyHolder.GetInt(269920)))).Contains(TextNormalizer.Normalize(StringConverter2.AsString(Clean(searchText)))) Then
            If openNode Then
                OpenNodeDetails(node)
                ' Nodes are appended on every call, so opening the same node twice puts it in
                ' _nodeList twice.
                _nodeList.Add(node)
            End If
            If selectCell Then
                tgv_Taxonomy.CurrentCell = node.Cells(ManifestKeyHolder.GetInt(269924))
                ' Math.Max clamps the scroll position. If the row index is smaller than the
                ' subtracted offset, the difference is negative and becomes 0, the first row.
                tgv_Taxonomy.FirstDisplayedScrollingRowIndex = Math.Max(0, node.Cells(ManifestKeyHolder.GetInt(269928)).RowIndex - ManifestKeyHolder.GetInt(269932))
            End If
        End If
    End Sub

    Private Sub OpenNodeDetails(ByVal node As AdvancedDataGridView.TreeGridNode)
        node.Expand()
    End Sub

    ''' <summary>
    ''' Sets worksheet protection and the row insert and delete permissions from key lookups.
    ''' DisableSpreadsheetButtons has the same shape with different keys.
    ''' </summary>
    Private Sub EnableSpreadsheetButtons(ByVal sender As Object, ByVal e As EventArgs)
        exl.ActiveSheet.Protection.Enabled = ManifestKeyHolder.GetInt(269936) <> 0
        exl.ActiveSheet.Protection.AllowInsertingRows = ManifestKeyHolder.GetInt(269940) <> 0
        exl.ActiveSheet.Protection.AllowDeletingRows = ManifestKeyHolder.GetInt(269944) <> 0
    End Sub

    Private Sub DisableSpreadsheetButtons(ByVal sender As Object, ByVal e As EventArgs)
        exl.ActiveSheet.Protection.Enabled = ManifestKeyHolder.GetInt(269948) <> 0
        exl.ActiveSheet.Protection.AllowInsertingRows = ManifestKeyHolder.GetInt(269952) <> 0
        exl.ActiveSheet.Protection.AllowDeletingRows = ManifestKeyHolder.GetInt(269956) <> 0
    End Sub

    ''' <summary>
    ''' Clears each pending cell address. The per-item Try means a bad address skips only that
    ''' entry. It then starts a fresh list and restores the protection settings. If the loop itself
    ''' fails, for example because _pendingItems is Nothing, the outer Catch skips the reset and the
    ''' protection change.
    ''' </summary>
    Private Sub ProcessPendingNodes2(ByVal sender As Object, ByVal e As EventArgs)
        Try
            For index As Integer = 0 To _pendingItems.Count - 1
                Try
                    Dim cellAddress As String = StringConverter2.AsString(Clean(CStr(_pendingItems(index))))
                    ClearCellRange(cellAddress, ManifestKeyHolder.GetConstant(269968))
                Catch ex As Exception
                End Try
            Next
            ' Assigning a new ArrayList instead of calling Clear leaves any other reference to the
            ' old list holding its entries.
            _pendingItems = New ArrayList
            exl.ActiveSheet.Protection.Enabled = ManifestKeyHolder.GetInt(269980) <> 0
            exl.ActiveSheet.Protection.AllowInsertingRows = ManifestKeyHolder.GetInt(269984) <> 0
            exl.ActiveSheet.Protection.AllowDeletingRows = ManifestKeyHolder.GetInt(269988) <> 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the same string-table text on every call, whatever node is passed.
    ''' </summary>
    Private Function GetPrimaryLabel(ByVal node As AdvancedDataGridView.TreeGridNode) As String
        Dim label As String = ManifestDataHolder.GetString2(387205)
        Return label
    End Function

    ''' <summary>
    ''' Returns the same string-table text on every call, whatever node is passed.
    ''' </summary>
    Private Function GetSecondaryLabel(ByVal node As AdvancedDataGridView.TreeGridNode) As String
        Dim label As String = ManifestDataHolder.GetString2(393519)
        Return label
    End Function

    ''' <summary>
    ''' Uses the same font family as SetCellFont but in bold. A bad cell index or font argument is
    ''' swallowed, so the style simply stays unchanged.
    ''' </summary>
    Private Sub SetBoldCellFont(ByVal node As AdvancedDataGridView.TreeGridNode)
        Try
            node.Cells(ManifestKeyHolder.GetInt(269992)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(269996), FontStyle.Bold)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SetCellFont(ByVal node As AdvancedDataGridView.TreeGridNode)
        Try
            node.Cells(ManifestKeyHolder.GetInt(270004)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(270008))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub HandleNodeChanged(ByVal node As AdvancedDataGridView.TreeGridNode)
    End Sub

    ''' <summary>
    ''' Appends contextRef verbatim to a command text, fetches compressed bytes from the remote
    ''' server and unpacks them into a DataTable. It then runs DataTable.Compute with an empty
    ''' filter, so the aggregate covers all rows. Val makes a blank or null result 0. Any failure,
    ''' network or parse, returns a fixed constant and shows a modal message that blocks until
    ''' dismissed.
    ''' </summary>
    Private Function FetchRemoteAmount(ByVal contextRef As String) As Double
        Dim value As Double
        Try
            Dim data() As Byte = _remoteServer.GetDataTableNew(AppSettings.Connection, ManifestDataHolder.GetString2(373652) & contextRef, AppSettings.ConnectionStatus)
            Dim length As Integer = ManifestKeyHolder.GetInt(270012)
            value = Val(Clean(DataSetCodec.DecompressDataTable(data, length).Compute(ManifestDataHolder.GetString2(374044), "")))
        Catch ex As Exception
            value = ManifestKeyHolder.GetConstant(270016)
            MessageBox.Show(ManifestDataHolder.GetString2(374067))
        End Try
        Return value
    End Function

    ''' <summary>
    ''' Same fetch as FetchRemoteAmount, but Compute is given a filter, so the aggregate covers only
    ''' the rows that match it.
    ''' </summary>
    Private Function FetchRemoteTotal(ByVal contextRef As String) As Double
        Dim value As Double
        Try
            Dim data() As Byte = _remoteServer.GetDataTableNew(AppSettings.Connection, ManifestDataHolder.GetString2(374148) & contextRef, AppSettings.ConnectionStatus)
            Dim length As Integer = ManifestKeyHolder.GetInt(270024)
            value = Val(Clean(DataSetCodec.DecompressDataTable(data, length).Compute(ManifestDataHolder.GetString2(374390), ManifestDataHolder.GetString2(374409))))
        Catch ex As Exception
            value = ManifestKeyHolder.GetConstant(270028)
            MessageBox.Show(ManifestDataHolder.GetString2(374504))
        End Try
        Return value
    End Function

    Private Function FetchRemoteRate(ByVal contextRef As String) As Double
        Dim value As Double
        Try
            Dim str_contextRef As String = ""
            ' The context token is chosen by comparing SearchText with a stored string. "P6M" and
            ' "P0Y" are ISO 8601 duration forms, six months and zero years, and the chosen one is
            ' placed between the two command parts before contextRef.
            If AppSettings.SearchText = ManifestDataHolder.GetString2(12221) Then
                str_contextRef = "P6M"
            Else
                str_contextRef = "P0Y"
            End If
            Dim data() As Byte = _remoteServer.GetDataTableNew(AppSettings.Connection, ManifestDataHolder.GetString2(374863) & str_contextRef & ManifestDataHolder.GetString2(374962) & contextRef, AppSettings.ConnectionStatus)
            Dim length As Integer = ManifestKeyHolder.GetInt(270040)
            value = Val(Clean(DataSetCodec.DecompressDataTable(data, length).Compute(ManifestDataHolder.GetString2(374044), "")))
        Catch ex As Exception
            value = ManifestKeyHolder.GetConstant(270044)
            MessageBox.Show(ManifestDataHolder.GetString2(375031))
        End Try
        Return value
    End Function

    Private Function FetchRemoteBalance(ByVal contextRef As String) As Double
        Dim value As Double
        Try
            Dim str_contextRef As String = ""
            ' Same query shape as FetchRemoteRate, but both context tokens come from the string
            ' table instead of literals.
            If AppSettings.SearchText = ManifestDataHolder.GetString2(12221) Then
                str_contextRef = ManifestDataHolder.GetString2(42126)
            Else
                str_contextRef = ManifestDataHolder.GetString2(13402)
            End If
            Dim data() As Byte = _remoteServer.GetDataTableNew(AppSettings.Connection, ManifestDataHolder.GetString2(374863) & str_contextRef & ManifestDataHolder.GetString2(374962) & contextRef, AppSettings.ConnectionStatus)
            Dim length As Integer = ManifestKeyHolder.GetInt(270056)
            value = Val(Clean(DataSetCodec.DecompressDataTable(data, length).Compute(ManifestDataHolder.GetString2(374044), "")))
        Catch ex As Exception
            value = ManifestKeyHolder.GetConstant(270060)
            MessageBox.Show(ManifestDataHolder.GetString2(375231))
        End Try
        Return value
    End Function

    ''' <summary>
    ''' Same fetch-and-Compute pattern as FetchRemoteTotal, with its own command text and filter.
    ''' Like the others, it returns a Double from Val and falls back to a constant with a message on
    ''' any error.
    ''' </summary>
    Private Function FetchRemoteCount(ByVal contextRef As String) As Double
        Dim value As Double
        Try
            Dim data() As Byte = _remoteServer.GetDataTableNew(AppSettings.Connection, ManifestDataHolder.GetString2(375320) & contextRef, AppSettings.ConnectionStatus)
            Dim length As Integer = ManifestKeyHolder.GetInt(270068)
            value = Val(Clean(DataSetCodec.DecompressDataTable(data, length).Compute(ManifestDataHolder.GetString2(374390), ManifestDataHolder.GetString2(375570))))
        Catch ex As Exception
            value = ManifestKeyHolder.GetConstant(270072)
            MessageBox.Show(ManifestDataHolder.GetString2(375673))
        End Try
        Return value
    End Function

End Class
