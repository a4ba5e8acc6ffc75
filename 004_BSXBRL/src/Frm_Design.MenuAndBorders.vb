' Edits, menus and painting for the taxonomy tree grid `tgv_Taxonomy` on this partial form. A
' double-click on column 0 sends the current node's cells to `SaveNodeRecord`, which updates or
' inserts a row in the label table through `_remoteServer`, then reloads the tree. A right-click
' runs `ShowTaxonomyMenu`, which enables each pair of opposite menu items from the current node's
' state, ticks the status and notes entries in `UpdateMenuChecks`, and then shows the menu. The
' cell-painting handler reads a numeric code from each cell and calls one of the Draw helpers.
' Each helper repaints the content background and then draws thin black rectangles inside the cell
' bounds.
Imports AdvancedDataGridView
Imports App

Partial Public Class Frm_Design
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores `newlbl` for the role `LabelRole` and returns True only when the remote command
    ''' reports at least one affected row. It returns False on any other result and on any
    ''' exception, which both nested Try blocks swallow.
    ''' </summary>
    Private Function SaveNodeRecord(lbl As String, newlbl As String, LabelRole As String) As Boolean
        Try
            Dim search_qury As OleDbCommand
            Dim search_qury2 As OleDbCommand
            search_qury = New OleDbCommand
            search_qury2 = New OleDbCommand
            Try
                Dim dr As DataRow()
                ' The cached label table, not the database, decides between update and insert;
                ' single quotes are doubled so the filter string stays valid, e.g. a role a'b
                ' becomes 'a''b'.
                dr = _dataSet.Tables(ta_lbl.TableName).Select(ta_lbl.roleURI + "='" & Replace(LabelRole, "'", "''") & "'")
                If dr.Length > 0 Then
                    ' A role already present in the cache is updated in place, keyed only by
                    ' roleuri, so every row with that role gets the new label.
                    search_qury.CommandText = "update label set Lbl=@lbl where roleuri=@roleuri"
                    Dim LabelParam As OleDbParameter = search_qury.Parameters.AddWithValue("@lbl", newlbl)
                    Dim par As OleDbParameter = search_qury.Parameters.AddWithValue("@roleuri", LabelRole)
                    ' The connection is initialised again before each command, using the
                    ' configured connection string plus source path.
                    _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, strPassword)
                    ' The parameters travel separately from the command text via
                    ' `ExecuteNonQueryNewParam`, and the returned value is converted to an integer
                    ' row count.
                    If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, search_qury.CommandText, AppSettings.ConnectionStatus, ExecuteNonQueryNewParam(search_qury))) > 0 Then
                        Return True
                    End If
                    ' A failed update returns False without the message box that a failed insert
                    ' shows.
                    Return False
                Else
                    search_qury.CommandText = "insert into label (uid,lbl,roleuri) values (@uid,@lbl,@roleuri)"
                    ' On insert the first argument becomes the uid, so the caller's original label
                    ' text doubles as the key.
                    Dim uid As OleDbParameter = search_qury.Parameters.AddWithValue("@uid", lbl)
                    Dim LabelParam As OleDbParameter = search_qury.Parameters.AddWithValue("@lbl", newlbl)
                    Dim array As OleDbParameter = search_qury.Parameters.AddWithValue("@roleuri", LabelRole)
                    _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, strPassword)
                    If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, search_qury.CommandText, AppSettings.ConnectionStatus, ExecuteNonQueryNewParam(search_qury))) > 0 Then
                        Return True
                    Else
                        ' Shows the status text that the remote call left in
                        ' `AppSettings.ConnectionStatus` before reporting failure.
                        Dim result As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus)
                        Return False
                    End If
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
        ' Reached only when an exception was swallowed above.
        Return False
    End Function

    ''' <summary>
    ''' Only double-clicks on column 0 save anything; the tree reloads only after a reported
    ''' success.
    ''' </summary>
    Private Sub OnCellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
        If e.ColumnIndex = 0 Then
            Dim lbl As String = CStr(tgv_Taxonomy.CurrentNode.Cells(1).Value).Trim
            ' Cell 1 is passed as the uid argument, cell 2 as the new label text, and the node's
            ' `ValueMember` as the role that keys the record.
            Dim labelRole As String = CStr(tgv_Taxonomy.CurrentNode.Cells(2).Value).Trim
            'update label
            If SaveNodeRecord(lbl, labelRole, tgv_Taxonomy.CurrentNode.ValueMember) = True Then
                ReloadTaxonomy()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds one drop-down entry per row of the cached table, with the row's text as caption and
    ''' the row's name as item name.
    ''' </summary>
    Private Sub LoadDirectorMenuItems()
        For Each row As DataRow In _dataSet.Tables("TABLE_NAME").Rows
            ' `Add` returns a `ToolStripItem`, so it is cast to `ToolStripMenuItem` to set its
            ' `Name`; no image is passed, and every entry shares one click handler.
            CType(SetDirectorDetailsFooterToolStripMenuItem.DropDownItems.Add(CStr(row("TEXT_COLUMN")), Nothing, New EventHandler(AddressOf OnDirectorMenuItemClick)), ToolStripMenuItem).Name = CStr(row("NAME_COLUMN"))
        Next
    End Sub

    ''' <summary>
    ''' Converts the clicked item's `Tag` to an integer and hands it, with the current node, to
    ''' `UpdateNodeOrder`.
    ''' </summary>
    Private Sub OnDirectorMenuItemClick(sender As Object, e As EventArgs)
        Dim s = CType(sender, ToolStripItem)
        'Set Director Footer
        UpdateNodeOrder(CInt(s.Tag), tgv_Taxonomy.CurrentNode)
    End Sub

    ''' <summary>
    ''' On right-click, sets which context-menu items apply to the current node and then shows the
    ''' menu.
    ''' </summary>
    Private Sub ShowTaxonomyMenu(sender As Object, e As DataGridViewCellMouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' VB reads this as (current label = first node's label) = False, so nothing happens
            ' when the current label equals the label of the grid's first top-level node.
            If tgv_Taxonomy.CurrentNode.Cells(LabelGridCol).Value = tgv_Taxonomy.Nodes(0).Cells(LabelGridCol).Value = False Then
                ' Editing data is offered only for labels containing a "[" character.
                If CStr(tgv_Taxonomy.CurrentNode.Cells(LabelGridCol).Value).Contains("[") <> True Then
                    EditDataToolStripMenuItem1.Enabled = False
                Else
                    EditDataToolStripMenuItem1.Enabled = True
                End If

                ' Show/Hide details are only available when `YearFilter` is 1; depth 0 allows
                ' Show, any other depth allows Hide.
                If AppSettings.YearFilter = 1 Then
                    If GetRowDepth(tgv_Taxonomy.CurrentNode) = 0 Then
                        ShowDetailsToolStripMenuItem.Enabled = True
                        HideDetailsToolStripMenuItem.Enabled = False
                    Else
                        ShowDetailsToolStripMenuItem.Enabled = False
                        HideDetailsToolStripMenuItem.Enabled = True
                    End If
                Else
                    ShowDetailsToolStripMenuItem.Enabled = False
                    HideDetailsToolStripMenuItem.Enabled = False
                End If

                ' Each pair below is mutually exclusive, so the menu offers only the action that
                ' changes the node's current state.
                If GetSubtreeCount(tgv_Taxonomy.CurrentNode) = 0 Then
                    SetParticularHeaderToolStripMenuItem.Enabled = True
                    RemoveParticularHeaderToolStripMenuItem.Enabled = False
                Else
                    SetParticularHeaderToolStripMenuItem.Enabled = False
                    RemoveParticularHeaderToolStripMenuItem.Enabled = True
                End If

                If GetNodeLevel(tgv_Taxonomy.CurrentNode) = 0 Then
                    SetDirectorDetailsFooterToolStripMenuItem.Enabled = True
                    RemoveDireToolStripMenuItem.Enabled = False
                Else
                    SetDirectorDetailsFooterToolStripMenuItem.Enabled = False
                    RemoveDireToolStripMenuItem.Enabled = True
                End If

                ' A value of 1 in the flag column means the flag is already set, so only the
                ' opposite action is enabled; the next two blocks follow the same rule.
                If tgv_Taxonomy.CurrentNode.Cells(HideInPrintingColumnIndex).Value = 1 Then
                    HideInPrintingToolStripMenuItem.Enabled = False
                    ShowInPrintingToolStripMenuItem.Enabled = True
                Else
                    HideInPrintingToolStripMenuItem.Enabled = True
                    ShowInPrintingToolStripMenuItem.Enabled = False
                End If

                If tgv_Taxonomy.CurrentNode.Cells(HideLabelColumnIndex).Value = 1 Then
                    HideLabelInPrintingToolStripMenuItem.Enabled = False
                    ShowLabelInPrintingToolStripMenuItem.Enabled = True
                Else
                    HideLabelInPrintingToolStripMenuItem.Enabled = True
                    ShowLabelInPrintingToolStripMenuItem.Enabled = False
                End If

                If tgv_Taxonomy.CurrentNode.Cells(PageBreakColumnIndex).Value = 1 Then
                    SetPageBreakToolStripMenuItem.Enabled = False
                    RemovePageBreakToolStripMenuItem.Enabled = True
                Else
                    SetPageBreakToolStripMenuItem.Enabled = True
                    RemovePageBreakToolStripMenuItem.Enabled = False
                End If

                ' Check marks must be refreshed before the menu is shown, because they come from
                ' the node that was current at the click.
                UpdateMenuChecks()
                ContextMenuShower.ShowContextMenu(ContextMenuStrip1, tgv_Taxonomy, _menuOffsetX, _columnIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ticks exactly one of the eleven status items and at most one of the eleven notes-heading
    ''' items for the current node.
    ''' </summary>
    Private Sub UpdateMenuChecks()
        ' `Val` takes the leading number of the node's value, so "7x" gives 7 and a non-numeric
        ' value gives 0.
        Dim status As Integer = CInt(Val(ReadNodeInteger(tgv_Taxonomy.CurrentNode)))
        ToolStripMenuItem11.Checked = False
        ToolStripMenuItem12.Checked = False
        ToolStripMenuItem13.Checked = False
        ToolStripMenuItem14.Checked = False
        ToolStripMenuItem15.Checked = False
        ToolStripMenuItem16.Checked = False
        ToolStripMenuItem17.Checked = False
        ToolStripMenuItem18.Checked = False
        ToolStripMenuItem19.Checked = False
        ToolStripMenuItem20.Checked = False
        ToolStripMenuItem21.Checked = False

        Dim tgv_notes_heading As String = ReadNodeText(tgv_Taxonomy.CurrentNode)

        ToolStripMenuItem22.Checked = False
        ToolStripMenuItem23.Checked = False
        ToolStripMenuItem24.Checked = False
        ToolStripMenuItem25.Checked = False
        ToolStripMenuItem26.Checked = False
        ToolStripMenuItem27.Checked = False
        ToolStripMenuItem28.Checked = False
        ToolStripMenuItem29.Checked = False
        ToolStripMenuItem30.Checked = False
        ToolStripMenuItem31.Checked = False
        ToolStripMenuItem32.Checked = False

        ' Status 0 through 10 maps in order to items 11 through 21, e.g. status 7 ticks item 18.
        Select Case status
            Case 0
                ToolStripMenuItem11.Checked = True
            Case 1
                ToolStripMenuItem12.Checked = True
            Case 2
                ToolStripMenuItem13.Checked = True
            Case 3
                ToolStripMenuItem14.Checked = True
            Case 4
                ToolStripMenuItem15.Checked = True
            Case 5
                ToolStripMenuItem16.Checked = True
            Case 6
                ToolStripMenuItem17.Checked = True
            Case 7
                ToolStripMenuItem18.Checked = True
            Case 8
                ToolStripMenuItem19.Checked = True
            Case 9
                ToolStripMenuItem20.Checked = True
            Case 10
                ToolStripMenuItem21.Checked = True
            ' Any status outside 0–10 falls back to the same item as status 0.
            Case Else
                ToolStripMenuItem11.Checked = True
        End Select

        ' Headings must match exactly, including the two leading spaces; an empty or unknown
        ' heading leaves all eleven notes items unchecked.
        Select Case tgv_notes_heading
            Case ""
            Case "  D - BORROWINGS"
                ToolStripMenuItem22.Checked = True
            Case "  E - NET DEFERRED TAX ITEM"
                ToolStripMenuItem23.Checked = True
            Case "  F - DEFERRED TAX"
                ToolStripMenuItem24.Checked = True
            Case "  G - BORROWINGS LONG TERM"
                ToolStripMenuItem25.Checked = True
            Case "  H - OTHER LONG TERM LIABILITIES"
                ToolStripMenuItem26.Checked = True
            Case "  I - LONG TERM PROVISIONS"
                ToolStripMenuItem27.Checked = True
            Case "  J - BORROWING (CURRENT LIABILITIES)"
                ToolStripMenuItem28.Checked = True
            Case "  K - OTHER CURRENT LIABILITIES"
                ToolStripMenuItem29.Checked = True
            Case "  L - SHORT TERM PROVISION"
                ToolStripMenuItem30.Checked = True
            Case "  M - LONG-TERM LOANS AND ADVANCES"
                ToolStripMenuItem31.Checked = True
            Case "  N - SHORT TEM LOANS AND ADVANCES"
                ToolStripMenuItem32.Checked = True
        End Select

    End Sub

    ''' <summary>
    ''' Runs for each cell paint and draws custom borders from a numeric code stored in the cell's
    ''' own value.
    ''' </summary>
    Private Sub PaintTaxonomyCell(sender As Object, e As DataGridViewCellPaintingEventArgs)
        Try
            ' Only the first four columns of existing rows are examined; any exception, such as
            ' `CInt` on non-numeric text, is swallowed and skips the rest of this cell's drawing.
            If e.ColumnIndex < 4 And e.RowIndex < tgv_Taxonomy.RowCount = True Then
                If tgv_Taxonomy.Rows.Item(e.RowIndex).Cells.Item(e.ColumnIndex) Is Nothing = False Then
                    ' Codes 33 through 41 each select one drawing routine; any other value draws
                    ' nothing here.
                    If CInt(tgv_Taxonomy.Rows.Item(e.RowIndex).Cells.Item(e.ColumnIndex).Value) = 33 Then
                        DrawTopBorder(e)
                    ElseIf CInt(tgv_Taxonomy.Rows.Item(e.RowIndex).Cells.Item(e.ColumnIndex).Value) = 34 Then
                        DrawRightBorder(e)
                    ElseIf CInt(tgv_Taxonomy.Rows.Item(e.RowIndex).Cells.Item(e.ColumnIndex).Value) = 35 Then
                        DrawBottomBorder(e)
                    ElseIf CInt(tgv_Taxonomy.Rows.Item(e.RowIndex).Cells.Item(e.ColumnIndex).Value) = 36 Then
                        DrawLeftBorder(e)
                    ElseIf CInt(tgv_Taxonomy.Rows.Item(e.RowIndex).Cells.Item(e.ColumnIndex).Value) = 37 Then
                        DrawIndentedBorder(e)
                    ElseIf CInt(tgv_Taxonomy.Rows.Item(e.RowIndex).Cells.Item(e.ColumnIndex).Value) = 38 Then
                        DrawInnerCorner(e)
                    ElseIf CInt(tgv_Taxonomy.Rows.Item(e.RowIndex).Cells.Item(e.ColumnIndex).Value) = 39 Then
                        DrawTopAndRightBorders(e)
                    ElseIf CInt(tgv_Taxonomy.Rows.Item(e.RowIndex).Cells.Item(e.ColumnIndex).Value) = 40 Then
                        DrawBorderPair(e)
                    ElseIf CInt(tgv_Taxonomy.Rows.Item(e.RowIndex).Cells.Item(e.ColumnIndex).Value) = 41 Then
                        DrawTripleBorder(e)
                    End If

                    ' Nodes whose header element type is 22 also get a top line and the "Total Sub
                    ' Total" caption in cell 1.
                    If GetCurrentNodeHeaderElementType(tgv_Taxonomy.GetNodeForRow(e.RowIndex)) = 22 Then
                        DrawBottomBorder(e)
                        tgv_Taxonomy.GetNodeForRow(e.RowIndex).Cells(1).Value = "Total Sub Total"
                    ElseIf tgv_Taxonomy.GetNodeForRow(e.RowIndex).Cells(1).Value = "Total Sub Total" Then
                        tgv_Taxonomy.GetNodeForRow(e.RowIndex).Cells(1).Value = ""
                    End If
                    ' Handled stays False, so the grid still runs its own painting for the cell
                    ' after this handler.
                    e.Handled = False

                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers only the direct children of `node`: indexes run 0, 1, 2… in collection order and
    ''' each level is the parent's plus one, e.g. a parent at level 2 gives its children level 3.
    ''' </summary>
    Private Sub AssignChildIndexes(node As TreeGridNode)
        Dim colNodes As New ArrayList
        Dim cntTopLevl As Integer = 0
        For Each tnode As TreeGridNode In node.Nodes
            tnode.Index = cntTopLevl
            tnode.Level = node.Level + 1
            cntTopLevl += 1
        Next
    End Sub

    ''' <summary>
    ''' Despite its name, this draws the same one-pixel-high rectangle along the cell's top edge as
    ''' `DrawTopBorder`.
    ''' </summary>
    Private Sub DrawBottomBorder(e As DataGridViewCellPaintingEventArgs)
        ' Repaints the cell's content background before the line is drawn over it.
        e.Paint(e.CellBounds, DataGridViewPaintParts.ContentBackground)
        Using p As New Pen(Brushes.Black)
            Dim rt As Rectangle
            rt = e.CellBounds
            rt.Height = 1
            e.Graphics.DrawRectangle(p, rt)
        End Using
    End Sub

    ''' <summary>
    ''' Draws a flat rectangle one pixel high across the full width at the top of the cell.
    ''' </summary>
    Private Sub DrawTopBorder(e As DataGridViewCellPaintingEventArgs)
        e.Paint(e.CellBounds, DataGridViewPaintParts.ContentBackground)
        Using p As New Pen(Brushes.Black)
            Dim rt As Rectangle
            rt = e.CellBounds
            rt.Height = 1
            e.Graphics.DrawRectangle(p, rt)
        End Using
    End Sub

    ''' <summary>
    ''' Despite its name, this draws a horizontal line near the bottom of the cell, not a vertical
    ''' one.
    ''' </summary>
    Private Sub DrawRightBorder(e As DataGridViewCellPaintingEventArgs)
        e.Paint(e.CellBounds, DataGridViewPaintParts.ContentBackground)
        Using p As New Pen(Brushes.Black)
            Dim rt As Rectangle
            rt = e.CellBounds
            ' Moves the rectangle to two pixels above the bottom edge, e.g. a cell at Y=40 with
            ' height 22 gets its line at Y=60.
            rt.Y = rt.Y + e.CellBounds.Height - 2
            rt.Height = 1
            e.Graphics.DrawRectangle(p, rt)
        End Using
    End Sub

    ''' <summary>
    ''' Draws a vertical line one pixel wide down the cell's left edge.
    ''' </summary>
    Private Sub DrawLeftBorder(e As DataGridViewCellPaintingEventArgs)
        e.Paint(e.CellBounds, DataGridViewPaintParts.ContentBackground)
        Using p As New Pen(Brushes.Black)
            Dim rt As Rectangle
            rt = e.CellBounds
            rt.Width = 1
            e.Graphics.DrawRectangle(p, rt)
        End Using
    End Sub

    ''' <summary>
    ''' Draws a vertical line two pixels in from the cell's right edge, so it stays inside the cell
    ''' bounds.
    ''' </summary>
    Private Sub DrawIndentedBorder(e As DataGridViewCellPaintingEventArgs)
        e.Paint(e.CellBounds, DataGridViewPaintParts.ContentBackground)
        Using p As New Pen(Brushes.Black)
            Dim rt As Rectangle
            rt = e.CellBounds
            rt.X = rt.X + e.CellBounds.Width - 2
            rt.Width = 1
            e.Graphics.DrawRectangle(p, rt)
        End Using
    End Sub

    ''' <summary>
    ''' Outlines the whole cell as a box.
    ''' </summary>
    Private Sub DrawInnerCorner(e As DataGridViewCellPaintingEventArgs)
        e.Paint(e.CellBounds, DataGridViewPaintParts.ContentBackground)
        Using p As New Pen(Brushes.Black)
            Dim rt As Rectangle
            rt = e.CellBounds
            ' `DrawRectangle` covers X+Width and Y+Height, so shrinking by one keeps the outline
            ' inside the cell: a 100×20 cell at (0,0) is outlined from 0 to 99 and 0 to 19.
            rt.Height = rt.Height - 1
            rt.Width = rt.Width - 1
            e.Graphics.DrawRectangle(p, rt)
        End Using
    End Sub

    ''' <summary>
    ''' Combines the top line of `DrawTopBorder` with the near-bottom line of `DrawRightBorder`,
    ''' giving two horizontal lines.
    ''' </summary>
    Private Sub DrawTopAndRightBorders(e As DataGridViewCellPaintingEventArgs)
        e.Paint(e.CellBounds, DataGridViewPaintParts.ContentBackground)
        Using p As New Pen(Brushes.Black)
            Dim rt As Rectangle
            rt = e.CellBounds
            rt.Height = 1
            e.Graphics.DrawRectangle(p, rt)
        End Using

        ' The second line sits two pixels above the bottom edge, as in `DrawRightBorder`.
        Using p As New Pen(Brushes.Black)
            Dim rt As Rectangle
            rt = e.CellBounds
            rt.Y = rt.Y + e.CellBounds.Height - 2
            rt.Height = 1
            e.Graphics.DrawRectangle(p, rt)
        End Using
    End Sub
End Class
