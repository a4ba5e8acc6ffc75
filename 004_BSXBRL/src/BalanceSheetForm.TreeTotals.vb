' Builds and keeps two ledger tree grids, TreeGridView1 and TreeGridView2, from tables in
' _dataSet, rolls child amounts up into parent rows, and shows the side totals in txt_Assets and
' txt_Liabilities with their difference in lbl_Final_Total_Status. On form load, GetData fills
' _dataSet and ReloadTrees rebuilds both grids; every code lookup below reads _dataSet, so that
' order matters. _nodeKeyTable maps each node's Tag code to its FullIndexPath; it is filled while
' nodes are added, rebuilt after removals, and read by FindNodeByPath. A ledger picked in
' lst_ledger is turned into a chain of codes in _codeList, and PopulateTree walks that chain,
' reusing or adding nodes. Each grid ends with one row of empty cells, which PopulateTree takes
' off and puts back.
Imports AdvancedDataGridView
Imports App

Partial Public Class BalanceSheetForm
    Inherits Form

    ''' <summary>
    ''' A childless node at the compared top level is dropped from the grid, and the side total is
    ''' recalculated. A childless deeper node is taken from its parent, and the method then runs on
    ''' that parent. Removal therefore climbs while each parent is left empty, and stops at the
    ''' first node that still has children, whose totals are then recomputed. The node is passed
    ''' ByRef, but the removal is done through the Nodes collections.
    ''' </summary>
    Private Function RemoveNodeAndArchive(ByRef node As TreeGridNode, grid As TreeGridView) As Object
        If node.Level = EnumLookup.GetInt(158936) Then
            If node.Nodes.Count = 0 Then
                _nodeKeyTable.Remove(CStr(node.Tag))
                grid.Nodes.Remove(node)
                UpdateTotals(grid)
            Else
                AccumulateNodeTotals(node)
            End If
        ElseIf node.Nodes.Count = 0 Then
            _nodeKeyTable.Remove(CStr(node.Tag))
            ' The parent is saved before the Remove call, because the removed node is not read
            ' again and the recursive call needs the parent.
            Dim parentNode As TreeGridNode = node.Parent
            parentNode.Nodes.Remove(node)
            RemoveNodeAndArchive(parentNode, grid)
        Else
            AccumulateNodeTotals(node)
        End If
        ' A removal moves the rows after it up, so the key table is built again from the current
        ' row positions, as after a reorder.
        _nodeKeyTable = New Hashtable
        RecordNodeKeys(TreeGridView1)
        RecordNodeKeys(TreeGridView2)
        Return Nothing
    End Function

    ''' <summary>
    ''' Filters the shared lookup table with a prefix, the code and a suffix. It converts one column
    ''' of the first match to an integer, or returns a looked-up default when there is no match.
    ''' AccumulateNodeTotals compares these results for parent and child to pick a sign.
    ''' </summary>
    Private Function GetIndexByCode(code As String) As Integer
        Dim result As Integer
        Dim rows As DataRow() = _dataSet.Tables(ManifestDataHolder.GetString2(265271)).Select(ManifestDataHolder.GetString2(28337) & code & ManifestDataHolder.GetString2(12688))
        If rows.Length > EnumLookup.GetInt(158940) Then
            result = CInt(NumberConverter.Format(CStr(rows(EnumLookup.GetInt(158944))(ManifestDataHolder.GetString2(265294)))))
        Else
            result = EnumLookup.GetInt(158948)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Sums the signed amounts of the node's direct children into the node's own cell, then repeats
    ''' the same work for each ancestor up to the top level. Once there, it refreshes the side
    ''' total, so one call after an edit updates the whole branch and the text box.
    ''' </summary>
    Private Sub AccumulateNodeTotals(ByRef node As TreeGridNode)
        Dim total As Double = EnumLookup.GetConstant(158952)
        Dim hasValue As Boolean = EnumLookup.GetInt(158960) <> 0
        For Each child As TreeGridNode In node.Nodes
            ' child.Parent is the node itself, so parentIndex is the same on every pass, and only
            ' childIndex decides the sign.
            Dim parentIndex As Integer = GetIndexByCode(CStr(child.Parent.Tag))
            Dim childIndex As Integer = GetIndexByCode(CStr(child.Tag))
            Dim sign As Integer = EnumLookup.GetInt(158964)
            If childIndex <> parentIndex Then
                sign = EnumLookup.GetInt(158968)
            End If
            ' Children whose amount cell is Nothing add nothing to the sum, but they can still set
            ' hasValue through the check below.
            If child.Cells(EnumLookup.GetInt(158972)).Value IsNot Nothing Then
                total += sign * NumberConverter.Format(SessionState.Clean(child.Cells(EnumLookup.GetInt(158976)).Value))
            End If
            ' hasValue records whether any child has a non-blank value. Without one, the parent's
            ' cells are cleared further down instead of being shown as a sum.
            If CStr(SessionState.Clean(child.Cells(EnumLookup.GetInt(158980)).Value)) <> "" Then
                hasValue = EnumLookup.GetInt(158988) <> 0
            End If
        Next
        ' Which cell gets the total, and its font, depends on whether this node is at the compared
        ' level.
        If node.Nodes.Count > EnumLookup.GetInt(158992) And hasValue Then
            If node.Level = EnumLookup.GetInt(158996) Then
                node.Cells(EnumLookup.GetInt(159000)).Value = total.ToString()
                node.Cells(EnumLookup.GetInt(159004)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(159008), CType(EnumLookup.GetInt(159012), FontStyle))
            Else
                node.Cells(EnumLookup.GetInt(159016)).Value = total.ToString()
                node.Cells(EnumLookup.GetInt(159020)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(159024), CType(EnumLookup.GetInt(159028), FontStyle))
            End If
        ElseIf node.Nodes.Count > EnumLookup.GetInt(159032) And hasValue = (EnumLookup.GetInt(159036) <> 0) Then
            node.Cells(EnumLookup.GetInt(159040)).Value = ""
            node.Cells(EnumLookup.GetInt(159044)).Value = ""
        End If
        ' The recursion ends at the node whose level matches the lookup. Nodes above it are never
        ' reached, because Parent is followed only while the level differs.
        If node.Level <> EnumLookup.GetInt(159048) Then
            Dim parentNode As TreeGridNode = node.Parent
            AccumulateNodeTotals(parentNode)
        End If
        If node.Level = EnumLookup.GetInt(159052) Then
            UpdateTotals(CType(node.DataGridView, TreeGridView))
        End If
    End Sub

    ''' <summary>
    ''' Records only top-level nodes whose checked cell is non-blank, each with its whole subtree.
    ''' The trailing row of empty cells is skipped this way. Hashtable.Add throws on a Tag already
    ''' present or on a Nothing Tag, so the caller must start from an empty table.
    ''' </summary>
    Private Sub RecordNodeKeys(grid As TreeGridView)
        For Each node As TreeGridNode In grid.Nodes
            If CStr(SessionState.Clean(node.Cells(EnumLookup.GetInt(159056)).Value)) <> "" Then
                _nodeKeyTable.Add(node.Tag, grid.FullIndexPath(node))
                RegisterNodePaths(node, grid)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Depth-first walk that stores the current FullIndexPath of every descendant. It is used after
    ''' removals, when earlier stored paths may have shifted.
    ''' </summary>
    Private Sub RegisterNodePaths(parentNode As TreeGridNode, grid As TreeGridView)
        For Each node As TreeGridNode In parentNode.Nodes
            _nodeKeyTable.Add(node.Tag, grid.FullIndexPath(node))
            RegisterNodePaths(node, grid)
        Next
    End Sub

    ''' <summary>
    ''' Sums one cell over the top-level nodes only; deeper amounts are already rolled into them by
    ''' AccumulateNodeTotals. If no top-level row has a non-blank value, the side's text box is
    ''' blanked rather than showing a zero sum.
    ''' </summary>
    Private Sub UpdateTotals(grid As TreeGridView)
        Dim total As Double = EnumLookup.GetConstant(159064)
        Dim hasValue As Boolean = EnumLookup.GetInt(159072) <> 0
        hasValue = EnumLookup.GetInt(159076) <> 0
        Dim difference As Double
        Dim node As TreeGridNode
        For Each node In grid.Nodes
            If CStr(SessionState.Clean(node.Cells(EnumLookup.GetInt(159080)).Value)) <> "" Then
                hasValue = EnumLookup.GetInt(159088) <> 0
            End If
            total += NumberConverter.Format(SessionState.Clean(node.Cells(EnumLookup.GetInt(159092)).Value))
        Next
        If Not hasValue Then
            ' The grid's name decides which text box is written. Any grid whose name does not
            ' match is treated as the liabilities side.
            If TextNormalizer.Normalize(grid.Name) = TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(265317)) Then
                txt_Assets.Text = ""
            Else
                txt_Liabilities.Text = ""
            End If
        ElseIf TextNormalizer.Normalize(grid.Name) = TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(265317)) Then
            txt_Assets.Text = total.ToString()
        Else
            txt_Liabilities.Text = total.ToString()
        End If
        ' The difference is read back from both text boxes, so a blank box on the other side goes
        ' through NumberConverter.Format like any other text.
        difference = NumberConverter.Format(SessionState.Clean(txt_Assets.Text)) - NumberConverter.Format(SessionState.Clean(txt_Liabilities.Text))
        ' For a negative difference under the matching _openType, a fixed prefix replaces
        ' _statusText. Both branches show only the absolute value, so the sign is carried by the
        ' prefix.
        If difference < EnumLookup.GetConstant(159104) And _openType = EnumLookup.GetInt(159112) Then
            lbl_Final_Total_Status.Text = ManifestDataHolder.GetString2(265344) & Math.Abs(Val(difference)).ToString(ManifestDataHolder.GetString2(58274))
            Return
        End If
        lbl_Final_Total_Status.Text = _statusText & Math.Abs(Val(difference)).ToString(ManifestDataHolder.GetString2(58274))
    End Sub

    ''' <summary>
    ''' Runs on form load, despite its name. The font is set first, then data is loaded, then the
    ''' trees are built from it.
    ''' </summary>
    Private Sub OnRefreshClick(sender As Object, e As EventArgs) Handles MyBase.Load
        TreeGridView1.DefaultCellStyle.Font = New Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(159116), CType(EnumLookup.GetInt(159120), FontStyle))
        GetData()
        ReloadTrees()
    End Sub

    ''' <summary>
    ''' _dataSet is replaced by an empty DataSet before the connection is made. If either call
    ''' throws, the message is shown and _dataSet stays empty, so ReloadTrees then finds no tables
    ''' and leaves each grid with a single empty row.
    ''' </summary>
    Public Sub GetData()
        Try
            _dataSet = New DataSet
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, Application.StartupPath, EnumLookup.GetInt(159124))
            _dataSet = _remoteServer.GetLedgerDataset(AppSettings.Connection, AppSettings.ConnectionStatus)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds one grid from scratch. The side string selects the grid, and the filtered, sorted
    ''' top-level rows become nodes. Each node's subtree is loaded by LoadChildRows before the next
    ''' top-level row is added.
    ''' </summary>
    Private Sub BuildTree(table As DataTable, side As String)
        Dim grid As TreeGridView
        If side = ManifestDataHolder.GetString2(265407) Then
            grid = TreeGridView1
        Else
            grid = TreeGridView2
        End If
        grid.Nodes.Clear()
        Dim rows As DataRow() = table.Select(ManifestDataHolder.GetString2(265418), ManifestDataHolder.GetString2(265429))
        For Each row As DataRow In rows
            grid.Nodes.Add(GetNameByCode(CStr(row(ManifestDataHolder.GetString2(265452)))))
            ' The new node is fetched as the last one in the collection, so this relies on Add
            ' appending at the end.
            Dim node As TreeGridNode = grid.Nodes(grid.Nodes.Count - EnumLookup.GetInt(159136))
            node.Tag = CStr(row(ManifestDataHolder.GetString2(265452)))
            If node.Level = EnumLookup.GetInt(159140) Then
                node.Cells(EnumLookup.GetInt(159144)).Value = CStr(row(ManifestDataHolder.GetString2(21383)))
            Else
                node.Cells(EnumLookup.GetInt(159148)).Value = CStr(row(ManifestDataHolder.GetString2(21383)))
            End If
            ' Checking before Add avoids Hashtable's duplicate-key exception when the same code
            ' appears more than once. The first path stored for a code is kept.
            If _nodeKeyTable(node.Tag) Is Nothing Then
                _nodeKeyTable.Add(node.Tag, grid.FullIndexPath(node))
            End If
            If node.Parent.Cells(EnumLookup.GetInt(159152)) IsNot Nothing Then
                node.Parent.Cells(EnumLookup.GetInt(159156)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(159160), CType(EnumLookup.GetInt(159164), FontStyle))
                node.Parent.Cells(EnumLookup.GetInt(159168)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(159172), CType(EnumLookup.GetInt(159176), FontStyle))
            End If
            ' Top-level nodes get a fixed string in this cell's Tag, while LoadChildRows stores
            ' the parent code there. The cell Tag therefore tells a root from a child.
            node.Cells(EnumLookup.GetInt(159180)).Tag = ManifestDataHolder.GetString2(45514)
            LoadChildRows(node, table, grid)
            ' Leaves get their own font only after LoadChildRows has run, because only then is the
            ' child count known.
            If node.Nodes.Count = 0 Then
                node.Cells(EnumLookup.GetInt(159184)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(159188), CType(EnumLookup.GetInt(159192), FontStyle))
            End If
        Next
        ' Appends the trailing row of empty cells that PopulateTree removes and re-adds.
        ' UpdateTotals and RecordNodeKeys read it as blank.
        grid.Nodes.Add(New Object(EnumLookup.GetInt(159200) - 1) {})
        UpdateTotals(grid)
        ExpandNodes(grid, Nothing)
        grid.CurrentCell.Selected = EnumLookup.GetInt(159204) <> 0
    End Sub

    ''' <summary>
    ''' With parentNode Nothing, every top-level node and all of its descendants are expanded.
    ''' Otherwise only the given node's subtree is expanded.
    ''' </summary>
    Private Sub ExpandNodes(grid As TreeGridView, Optional parentNode As TreeGridNode = Nothing)
        Dim node As TreeGridNode
        If parentNode Is Nothing Then
            For Each node In grid.Nodes
                node.Expand()
                ExpandNodes(grid, node)
            Next
        Else
            For Each child As TreeGridNode In parentNode.Nodes
                child.Expand()
                ExpandNodes(grid, child)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Selects the rows whose filter matches the parent's Tag code, adds them in sort order, and
    ''' recurses into each one. A whole branch is thus built depth-first under the parent.
    ''' </summary>
    Private Sub LoadChildRows(parentNode As TreeGridNode, table As DataTable, grid As TreeGridView)
        Dim rows As DataRow() = table.Select(ManifestDataHolder.GetString2(128367) & CStr(parentNode.Tag), ManifestDataHolder.GetString2(265429))
        If rows.Length > EnumLookup.GetInt(159208) Then
            For Each row As DataRow In rows
                parentNode.Nodes.Add(GetNameByCode(CStr(row(ManifestDataHolder.GetString2(265452)))))
                Dim node As TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - EnumLookup.GetInt(159216))
                node.Tag = CStr(row(ManifestDataHolder.GetString2(265452)))
                node.Cells(EnumLookup.GetInt(159220)).Value = CStr(row(ManifestDataHolder.GetString2(21383)))
                If _nodeKeyTable(node.Tag) Is Nothing Then
                    _nodeKeyTable.Add(node.Tag, grid.FullIndexPath(node))
                End If
                If node.Parent.Cells(EnumLookup.GetInt(159224)) IsNot Nothing Then
                    node.Parent.Cells(EnumLookup.GetInt(159228)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(159232), CType(EnumLookup.GetInt(159236), FontStyle))
                    node.Parent.Cells(EnumLookup.GetInt(159240)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(159244), CType(EnumLookup.GetInt(159248), FontStyle))
                End If
                ' The parent's code is kept in this cell's Tag, so a child row carries its
                ' parent's code without walking Parent.
                node.Cells(EnumLookup.GetInt(159252)).Tag = CStr(parentNode.Tag)
                LoadChildRows(node, table, grid)
                If node.Nodes.Count = 0 Then
                    node.Cells(EnumLookup.GetInt(159256)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(159260), CType(EnumLookup.GetInt(159264), FontStyle))
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Starts _nodeKeyTable empty so that BuildTree's path records come only from the new nodes. A
    ''' side whose table is missing, or has too few rows, still gets one row of empty cells.
    ''' </summary>
    Private Sub ReloadTrees()
        _nodeKeyTable = New Hashtable
        TreeGridView1.Nodes.Clear()
        TreeGridView2.Nodes.Clear()
        If _dataSet.Tables.Contains(_assetsSourceTable) AndAlso _dataSet.Tables(_assetsSourceTable).Rows.Count > EnumLookup.GetInt(159272) Then
            BuildTree(_dataSet.Tables(_assetsSourceTable), ManifestDataHolder.GetString2(265407))
        Else
            TreeGridView1.Nodes.Add(New Object(EnumLookup.GetInt(159276) - 1) {})
        End If
        If _dataSet.Tables.Contains(_liabilitiesSourceTable) AndAlso _dataSet.Tables(_liabilitiesSourceTable).Rows.Count > EnumLookup.GetInt(159280) Then
            BuildTree(_dataSet.Tables(_liabilitiesSourceTable), ManifestDataHolder.GetString2(265459))
        Else
            TreeGridView2.Nodes.Add(New Object(EnumLookup.GetInt(159284) - 1) {})
        End If
    End Sub

    ''' <summary>
    ''' One key moves selection to the first entry of lst_ledger, and only when the list has enough
    ''' items. Another key sets the visibility of grp_List_text.
    ''' </summary>
    Private Sub OnLedgerKeyDown(sender As Object, e As KeyEventArgs) Handles txt_Ledger.KeyDown
        If CInt(e.KeyCode) = EnumLookup.GetInt(159288) Then
            If lst_ledger.Items.Count > EnumLookup.GetInt(159292) Then
                lst_ledger.Items(EnumLookup.GetInt(159296)).Selected = EnumLookup.GetInt(159300) <> 0
                lst_ledger.Focus()
            End If
        ElseIf CInt(e.KeyCode) = EnumLookup.GetInt(159304) Then
            grp_List_text.Visible = EnumLookup.GetInt(159308) <> 0
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when AppSettings.Zoom is zero. Otherwise ResolveRootCode fills _codeList from
    ''' the zoomed code outward. Reversing puts the last code found first, and two entries are then
    ''' dropped at looked-up positions. _keyMode decides which grid receives the chain.
    ''' </summary>
    Private Sub ApplySearch()
        If AppSettings.Zoom <> 0 Then
            _codeList = New ArrayList
            Dim rootCode As String = ResolveRootCode(AppSettings.Zoom.ToString())
            _codeList.Reverse()
            _codeList.RemoveAt(EnumLookup.GetInt(159312))
            _codeList.RemoveAt(EnumLookup.GetInt(159316))
            If _keyMode = EnumLookup.GetInt(159320) Then
                PopulateTree(TreeGridView1)
                TreeGridView1.Focus()
            ElseIf _keyMode = EnumLookup.GetInt(159324) Then
                PopulateTree(TreeGridView2)
                TreeGridView2.Focus()
            End If
            grp_List_text.Visible = EnumLookup.GetInt(159328) <> 0
        End If
    End Sub

    Private Sub HandleKeyRefresh(sender As Object, e As KeyEventArgs) Handles lst_ledger.KeyDown
        If CInt(e.KeyCode) = EnumLookup.GetInt(159332) Then
            ApplySearch()
        End If
    End Sub

    Private Sub HandleMouseRefresh(sender As Object, e As MouseEventArgs) Handles lst_ledger.MouseDoubleClick
        ApplySearch()
    End Sub

    ''' <summary>
    ''' Appends the code to _codeList, then reads another column of the first matching row as the
    ''' next code and recurses. The chain ends when Val of the code equals the looked-up constant or
    ''' no row matches. The list is the result; the return value is always Nothing.
    ''' </summary>
    Private Function ResolveRootCode(code As String) As String
        If Val(code) <> EnumLookup.GetConstant(159336) Then
            _codeList.Add(code)
            Dim rows As DataRow() = _dataSet.Tables(ManifestDataHolder.GetString2(265271)).Select(ManifestDataHolder.GetString2(28337) & code & ManifestDataHolder.GetString2(12688))
            If rows.Length > EnumLookup.GetInt(159344) Then
                code = CStr(rows(EnumLookup.GetInt(159348))(ManifestDataHolder.GetString2(128536)))
                ResolveRootCode(code)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns one column of the first row matching the code, or an empty string when none matches.
    ''' BuildTree, LoadChildRows and PopulateTree use it as the node's display value.
    ''' </summary>
    Private Function GetNameByCode(code As String) As String
        Dim result As String
        Dim rows As DataRow() = _dataSet.Tables(ManifestDataHolder.GetString2(265271)).Select(ManifestDataHolder.GetString2(28337) & code & ManifestDataHolder.GetString2(12688))
        If rows.Length > EnumLookup.GetInt(159352) Then
            result = CStr(rows(EnumLookup.GetInt(159356))(ManifestDataHolder.GetString2(21130)))
        Else
            result = ""
        End If
        Return result
    End Function

    ''' <summary>
    ''' Paths in _nodeKeyTable are stored when a node is added and built again after each removal
    ''' or reorder. Should a stored path still lead to a different node, the Tag check below
    ''' returns Nothing in that case instead of the wrong node.
    ''' </summary>
    Private Function FindNodeByPath(code As String, grid As TreeGridView) As TreeGridNode
        Dim result As TreeGridNode
        ' The Hashtable indexer yields Nothing for an unknown code, which ends the search at once.
        Dim path As String = CStr(_nodeKeyTable(code))
        If path Is Nothing Then
            result = Nothing
        Else
            Dim separators(EnumLookup.GetInt(159360) - 1) As Char
            separators(EnumLookup.GetInt(159364)) = ChrW(EnumLookup.GetInt(159368))
            Dim parts As Array = path.Split(separators)
            Dim node As TreeGridNode = Nothing
            Try
                ' The loop starts near the end of the split parts. Blank parts, such as those left
                ' by a leading or trailing separator, are skipped. An index that no longer exists
                ' throws here and is swallowed, leaving node at the deepest level reached, or
                ' Nothing when the first index is gone.
                For index As Integer = parts.Length - EnumLookup.GetInt(159372) To EnumLookup.GetInt(159384) Step EnumLookup.GetInt(159380)
                    If CStr(SessionState.Clean(parts.GetValue(index))) <> "" Then
                        If node IsNot Nothing Then
                            node = node.Nodes(CInt(Val(parts.GetValue(index))))
                        Else
                            node = grid.Nodes(CInt(Val(parts.GetValue(index))))
                        End If
                    End If
                Next
            Catch ex As Exception
            End Try
            ' A partial walk stops on an ancestor whose Tag differs from code, so it falls to
            ' Nothing here as well.
            If node IsNot Nothing AndAlso node.Tag = code Then
                result = node
            Else
                result = Nothing
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Walks _codeList in order. The first code is matched or added at the top level; each later
    ''' code is matched anywhere through FindNodeByPath, or else added under the node reached so
    ''' far. New nodes get their path recorded and are expanded. The trailing empty row is removed
    ''' first, so new top-level nodes land before it.
    ''' </summary>
    Private Sub PopulateTree(grid As TreeGridView)
        Dim position As Integer = EnumLookup.GetInt(159392)
        grid.Nodes.Remove(grid.Nodes(grid.Nodes.Count - EnumLookup.GetInt(159396)))
        Dim current As TreeGridNode = Nothing
        For Each code As String In _codeList
            ' position is compared with zero to pick the top-level branch, so it must start at
            ' zero for the first code to be placed in grid.Nodes.
            If position = 0 Then
                Dim found As TreeGridNode = FindNodeByPath(code, grid)
                If found Is Nothing Then
                    grid.Nodes.Add(GetNameByCode(code))
                    current = grid.Nodes(grid.Nodes.Count - EnumLookup.GetInt(159400))
                    current.Tag = code
                    _nodeKeyTable.Add(current.Tag, grid.FullIndexPath(current))
                    current.Expand()
                Else
                    ' A found node replaces current even if it sits elsewhere in the tree. The
                    ' next missing code is then added under that found node.
                    current = found
                End If
            Else
                Dim found As TreeGridNode = FindNodeByPath(code, grid)
                If found Is Nothing Then
                    current.Nodes.Add(GetNameByCode(code))
                    current = current.Nodes(current.Nodes.Count - EnumLookup.GetInt(159404))
                    current.Tag = code
                    _nodeKeyTable.Add(current.Tag, grid.FullIndexPath(current))
                    current.Expand()
                Else
                    current = found
                End If
            End If
            position = position + EnumLookup.GetInt(159408)
        Next
        ' The font change goes to the last top-level row when nothing was placed. Otherwise it
        ' goes to the last child of the final node, or to the final node itself when it has no
        ' children.
        If current Is Nothing Then
            grid.Nodes(grid.Nodes.Count - EnumLookup.GetInt(159412)).Cells(EnumLookup.GetInt(159416)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(159420), CType(EnumLookup.GetInt(159424), FontStyle))
        ElseIf current.Nodes.Count > EnumLookup.GetInt(159428) Then
            current.Nodes(current.Nodes.Count - EnumLookup.GetInt(159432)).Cells(EnumLookup.GetInt(159436)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(159440), CType(EnumLookup.GetInt(159444), FontStyle))
        Else
            current.Cells(EnumLookup.GetInt(159448)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(159452), CType(EnumLookup.GetInt(159456), FontStyle))
        End If
        grid.Nodes.Add(New Object(EnumLookup.GetInt(159460) - 1) {})
        ' Which cell is selected on the final node depends on its level.
        If current.Level = EnumLookup.GetInt(159464) Then
            current.Cells(EnumLookup.GetInt(159468)).Selected = EnumLookup.GetInt(159472) <> 0
        Else
            current.Cells(EnumLookup.GetInt(159476)).Selected = EnumLookup.GetInt(159480) <> 0
        End If
        grid.Focus()
    End Sub

    Private Sub OnActivated(sender As Object, e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Handles clicks in both grids. Each click sets the current cell's read-only state from its
    ''' column, the node's child count and its level, then clears the other grid's current cell, so
    ''' only one grid holds a selection.
    ''' </summary>
    Private Sub OnCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles TreeGridView1.CellClick, TreeGridView2.CellClick
        ' When _isSyncing is set, the flag is assigned from a lookup and the click is otherwise
        ' ignored, with no read-only change and the other grid left alone.
        If _isSyncing Then
            _isSyncing = EnumLookup.GetInt(159484) <> 0
            Return
        End If
        If CType(sender, TreeGridView).CurrentCell IsNot Nothing Then
            ' A matching column, or a node with children, decides the state first. Parent rows
            ' show rolled-up totals set by AccumulateNodeTotals.
            If CType(sender, TreeGridView).CurrentCell.ColumnIndex = EnumLookup.GetInt(159488) Or CType(sender, TreeGridView).CurrentNode.Nodes.Count > EnumLookup.GetInt(159492) Then
                CType(sender, TreeGridView).CurrentCell.ReadOnly = EnumLookup.GetInt(159496) <> 0
            ElseIf CType(sender, TreeGridView).CurrentNode.Nodes.Count = EnumLookup.GetInt(159500) And CType(sender, TreeGridView).CurrentCell.ColumnIndex = EnumLookup.GetInt(159504) And CType(sender, TreeGridView).CurrentNode.Level = EnumLookup.GetInt(159508) Then
                CType(sender, TreeGridView).CurrentCell.ReadOnly = EnumLookup.GetInt(159512) <> 0
            ElseIf CType(sender, TreeGridView).CurrentNode.Nodes.Count = EnumLookup.GetInt(159516) And CType(sender, TreeGridView).CurrentCell.ColumnIndex = EnumLookup.GetInt(159520) And CType(sender, TreeGridView).CurrentNode.Level > EnumLookup.GetInt(159524) Then
                CType(sender, TreeGridView).CurrentCell.ReadOnly = EnumLookup.GetInt(159528) <> 0
            Else
                CType(sender, TreeGridView).CurrentCell.ReadOnly = EnumLookup.GetInt(159532) <> 0
            End If
        End If
        ' The sender is matched by its normalized name against a fixed string for each grid. A
        ' name matching neither leaves both selections as they are.
        If TextNormalizer.Normalize(CType(sender, TreeGridView).Name) = ManifestDataHolder.GetString2(265244) Then
            If TreeGridView2.CurrentCell IsNot Nothing Then
                TreeGridView2.CurrentCell = Nothing
            End If
        ElseIf TextNormalizer.Normalize(CType(sender, TreeGridView).Name) = ManifestDataHolder.GetString2(265470) Then
            If TreeGridView1.CurrentCell IsNot Nothing Then
                TreeGridView1.CurrentCell = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' The trees are written back by SaveTreesToDataSet before the message box is shown.
    ''' </summary>
    Private Sub OnSaveClick(sender As Object, e As EventArgs) Handles btn_Save.Click
        SaveTreesToDataSet()
        Dim result As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(265497))
    End Sub
End Class
