' Drives the two balance sheet tree grids: it exports leaf rows to an Excel sheet, opens the
' ledger picker from key presses, adds and edits accounts through the ledger master dialog, shows
' a context menu, and reorders sibling rows by drag and drop. Drag state passes through shared
' fields: mouse down records the source node, row index, level value and a drag box; mouse move
' starts DoDragDrop once the pointer leaves that box; drop checks the target against the recorded
' values and moves the node inside its parent. Collapsing a node rebuilds its children from a
' copied source table with renumbered positions. Both a move and a collapse rebuild _nodeKeyTable
' from both grids. Dialog handlers clear a shared AppSettings value before ShowDialog and read it
' after the dialog closes.
Imports System.ComponentModel
Imports AdvancedDataGridView
Imports App
Imports App.ManifestKeyHolder
Imports App.ManifestDataHolder
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class BalanceSheetForm
    Inherits System.Windows.Forms.Form

    'Note: For arrangement of account use index position of row
    'Note: For open ledger,call sub program
    'Note: For Account arrangement

    Private Sub ExportNodes(ByVal node As TreeGridNode, ByRef sheet As Excel.Worksheet, ByRef rowNumber As Integer)
        ' Walks the tree depth first. A node whose child count passes the threshold is descended
        ' into and writes no row of its own; every other node takes one worksheet row with two of
        ' its cells.
        For Each childNode As TreeGridNode In node.Nodes
            If childNode.Nodes.Count > GetInt(160896) Then
                ExportNodes(childNode, sheet, rowNumber)
            Else
                ' Each cell address is a column prefix with the current row number appended.
                sheet.Range(GetString2(43469) & rowNumber.ToString).Value = childNode.Cells(GetInt(160900)).Value
                sheet.Range(GetString2(43634) & rowNumber.ToString).Value = childNode.Cells(GetInt(160904)).Value
                ' rowNumber is ByRef, so the caller gets the next free row after the whole subtree
                ' and recursive calls keep numbering in sequence.
                rowNumber += GetInt(160908)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens the Frm_Ledger dialog under the current cell when a matching key is pressed on a row
    ''' whose checked cell is empty. _isDragging is set before the dialog and cleared after
    ''' ApplySearch, so the handler does nothing while a dialog started here is in progress.
    ''' </summary>
    Private Sub HandleGridKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' grid starts as a new detached TreeGridView, so it is never Nothing when neither real
        ' grid has a current cell.
        Dim grid As New TreeGridView
        If Not _isDragging Then
            If TreeGridView1.CurrentCell IsNot Nothing Then
                _keyMode = GetInt(160912)
                grid = TreeGridView1
            ElseIf TreeGridView2.CurrentCell IsNot Nothing Then
                _keyMode = GetInt(160916)
                grid = TreeGridView2
            End If
            If grid.CurrentNode IsNot Nothing AndAlso grid.CurrentNode.Cells(GetInt(160920)).Value Is Nothing Then
                ' VB gives And higher precedence than Or, so this reads as (first key range) Or
                ' (second key range) Or (one single key code). Each If(...,1,0) turns a comparison
                ' into 0 or 1 before testing it against a GetInt value.
                If If(CInt(e.KeyCode) < GetInt(160924), 1, 0) = GetInt(160928) And If(CInt(e.KeyCode) > GetInt(160932), 1, 0) = GetInt(160936) Or If(CInt(e.KeyCode) < GetInt(160940), 1, 0) = GetInt(160944) And If(CInt(e.KeyCode) > GetInt(160948), 1, 0) = GetInt(160952) Or CInt(e.KeyCode) = GetInt(160956) Then
                    ' Moves the current cell to a fixed column so the popup position is measured
                    ' from that column.
                    grid.CurrentCell = grid.CurrentRow.Cells(GetInt(160960))
                    Dim cellWidth, positionX, positionY As Integer
                    Dim enteredText As String
                    Dim cellSize As Size = grid.CurrentCell.Size
                    cellWidth = cellSize.Width
                    Dim cellRect As Rectangle = grid.GetCellDisplayRectangle(grid.CurrentCell.ColumnIndex, grid.CurrentCell.RowIndex, GetInt(160964) <> 0)
                    positionX = cellRect.Left + grid.Left
                    If TreeGridView1.CurrentCell IsNot Nothing Then
                        ' When TreeGridView1 is active, the X position is shifted right by
                        ' TreeGridView2's width plus a constant offset.
                        positionX = positionX + TreeGridView2.Width + GetInt(160968)
                    End If
                    cellRect = grid.GetCellDisplayRectangle(grid.CurrentCell.ColumnIndex, grid.CurrentCell.RowIndex, GetInt(160972) <> 0)
                    positionY = cellRect.Bottom + grid.Top
                    ' Adds the two split container top panel heights and subtracts TreeGridView2's
                    ' height, moving the Y position from grid space toward form space.
                    positionY = positionY + ((SplitContainer2.Panel1.Height + SplitContainer1.Panel1.Height) - TreeGridView2.Height)
                    positionY = positionY + GetInt(160976)
                    _isDragging = GetInt(160980) <> 0
                    AppSettings.Zoom = GetInt(160984)
                    Dim ledgerForm As New Frm_Ledger
                    enteredText = ""
                    If CInt(e.KeyCode) = GetInt(160988) Then
                        enteredText = ""
                    Else
                        ' KeyValue is the numeric key code, so pressing A sends the text "65", not
                        ' "A".
                        enteredText = e.KeyValue.ToString
                    End If
                    ' All placement and context reach the ledger form through SendOption before
                    ' ShowDialog. ApplySearch then refreshes the grids after the modal dialog
                    ' returns.
                    ledgerForm.SendOption(_dataSet, _keyMode, _assetsTitle, _liabilitiesTitle, cellWidth, positionX, positionY, enteredText)
                    Dim dres As DialogResult = ledgerForm.ShowDialog()
                    ApplySearch()
                    _isDragging = GetInt(160992) <> 0
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The grid reuses its editing TextBox between edits, so the handler is removed before it is
    ''' added. This keeps one subscription rather than adding another on every edit.
    ''' </summary>
    Private Sub HookTextBoxKeyPress(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles TreeGridView1.EditingControlShowing, TreeGridView2.EditingControlShowing
        Dim tbBox As TextBox = CType(e.Control, TextBox)
        Try
            RemoveHandler tbBox.KeyPress, AddressOf HandleTextBoxKeyPress
            AddHandler tbBox.KeyPress, AddressOf HandleTextBoxKeyPress
        Catch ex As Exception
        End Try
    End Sub

    Private Sub HandleTextBoxKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
    End Sub

    ''' <summary>
    ''' Edits the current node of the focused grid through frm_LedgerMaster. If neither grid has
    ''' focus, _liabilityRootNode and _keyMode keep whatever earlier handlers left in them.
    ''' </summary>
    Private Sub EditSelectedAccount(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModifyToolStripMenuItem.Click
        If TreeGridView1.Focused Then
            _liabilityRootNode = TreeGridView1.CurrentNode
        ElseIf TreeGridView2.Focused Then
            _liabilityRootNode = TreeGridView2.CurrentNode
        End If
        If _keyMode <> 0 Then
            ' AppSettings.Culture carries the new account name back from the dialog. It is cleared
            ' before the dialog so an old value is not read as a result, and cleared again
            ' afterwards.
            AppSettings.Culture = ""
            Dim ledgerMaster As New frm_LedgerMaster
            ' OnFormClosingCleanup runs RefreshIfNeeded while the dialog closes, before ShowDialog
            ' returns.
            AddHandler ledgerMaster.FormClosing, AddressOf OnFormClosingCleanup
            ' The node's Tag must hold the account id as integer text for CInt to succeed.
            ledgerMaster.SendOption_ForModifyAccount(CInt(_liabilityRootNode.Tag.ToString), GetInt(161016) <> 0)
            Dim dres As DialogResult = ledgerMaster.ShowDialog()
            If Len(CStr(AppSettings.Culture)) > GetInt(161020) Then
                _liabilityRootNode.Cells(GetInt(161024)).Value = AppSettings.Culture
            End If
            AppSettings.Culture = ""
            ' Reloads the data, then recomputes totals starting from the edited node.
            GetData()
            AccumulateNodeTotals(_liabilityRootNode)
        End If
    End Sub

    Private Sub ShowNodeContextMenu(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles TreeGridView1.CellMouseClick, TreeGridView2.CellMouseClick
        ' RowIndex >= 0 ignores clicks on the column header.
        If CInt(e.Button) = GetInt(161028) AndAlso e.RowIndex >= 0 Then
            Dim mouseNode As TreeGridNode = CType(sender, TreeGridView).GetNodeForRow(e.RowIndex)
            ' Making the clicked row current lets the menu actions, which read CurrentNode, act on
            ' this row.
            CType(sender, TreeGridView).CurrentCell = mouseNode.Cells(GetInt(161032))
            If CStr(SessionState.Clean(mouseNode.Cells(GetInt(161036)).Value)) = "" Then
                ModifyToolStripMenuItem.Enabled = GetInt(161044) <> 0
            Else
                ModifyToolStripMenuItem.Enabled = GetInt(161048) <> 0
            End If
            ' The menu appears at the point OnMouseDownCapture stored on the preceding MouseDown,
            ' relative to the clicked grid.
            ContextMenuStrip_ForGrid.Show(CType(sender, Control), New System.Drawing.Point(_mouseDownX, _mouseDownY))
        End If
    End Sub

    Private Sub OnPreviewCancel(ByVal sender As Object, ByVal e As CancelEventArgs)
    End Sub

    ''' <summary>
    ''' Any exception, including one from a drop outside every row, is swallowed, so a failed drop
    ''' leaves the tree unchanged without a message.
    ''' </summary>
    Private Sub HandleNodeDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeGridView1.DragDrop, TreeGridView2.DragDrop
        Try
            Dim pt As Point = CType(sender, TreeGridView).PointToClient(New Point(e.X, e.Y))
            _dragLevel = CType(sender, TreeGridView).HitTest(pt.X, pt.Y).RowIndex
            ' targetIndex is the target's position among its siblings, taken before anything is
            ' moved.
            Dim targetIndex As Integer = CType(sender, TreeGridView).GetNodeForRow(_dragLevel).Index
            Dim targetNode As TreeGridNode = CType(sender, TreeGridView).GetNodeForRow(_dragLevel)
            ' Moving is limited to rows of the same level and parent as the dragged row. Other
            ' drops are refused with a message.
            If CDbl(targetNode.Cells(GetInt(161052)).FormattedValue) <> _dragColumnIndex OrElse targetNode.Parent IsNot CType(sender, TreeGridView).GetNodeForRow(_dragRowIndex).Parent Then
                Dim dresult As DialogResult = MessageBox.Show(GetString2(266327))
                Return
            End If
            If CInt(e.Effect) = GetInt(161056) Then
                Dim status As Boolean = targetNode.Collapse()
                Dim sourceRow As DataGridViewRow = CType(sender, TreeGridView).Rows(_dragRowIndex)
                Dim sourceNode As TreeGridNode = CType(sender, TreeGridView).GetNodeForRow(_dragRowIndex)
                Dim parentNode As TreeGridNode = sourceNode.Parent
                ' The source is removed before it is inserted, so the later siblings shift down by
                ' one. With A,B,C,D, dropping B (1) on D (3) gives A,C,D then A,C,D,B, so B lands
                ' after D. Dropping D (3) on B (1) gives A,B,C then A,D,B,C, so D lands before B.
                Dim success As Boolean = parentNode.Nodes.Remove(sourceNode)
                parentNode.Nodes.Insert(targetIndex, sourceNode)
                ' The selection uses sourceRow, which was fetched by _dragRowIndex before the
                ' move.
                CType(sender, TreeGridView).CurrentCell = sourceRow.Cells(GetInt(161060))
                sourceRow.Selected = GetInt(161064) <> 0
                ' Sibling order changed, so the key table is rebuilt from scratch from both grids.
                _nodeKeyTable = New Hashtable
                RecordNodeKeys(TreeGridView1)
                RecordNodeKeys(TreeGridView2)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnDragDropAction(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeGridView1.DragOver, TreeGridView2.DragOver
        ' Sets the same effect on every drag over. It also collapses the dragged node, which
        ' raises NodeCollapsed and runs OnNodeCollapsed for it.
        e.Effect = CType(GetInt(161068), DragDropEffects)
        If _dragSourceNode IsNot Nothing Then
            Dim status As Boolean = _dragSourceNode.Collapse()
        End If
    End Sub

    ''' <summary>
    ''' Records everything HandleNodeDrop compares against: the source row index and the numeric
    ''' value of the level cell. Exceptions are swallowed, so a non-numeric cell leaves the fields
    ''' partly set.
    ''' </summary>
    Private Sub OnMouseDownRecordNode(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeGridView1.MouseDown, TreeGridView2.MouseDown
        Try
            _dragSourceNode = CType(sender, TreeGridView).GetNodeForRow(CType(sender, TreeGridView).HitTest(e.X, e.Y).RowIndex)
            If _dragSourceNode IsNot Nothing Then
                _dragRowIndex = CType(sender, TreeGridView).HitTest(e.X, e.Y).RowIndex
                _dragColumnIndex = CInt(CDbl(_dragSourceNode.Cells(GetInt(161072)).FormattedValue))
                ' Rows at or below the threshold get an empty drag box, and OnMouseMoveDrag never
                ' starts a drag for them.
                If _dragRowIndex > GetInt(161076) Then
                    Dim dragSize As Size = SystemInformation.DragSize
                    ' Centres a box of SystemInformation.DragSize on the press point. Dragging
                    ' starts only after the pointer leaves this box, so small jitters count as
                    ' clicks.
                    _dragBox = New Rectangle(New Point(CInt(e.X - dragSize.Width / GetConstant(161080)), CInt(e.Y - dragSize.Height / GetConstant(161088))), dragSize)
                Else
                    _dragBox = Rectangle.Empty
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnMouseMoveDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeGridView1.MouseMove, TreeGridView2.MouseMove
        If (CInt(e.Button) And GetInt(161096)) = GetInt(161100) Then
            If _dragBox <> Rectangle.Empty Then
                If Not _dragBox.Contains(e.X, e.Y) Then
                    ' DoDragDrop blocks until the drop ends. The row is passed as data, but
                    ' HandleNodeDrop finds the source through _dragRowIndex instead.
                    Dim dropEffect As DragDropEffects = CType(sender, TreeGridView).DoDragDrop(CType(sender, TreeGridView).Rows(_dragRowIndex), CType(GetInt(161104), DragDropEffects))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds a collapsed node's children in their current on-screen order. It writes their
    ''' positions into a copy of the source table and reloads the children from that copy.
    ''' </summary>
    Private Sub OnNodeCollapsed(ByVal sender As Object, ByVal e As CollapsedEventArgs) Handles TreeGridView1.NodeCollapsed, TreeGridView2.NodeCollapsed
        Dim table As DataTable
        Dim position As Integer
        Dim newRow As DataRow
        Dim nodeIndex As Integer
        Try
            If e.Node.Nodes.Count > GetInt(161108) Then
                If e.Node.DataGridView Is TreeGridView2 Then
                    ' DataTable.Copy makes a separate table, so the edits below never touch
                    ' _dataSet directly.
                    table = _dataSet.Tables(_liabilitiesSourceTable).Copy()
                Else
                    table = _dataSet.Tables(_assetsSourceTable).Copy()
                End If
                ' Only the grid with the matching Name appends a row for each child that has a
                ' non-blank cell. CollectNodeRows then adds that child's descendants.
                If Trim(CType(e.Node.DataGridView, TreeGridView).Name) = GetString2(265244) Then
                    For Each childNode As TreeGridNode In e.Node.Nodes
                        If CStr(SessionState.Clean(childNode.Cells(GetInt(161116)).Value)) <> "" Then
                            newRow = table.NewRow()
                            newRow(GetString2(265452)) = Val(SessionState.Clean(childNode.Tag))
                            newRow(GetString2(265573)) = CDbl(e.Node.Tag)
                            ' The amount comes from a different cell depending on the child's
                            ' level.
                            If childNode.Level = GetInt(161124) Then
                                newRow(GetString2(21383)) = Val(SessionState.Clean(childNode.Cells(GetInt(161128)).Value))
                            Else
                                newRow(GetString2(21383)) = Val(SessionState.Clean(childNode.Cells(GetInt(161132)).Value))
                            End If
                            nodeIndex = childNode.Index
                            newRow(GetString2(265580)) = Val(SessionState.Clean(nodeIndex.ToString))
                            table.Rows.Add(newRow)
                            CollectNodeRows(table, childNode)
                        End If
                    Next
                End If
                Application.DoEvents()
                ' Positions start at a fixed value and step by a fixed amount in the children's
                ' current order. Only the first row matching each child's Tag is renumbered.
                position = GetInt(161136)
                For Each childNode As TreeGridNode In e.Node.Nodes
                    Dim foundRows() As DataRow = table.Select(CStr(GetString2(266352) & childNode.Tag))
                    If foundRows.Length > GetInt(161140) Then
                        foundRows(GetInt(161144))(GetString2(266361)) = position
                        position += GetInt(161148)
                        ' AcceptChanges marks the copied rows as unchanged after each update.
                        foundRows(GetInt(161152)).Table.AcceptChanges()
                    End If
                Next
                ' The old child nodes are cleared before LoadChildRows rebuilds them from the
                ' updated copy. Keys are then re-recorded because the nodes are new.
                e.Node.Nodes.Clear()
                LoadChildRows(e.Node, table, CType(e.Node.DataGridView, TreeGridView))
                _nodeKeyTable = New Hashtable
                RecordNodeKeys(TreeGridView1)
                RecordNodeKeys(TreeGridView2)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the numeric id from the first row whose name matches the filter, or a fallback value
    ''' when no row matches. Val turns non-numeric text into 0.
    ''' </summary>
    Private Function GetIndexByName(ByVal name As String) As Integer
        Dim result As Integer
        Dim foundRows() As DataRow = _dataSet.Tables(GetString2(265271)).Select(GetString2(12716) & name & GetString2(12688))
        If foundRows.Length > GetInt(161156) Then
            result = CInt(Val(SessionState.Clean(foundRows(GetInt(161160))(GetString2(75992)).ToString)))
        Else
            result = GetInt(161164)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Adds an account under the focused grid's current node. If that node's checked cell is blank,
    ''' the account goes under a fixed position chosen by the grid's source table name.
    ''' </summary>
    Private Sub AddAccount(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddAccountToolStripMenuItem.Click
        Dim accountPosition As String = Nothing
        If TreeGridView1.Focused Then
            _keyMode = GetInt(161168)
            _liabilityRootNode = TreeGridView1.CurrentNode
            ' If the table name matches neither choice, accountPosition stays Nothing. String
            ' concatenation then treats it as empty when GetIndexByName builds its filter.
            If _assetsSourceTable = GetString2(264829) Then
                accountPosition = GetString2(264333)
            ElseIf _assetsSourceTable = GetString2(265092) Then
                accountPosition = GetString2(265008)
            End If
        ElseIf TreeGridView2.Focused Then
            _keyMode = GetInt(161180)
            _liabilityRootNode = TreeGridView2.CurrentNode
            If _liabilitiesSourceTable = GetString2(264850) Then
                accountPosition = GetString2(263993)
            ElseIf _liabilitiesSourceTable = GetString2(265115) Then
                accountPosition = GetString2(265023)
            End If
        End If
        Dim positionId As Integer = GetIndexByName(accountPosition)
        If _keyMode <> 0 Then
            Dim accountCreation As New frm_LedgerMaster
            AddHandler accountCreation.FormClosing, AddressOf OnFormClosingFinish
            ' AppSettings.Language carries the dialog's result back, so it is cleared first. A
            ' non-empty value after the dialog is parsed into AppSettings.Zoom.
            AppSettings.Language = ""
            If _liabilityRootNode IsNot Nothing Then
                If CStr(SessionState.Clean(_liabilityRootNode.Cells(GetInt(161192)).Value)) <> "" Then
                    accountCreation.SendOption_ForAddAccount(CInt(_liabilityRootNode.Tag.ToString), _liabilityRootNode.Cells(GetInt(161200)).Value.ToString, GetInt(161204) <> 0)
                Else
                    accountCreation.SendOption_ForAddAccount(positionId, accountPosition, GetInt(161208) <> 0)
                End If
                Dim dres As DialogResult = accountCreation.ShowDialog()
                GetData()
                If Len(CStr(AppSettings.Language)) <> 0 Then
                    AppSettings.Zoom = CInt(AppSettings.Language)
                    ApplySearch()
                    If TreeGridView1.Focused Then
                        Dim editStarted As Boolean = TreeGridView1.BeginEdit(GetInt(161212) <> 0)
                        ' Returning here ensures that only one grid starts an edit.
                        Return
                    End If
                    If TreeGridView2.Focused Then
                        Dim editStarted As Boolean = TreeGridView2.BeginEdit(GetInt(161216) <> 0)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub OnMouseDownCapture(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeGridView1.MouseDown, TreeGridView2.MouseDown
        ' Stored for ShowNodeContextMenu, which places the context menu at this point.
        _mouseDownX = e.X
        _mouseDownY = e.Y
    End Sub

    ''' <summary>
    ''' All four closing handlers only call RefreshIfNeeded. EditSelectedAccount attaches
    ''' OnFormClosingCleanup and AddAccount attaches OnFormClosingFinish.
    ''' </summary>
    Private Sub OnFormClosingRefresh(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        RefreshIfNeeded()
    End Sub

    Private Sub OnFormClosingSave(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        RefreshIfNeeded()
    End Sub

    Private Sub OnFormClosingCleanup(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        RefreshIfNeeded()
    End Sub

    Private Sub OnFormClosingFinish(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        RefreshIfNeeded()
    End Sub
End Class
