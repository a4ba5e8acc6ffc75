' Writes the nodes of a TreeGridNode hierarchy into the active Excel sheet as a block of headers.
' It also records each written cell's address with a per-node value in _cellValues, and leaf
' labels in RowHeaders or ColumnHeaders. AddFirstNode lays a tree out along a row, with each child
' placed further right and its span merged across columns. AddSecondNode lays a tree down a
' column, with each child placed further down and its span merged down rows, and hands deeper
' levels to the recursive GetSecondnodes. Both public methods share the form's cursors _currentRow
' and _currentColumn and advance them as they place nodes, so the order of calls decides where
' later output lands.
Imports AdvancedDataGridView

Partial Public Class Frm_spreadbalancesheet
    Inherits System.Windows.Forms.Form

#Region "Treegridview for bainteiki  bs  data"

    ''' <summary>
    ''' Writes the root only while _cache is empty, then walks the direct children left to right,
    ''' handing each child's deeper levels to Getnodes with that child's row and column. On later
    ''' calls, when _cache already holds an entry, only the child loop runs.
    ''' </summary>
    Public Sub AddFirstNode(ByVal nd As TreeGridNode)
        ' Visibility follows whether the looked-up value is nonzero, and it is set before anything
        ' else, so it changes even when everything after it fails.
        TreeGrid.Visible = AppHelpers.EnumLookup.GetInt(317084) <> 0
        Dim Startcolumn As String
        Dim Diff As Integer
        Dim nxtlvl As Integer
        Try
            ' The root's caption is read first; if reading it throws, the outer Catch ends the
            ' whole method before anything is written.
            Startcolumn = CStr(nd.Cells(AppHelpers.EnumLookup.GetInt(317088)).Value)
            If _cache.Count = 0 Then
                ' CountLeafNodes sizes the root's block. Above the looked-up threshold, the count
                ' is reduced by a looked-up amount and becomes the column offset of the merge's
                ' far end. For example, at column 2 with nxtlvl reduced to 3, columns 2 through 5
                ' of _currentRow are merged.
                nxtlvl = CountLeafNodes(nd)
                Try
                    If nxtlvl > AppHelpers.EnumLookup.GetInt(317092) Then
                        nxtlvl = nxtlvl - AppHelpers.EnumLookup.GetInt(317096)
                        ' A failing merge or style is caught on its own, so the root's header,
                        ' caption and stored value are still written.
                        ExcelObj.ActiveSheet.Range(ColumnLetter(_currentColumn) & _currentRow.ToString(), ColumnLetter(_currentColumn + nxtlvl) & _currentRow.ToString()).Merge()
                        FormatRangeStyles(ExcelObj.ActiveSheet.Range(ColumnLetter(_currentColumn) & _currentRow.ToString(), ColumnLetter(_currentColumn + nxtlvl) & _currentRow.ToString()))
                    Else
                        FormatRangeStyles(ExcelObj.ActiveSheet.Range(ColumnLetter(_currentColumn) & _currentRow.ToString()))
                    End If
                Catch ex As Exception
                End Try
                ' Only a childless root becomes a row header, keyed by the number Val returns for
                ' the column index; a root with children gets no entry.
                If Not nd.HasChildren Then
                    RowHeaders.Add(Val(_currentColumn), nd.Cells(AppHelpers.EnumLookup.GetInt(317100)).Value)
                End If
                ' The caption lands after FormatRangeStyles has run on the range; in a merged
                ' range, Excel keeps the value in the top-left cell.
                ExcelObj.ActiveSheet.Range(ColumnLetter(_currentColumn) & _currentRow.ToString()).Value = Startcolumn
                ' _currentKey2 and _codeText track the column of the latest node this method
                ' wrote; AddSecondNode never sets them.
                _currentKey2 = AppHelpers.TextConverter.Normalize(ColumnLetter(_currentColumn))
                _codeText = _currentColumn.ToString()
                ' At most one of four LayoutMode/ReportMode pairings stores a value under the cell
                ' address. Two read through LateIndexReader.InvokeGet on a cell item with one
                ' looked-up argument, and two take NodeAccessor.GetCells of the node. VB's And
                ' does not short-circuit, so both lookups of each test always run. If no pairing
                ' matches, nothing is stored. An exception here is outside the inner Try and ends
                ' the method.
                If LayoutMode = AppHelpers.EnumLookup.GetInt(317108) And ReportMode = AppHelpers.EnumLookup.GetConstant(317112) Then
                    _cellValues.Add(ColumnLetter(_currentColumn) & _currentRow.ToString(), AppHelpers.LateIndexReader.InvokeGet(AppHelpers.CellAccessor.GetItem(nd.Cells(AppHelpers.EnumLookup.GetInt(317120))), New Object() {AppHelpers.EnumLookup.GetInt(317132)}, Nothing))
                ElseIf LayoutMode = AppHelpers.EnumLookup.GetInt(317136) And ReportMode = AppHelpers.EnumLookup.GetConstant(317140) Then
                    _cellValues.Add(ColumnLetter(_currentColumn) & _currentRow.ToString(), AppHelpers.NodeAccessor.GetCells(nd))
                ElseIf LayoutMode = AppHelpers.EnumLookup.GetInt(317148) And ReportMode = AppHelpers.EnumLookup.GetConstant(317152) Then
                    _cellValues.Add(ColumnLetter(_currentColumn) & _currentRow.ToString(), AppHelpers.NodeAccessor.GetCells(nd))
                ElseIf LayoutMode = AppHelpers.EnumLookup.GetInt(317160) And ReportMode = AppHelpers.EnumLookup.GetConstant(317164) Then
                    _cellValues.Add(ColumnLetter(_currentColumn) & _currentRow.ToString(), AppHelpers.LateIndexReader.InvokeGet(AppHelpers.CellAccessor.GetItem(nd.Cells(AppHelpers.EnumLookup.GetInt(317172))), New Object() {AppHelpers.EnumLookup.GetInt(317184)}, Nothing))
                End If
                ' After the root, the row cursor moves down by a looked-up step, so the children
                ' land on a later row. The root then goes into _cache, which keeps later calls out
                ' of this block.
                _currentRow = _currentRow + AppHelpers.EnumLookup.GetInt(317188)
                _cache.Add(AppHelpers.EnumLookup.GetInt(317192), nd)
            End If
            ' Diff carries the previous child's span into the next iteration; its first value
            ' comes from a lookup, so the first child's step goes through the same Select.
            Diff = AppHelpers.EnumLookup.GetInt(317196)
            For Each temnd As TreeGridNode In nd.Nodes
                Dim elementType As Integer
                ' Case 0 is tested first. A zero Diff steps by one looked-up amount, and a Diff
                ' equal to the second lookup leaves the column where it is. Any other Diff steps
                ' by Diff plus a looked-up amount. For example, if the previous child left Diff at
                ' 3, the next child moves right by 3 plus that amount.
                Select Case Diff
                    Case 0
                        _currentColumn += AppHelpers.EnumLookup.GetInt(317200)
                    Case AppHelpers.EnumLookup.GetInt(317204)
                    Case Else
                        _currentColumn += Diff + AppHelpers.EnumLookup.GetInt(317208)
                End Select
                Try
                    ' The header is added before the element-type lookup, so a leaf keeps its
                    ' RowHeaders entry even if the lookup throws and the rest of this child is
                    ' skipped.
                    If Not temnd.HasChildren Then
                        RowHeaders.Add(Val(_currentColumn), temnd.Cells(AppHelpers.EnumLookup.GetInt(317220)).Value)
                    End If
                    elementType = AppHelpers.EnumLookup.GetInt(317224)
                    If UseMemberFilter Then
                        ' Filters a table of _dataSet with text built around this child's cell
                        ' text, takes one result row by a looked-up index, and converts one of its
                        ' fields to an integer. If too few rows match, the indexing throws and the
                        ' inner Catch skips this child's value, caption and Getnodes.
                        elementType = CInt(AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(_dataSet.Tables(AppHelpers.ManifestDataHolder.GetString2(36402)).Select(AppHelpers.ManifestDataHolder.GetString2(28257) & AppHelpers.SessionState.ToText(temnd.Cells(AppHelpers.EnumLookup.GetInt(317228)).Value) & AppHelpers.ManifestDataHolder.GetString2(12688))(AppHelpers.EnumLookup.GetInt(317232))(AppHelpers.ManifestDataHolder.GetString2(21098)))))
                    End If
                    If LayoutMode = AppHelpers.EnumLookup.GetInt(317236) And ReportMode = AppHelpers.EnumLookup.GetConstant(317240) Then
                        _cellValues.Add(ColumnLetter(_currentColumn) & _currentRow.ToString(), AppHelpers.LateIndexReader.InvokeGet(AppHelpers.CellAccessor.GetItem(temnd.Cells(AppHelpers.EnumLookup.GetInt(317248))), New Object() {AppHelpers.EnumLookup.GetInt(317260)}, Nothing))
                    ElseIf LayoutMode = AppHelpers.EnumLookup.GetInt(317264) And ReportMode = AppHelpers.EnumLookup.GetConstant(317268) Then
                        _cellValues.Add(ColumnLetter(_currentColumn) & _currentRow.ToString(), AppHelpers.NodeAccessor.GetCells(temnd))
                    ElseIf LayoutMode = AppHelpers.EnumLookup.GetInt(317276) And ReportMode = AppHelpers.EnumLookup.GetConstant(317280) Then
                        _cellValues.Add(ColumnLetter(_currentColumn) & _currentRow.ToString(), AppHelpers.NodeAccessor.GetCells(temnd))
                    ElseIf LayoutMode = AppHelpers.EnumLookup.GetInt(317288) And ReportMode = AppHelpers.EnumLookup.GetConstant(317292) Then
                        _cellValues.Add(ColumnLetter(_currentColumn) & _currentRow.ToString(), AppHelpers.LateIndexReader.InvokeGet(AppHelpers.CellAccessor.GetItem(temnd.Cells(AppHelpers.EnumLookup.GetInt(317300))), New Object() {AppHelpers.EnumLookup.GetInt(317312)}, Nothing))
                    End If
                    ' All siblings share the same row, with each caption written at the column the
                    ' Select above moved to.
                    ExcelObj.ActiveSheet.Range(ColumnLetter(_currentColumn) & _currentRow.ToString()).Value = temnd.Cells(AppHelpers.EnumLookup.GetInt(317316)).Value
                    If UseMemberFilter Then
                        ' Two looked-up element types get one font colour and every other type
                        ' gets the second. Without UseMemberFilter, elementType keeps its
                        ' looked-up default and no colour is set.
                        If elementType = AppHelpers.EnumLookup.GetInt(317320) Or elementType = AppHelpers.EnumLookup.GetInt(317324) Then
                            ExcelObj.ActiveSheet.Range(ColumnLetter(_currentColumn) & _currentRow.ToString()).Font.Color = AppHelpers.ManifestDataHolder.GetString2(43772)
                        Else
                            ExcelObj.ActiveSheet.Range(ColumnLetter(_currentColumn) & _currentRow.ToString()).Font.Color = AppHelpers.ManifestDataHolder.GetString2(128697)
                        End If
                    End If
                    _currentKey2 = AppHelpers.TextConverter.Normalize(ColumnLetter(_currentColumn))
                    _codeText = _currentColumn.ToString()
                    _childCount = AppHelpers.EnumLookup.GetInt(317336)
                    ' The key, code text and reset _childCount are in place before Getnodes runs,
                    ' so it starts from this child's position.
                    Getnodes(temnd, _currentRow, _currentColumn)
                    ' The child's leaf count becomes the next sibling's step. Above the threshold,
                    ' it is reduced by the looked-up amount and also serves as the width of this
                    ' child's merge.
                    Diff = CountLeafNodes(temnd)
                    Try
                        If Diff > AppHelpers.EnumLookup.GetInt(317340) Then
                            Diff = Diff - AppHelpers.EnumLookup.GetInt(317344)
                            ' The merge and style run after Getnodes, using _currentColumn as it
                            ' stands then. Their own Catch leaves Diff already updated, so the
                            ' next sibling still moves past this child's span.
                            ExcelObj.ActiveSheet.Range(ColumnLetter(_currentColumn) & _currentRow.ToString(), ColumnLetter(_currentColumn + Diff) & _currentRow.ToString()).Merge()
                            FormatRangeStyles(ExcelObj.ActiveSheet.Range(ColumnLetter(_currentColumn) & _currentRow.ToString(), ColumnLetter(_currentColumn + Diff) & _currentRow.ToString()))
                        Else
                            FormatRangeStyles(ExcelObj.ActiveSheet.Range(ColumnLetter(_currentColumn) & _currentRow.ToString()))
                        End If
                    Catch ex As Exception
                    End Try
                Catch ex As Exception
                End Try
            Next temnd
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Does what AddFirstNode does with rows and columns swapped. The root is merged down rows, the
    ''' row cursor advances between children, and deeper levels go to GetSecondnodes. Leaf labels go
    ''' to ColumnHeaders keyed by row.
    ''' </summary>
    Public Sub AddSecondNode(ByVal nd As TreeGridNode)
        TreeGrid.Visible = AppHelpers.EnumLookup.GetInt(317348) <> 0
        Dim Startcolumn As String
        Dim Diff As Integer
        Dim nxtlvl As Integer
        Try
            Startcolumn = CStr(nd.Cells(AppHelpers.EnumLookup.GetInt(317352)).Value)
            ' As in AddFirstNode, the root branch runs only while _cache is empty, and the root is
            ' added to _cache at its end.
            If _cache.Count = 0 Then
                nxtlvl = CountLeafNodes(nd)
                Try
                    If nxtlvl > AppHelpers.EnumLookup.GetInt(317356) Then
                        nxtlvl = nxtlvl - AppHelpers.EnumLookup.GetInt(317360)
                        ' The merge spans one column from _currentRow down to _currentRow +
                        ' nxtlvl. For example, at row 4 with nxtlvl reduced to 2, rows 4 through 6
                        ' are merged.
                        ExcelObj.ActiveSheet.Range(ColumnLetter(_currentColumn) & _currentRow.ToString(), ColumnLetter(_currentColumn) & (_currentRow + nxtlvl).ToString()).Merge()
                        FormatRangeStyles(ExcelObj.ActiveSheet.Range(ColumnLetter(_currentColumn) & _currentRow.ToString(), ColumnLetter(_currentColumn) & (_currentRow + nxtlvl).ToString()))
                    Else
                        FormatRangeStyles(ExcelObj.ActiveSheet.Range(ColumnLetter(_currentColumn) & _currentRow.ToString()))
                    End If
                Catch ex As Exception
                End Try
                ' The key is the plain Integer row, with no Val conversion as in the row-wise
                ' method.
                If Not nd.HasChildren Then
                    ColumnHeaders.Add(_currentRow, nd.Cells(AppHelpers.EnumLookup.GetInt(317364)).Value)
                End If
                ' Here _cellValues is filled before the caption is written; the four pairings and
                ' their two fetch routes match AddFirstNode.
                If LayoutMode = AppHelpers.EnumLookup.GetInt(317368) And ReportMode = AppHelpers.EnumLookup.GetConstant(317372) Then
                    _cellValues.Add(ColumnLetter(_currentColumn) & _currentRow.ToString(), AppHelpers.LateIndexReader.InvokeGet(AppHelpers.CellAccessor.GetItem(nd.Cells(AppHelpers.EnumLookup.GetInt(317380))), New Object() {AppHelpers.EnumLookup.GetInt(317392)}, Nothing))
                ElseIf LayoutMode = AppHelpers.EnumLookup.GetInt(317396) And ReportMode = AppHelpers.EnumLookup.GetConstant(317400) Then
                    _cellValues.Add(ColumnLetter(_currentColumn) & _currentRow.ToString(), AppHelpers.NodeAccessor.GetCells(nd))
                ElseIf LayoutMode = AppHelpers.EnumLookup.GetInt(317408) And ReportMode = AppHelpers.EnumLookup.GetConstant(317412) Then
                    _cellValues.Add(ColumnLetter(_currentColumn) & _currentRow.ToString(), AppHelpers.NodeAccessor.GetCells(nd))
                ElseIf LayoutMode = AppHelpers.EnumLookup.GetInt(317420) And ReportMode = AppHelpers.EnumLookup.GetConstant(317424) Then
                    _cellValues.Add(ColumnLetter(_currentColumn) & _currentRow.ToString(), AppHelpers.LateIndexReader.InvokeGet(AppHelpers.CellAccessor.GetItem(nd.Cells(AppHelpers.EnumLookup.GetInt(317432))), New Object() {AppHelpers.EnumLookup.GetInt(317444)}, Nothing))
                End If
                ExcelObj.ActiveSheet.Range(ColumnLetter(_currentColumn) & _currentRow.ToString()).Value = Startcolumn
                ' _endColumnText holds, as text, the row of the latest node placed on this axis.
                ' GetSecondnodes keeps updating it, so after a call it holds the row of the last
                ' node written.
                _endColumnText = _currentRow.ToString()
                ' After the root, the column cursor moves rather than the row cursor, so the
                ' children start at the root's row one looked-up step to the right.
                _currentColumn = _currentColumn + AppHelpers.EnumLookup.GetInt(317452)
                _cache.Add(AppHelpers.EnumLookup.GetInt(317456), nd)
            End If
            ' Diff holds the previous child's span, here counted in rows.
            Diff = AppHelpers.EnumLookup.GetInt(317460)
            For Each temnd2 As TreeGridNode In nd.Nodes
                Dim elementType As Integer
                ' Uses the same three-way step rule as AddFirstNode, applied to _currentRow.
                Select Case Diff
                    Case 0
                        _currentRow += AppHelpers.EnumLookup.GetInt(317464)
                    Case AppHelpers.EnumLookup.GetInt(317468)
                    Case Else
                        _currentRow += Diff + AppHelpers.EnumLookup.GetInt(317472)
                End Select
                Try
                    ' The default is overwritten at once by the lookup below. If that lookup
                    ' throws, the inner Catch skips this child entirely, including its
                    ' ColumnHeaders entry.
                    elementType = AppHelpers.EnumLookup.GetInt(317476)
                    ' The element-type lookup and font colouring run whatever UseMemberFilter is, as
                    ' GetSecondnodes does for the deeper items of this axis.
                    elementType = CInt(AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(_dataSet.Tables(AppHelpers.ManifestDataHolder.GetString2(36402)).Select(AppHelpers.ManifestDataHolder.GetString2(28257) & AppHelpers.SessionState.ToText(temnd2.Cells(AppHelpers.EnumLookup.GetInt(317480)).Value) & AppHelpers.ManifestDataHolder.GetString2(12688))(AppHelpers.EnumLookup.GetInt(317484))(AppHelpers.ManifestDataHolder.GetString2(21098)))))
                    If Not temnd2.HasChildren Then
                        ColumnHeaders.Add(_currentRow, temnd2.Cells(AppHelpers.EnumLookup.GetInt(317488)).Value)
                    End If
                    If LayoutMode = AppHelpers.EnumLookup.GetInt(317492) And ReportMode = AppHelpers.EnumLookup.GetConstant(317496) Then
                        _cellValues.Add(ColumnLetter(_currentColumn) & _currentRow.ToString(), AppHelpers.LateIndexReader.InvokeGet(AppHelpers.CellAccessor.GetItem(temnd2.Cells(AppHelpers.EnumLookup.GetInt(317504))), New Object() {AppHelpers.EnumLookup.GetInt(317516)}, Nothing))
                    ElseIf LayoutMode = AppHelpers.EnumLookup.GetInt(317520) And ReportMode = AppHelpers.EnumLookup.GetConstant(317524) Then
                        _cellValues.Add(ColumnLetter(_currentColumn) & _currentRow.ToString(), AppHelpers.NodeAccessor.GetCells(temnd2))
                    ElseIf LayoutMode = AppHelpers.EnumLookup.GetInt(317532) And ReportMode = AppHelpers.EnumLookup.GetConstant(317536) Then
                        _cellValues.Add(ColumnLetter(_currentColumn) & _currentRow.ToString(), AppHelpers.NodeAccessor.GetCells(temnd2))
                    ElseIf LayoutMode = AppHelpers.EnumLookup.GetInt(317544) And ReportMode = AppHelpers.EnumLookup.GetConstant(317548) Then
                        _cellValues.Add(ColumnLetter(_currentColumn) & _currentRow.ToString(), AppHelpers.LateIndexReader.InvokeGet(AppHelpers.CellAccessor.GetItem(temnd2.Cells(AppHelpers.EnumLookup.GetInt(317576))), New Object() {AppHelpers.EnumLookup.GetInt(317588)}, Nothing))
                    End If
                    ExcelObj.ActiveSheet.Range(ColumnLetter(_currentColumn) & _currentRow.ToString()).Value = temnd2.Cells(AppHelpers.EnumLookup.GetInt(317592)).Value
                    ' The colour is set for every child here, not only under UseMemberFilter.
                    If elementType = AppHelpers.EnumLookup.GetInt(317596) Or elementType = AppHelpers.EnumLookup.GetInt(317600) Then
                        ExcelObj.ActiveSheet.Range(ColumnLetter(_currentColumn) & _currentRow.ToString()).Font.Color = AppHelpers.ManifestDataHolder.GetString2(43772)
                    Else
                        ExcelObj.ActiveSheet.Range(ColumnLetter(_currentColumn) & _currentRow.ToString()).Font.Color = AppHelpers.ManifestDataHolder.GetString2(128697)
                    End If
                    _endColumnText = _currentRow.ToString()
                    ' GetSecondnodes takes row and column by value, so it cannot move _currentRow;
                    ' the next sibling's offset comes from CountLeafNodes instead.
                    GetSecondnodes(temnd2, _currentRow, _currentColumn)
                    Diff = CountLeafNodes(temnd2)
                    Try
                        If Diff > AppHelpers.EnumLookup.GetInt(317612) Then
                            Diff = Diff - AppHelpers.EnumLookup.GetInt(317616)
                            ' The merge runs down rows from this child's row to its row plus the
                            ' reduced Diff, after the subtree has been written.
                            ExcelObj.ActiveSheet.Range(ColumnLetter(_currentColumn) & _currentRow.ToString(), ColumnLetter(_currentColumn) & (_currentRow + Diff).ToString()).Merge()
                            FormatRangeStyles(ExcelObj.ActiveSheet.Range(ColumnLetter(_currentColumn) & _currentRow.ToString(), ColumnLetter(_currentColumn) & (_currentRow + Diff).ToString()))
                        Else
                            FormatRangeStyles(ExcelObj.ActiveSheet.Range(ColumnLetter(_currentColumn) & _currentRow.ToString()))
                        End If
                    Catch ex As Exception
                    End Try
                Catch ex As Exception
                End Try
            Next temnd2
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Places each child at column Col plus a looked-up offset, starting from row rw, and recurses
    ''' with the column shifted by another looked-up offset per level. rw and Col are ByVal, so each
    ''' level moves only its own copy.
    ''' </summary>
    Public Sub GetSecondnodes(ByVal nd As TreeGridNode, ByVal rw As Integer, ByVal Col As Integer)
        ' Diff starts from a lookup and then holds the previous sibling's leaf count, which sets
        ' how far rw moves for the next one.
        Dim Diff As Integer = AppHelpers.EnumLookup.GetInt(317620)
        Try
            For Each node As TreeGridNode In nd.Nodes
                ' Uses the same step rule as the public methods: a zero Diff steps by a looked-up
                ' amount, a matching lookup value stays put, and anything else steps by Diff plus
                ' a looked-up amount.
                Select Case Diff
                    Case 0
                        rw = rw + AppHelpers.EnumLookup.GetInt(317628)
                    Case AppHelpers.EnumLookup.GetInt(317632)
                    Case Else
                        rw = rw + (Diff + AppHelpers.EnumLookup.GetInt(317636))
                End Select
                If Not node.HasChildren Then
                    ColumnHeaders.Add(rw, node.Cells(AppHelpers.EnumLookup.GetInt(317640)).Value)
                End If
                ' This lookup sits outside any inner Try. If it throws, the outer Catch ends the
                ' loop, so the remaining siblings at this level and their subtrees are not
                ' written, while the caller goes on with its next node.
                Dim elementType As Integer = CInt(AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(_dataSet.Tables(AppHelpers.ManifestDataHolder.GetString2(36402)).Select(AppHelpers.ManifestDataHolder.GetString2(28257) & AppHelpers.SessionState.ToText(node.Cells(AppHelpers.EnumLookup.GetInt(317644)).Value) & AppHelpers.ManifestDataHolder.GetString2(12688))(AppHelpers.EnumLookup.GetInt(317648))(AppHelpers.ManifestDataHolder.GetString2(21098)))))
                ' As in AddSecondNode, the value is stored before the caption is written; every
                ' address here is column Col plus a looked-up offset at row rw.
                If LayoutMode = AppHelpers.EnumLookup.GetInt(317652) And ReportMode = AppHelpers.EnumLookup.GetConstant(317656) Then
                    _cellValues.Add(ColumnLetter(Col + AppHelpers.EnumLookup.GetInt(317664)) & rw.ToString(), AppHelpers.LateIndexReader.InvokeGet(AppHelpers.CellAccessor.GetItem(node.Cells(AppHelpers.EnumLookup.GetInt(317668))), New Object() {AppHelpers.EnumLookup.GetInt(317680)}, Nothing))
                ElseIf LayoutMode = AppHelpers.EnumLookup.GetInt(317684) And ReportMode = AppHelpers.EnumLookup.GetConstant(317688) Then
                    _cellValues.Add(ColumnLetter(Col + AppHelpers.EnumLookup.GetInt(317696)) & rw.ToString(), AppHelpers.NodeAccessor.GetCells(node))
                ElseIf LayoutMode = AppHelpers.EnumLookup.GetInt(317700) And ReportMode = AppHelpers.EnumLookup.GetConstant(317704) Then
                    _cellValues.Add(ColumnLetter(Col + AppHelpers.EnumLookup.GetInt(317712)) & rw.ToString(), AppHelpers.NodeAccessor.GetCells(node))
                ElseIf LayoutMode = AppHelpers.EnumLookup.GetInt(317716) And ReportMode = AppHelpers.EnumLookup.GetConstant(317720) Then
                    _cellValues.Add(ColumnLetter(Col + AppHelpers.EnumLookup.GetInt(317728)) & rw.ToString(), AppHelpers.LateIndexReader.InvokeGet(AppHelpers.CellAccessor.GetItem(node.Cells(AppHelpers.EnumLookup.GetInt(317732))), New Object() {AppHelpers.EnumLookup.GetInt(317744)}, Nothing))
                End If
                ExcelObj.ActiveSheet.Range(ColumnLetter(Col + AppHelpers.EnumLookup.GetInt(317748)) & rw.ToString()).Value = node.Cells(AppHelpers.EnumLookup.GetInt(317752)).Value
                If elementType = AppHelpers.EnumLookup.GetInt(317756) Or elementType = AppHelpers.EnumLookup.GetInt(317760) Then
                    ExcelObj.ActiveSheet.Range(ColumnLetter(Col + AppHelpers.EnumLookup.GetInt(317764)) & rw.ToString()).Font.Color = AppHelpers.ManifestDataHolder.GetString2(43772)
                Else
                    ExcelObj.ActiveSheet.Range(ColumnLetter(Col + AppHelpers.EnumLookup.GetInt(317768)) & rw.ToString()).Font.Color = AppHelpers.ManifestDataHolder.GetString2(128697)
                End If
                _endColumnText = rw.ToString()
                ' The recursion runs before the reset and before this node's merge, so deeper
                ' nodes are written first.
                GetSecondnodes(node, rw, Col + AppHelpers.EnumLookup.GetInt(317772))
                _childCount = AppHelpers.EnumLookup.GetInt(317776)
                Diff = CountLeafNodes(node)
                Try
                    ' Unlike the public methods, the merge below runs whether or not Diff passed
                    ' the threshold. When it did not, Diff keeps CountLeafNodes' raw value as the
                    ' row extent.
                    If Diff > AppHelpers.EnumLookup.GetInt(317780) Then
                        Diff = Diff - AppHelpers.EnumLookup.GetInt(317784)
                    End If
                    ' Merges from (Col plus one offset, rw) to (Col plus another offset, rw +
                    ' Diff). For example, rw 7 with Diff 2 covers rows 7 through 9. A failure here
                    ' is caught locally, so the loop continues.
                    ExcelObj.ActiveSheet.Range(ColumnLetter(Col + AppHelpers.EnumLookup.GetInt(317788)) & rw.ToString(), ColumnLetter(Col + AppHelpers.EnumLookup.GetInt(317792)) & (rw + Diff).ToString()).Merge()
                    FormatRangeStyles(ExcelObj.ActiveSheet.Range(ColumnLetter(Col + AppHelpers.EnumLookup.GetInt(317796)) & rw.ToString(), ColumnLetter(Col + AppHelpers.EnumLookup.GetInt(317800)) & (rw + Diff).ToString()))
                Catch ex As Exception
                End Try
            Next node
        Catch ex As Exception
        End Try
    End Sub
#End Region
End Class
