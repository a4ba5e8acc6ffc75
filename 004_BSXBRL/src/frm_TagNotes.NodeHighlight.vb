' Colours rows in the tree grid green or with the non-audited colour, depending on whether a
' note's amounts match those of the statement line it is tied to, and builds the right-click menus
' for CalendarTree. A node's behaviour depends on the controlRole value ("T", "N" or "D") in the
' TagData.Tables(0) row whose controlID equals the node's Tag(0). ApplyNodeHighlight and the
' mouse-up handler both branch on the three role tests. The MouseDown handler stores the pointer
' position in MouseX and MouseY, and the CellMouseUp handler places its menu there, so MouseDown
' must fire first. Nodes hold an index in Tag(0) and, for the menu logic, a DataTable in Tag(1).
Partial Public Class frm_TagNotes
    Inherits Form

    ''' <summary>
    ''' Compares two pairs of amounts (start and end) for the node at NodeIndex and recolours the
    ''' node and its counterpart: green when both pairs agree after rounding, otherwise
    ''' nonAuditedColor.
    ''' </summary>
    Private Function ApplyNodeHighlight(ByVal NodeIndex As Integer) As Boolean
        Dim CurrentNode As AdvancedDataGridView.TreeGridNode = GetNode(NodeIndex, Nothing)
        ' Rows still showing the entry prompt text are left uncoloured.
        If Trim(CStr(CurrentNode.Cells(0).Value)) <> "Please enter your text here" Then
            If IsLinkedNode(CurrentNode) Then
                ' A "D" node is swapped for the node found through LookupNodeByRowIndex from its
                ' Tag(0), and the role checks below then test that node.
                CurrentNode = LookupNodeByRowIndex(CInt(Val(CurrentNode.Tag(0))))
            End If

            ' "T" nodes are compared against the node named by their ParentID in the tag table.
            If IsSubScheduleNode(CurrentNode) Then
                ' The node amounts and the comparison amounts start from the same pair of values
                ' (456456 and 5645645). GetActualAmnt receives the first pair here and the second
                ' pair in the final Else below.
                Dim StartDate, EndDate, PrevStartDate, PrevEndDate As Double
                StartDate = 456456
                EndDate = 5645645
                PrevStartDate = 456456
                PrevEndDate = 5645645
                GetActualAmnt(NodeIndex, StartDate, EndDate, Nothing)
                Dim TagTable As DataTable = TagData.Tables(0)
                Dim Filter As String = "controlID="
                ' Select(...)(0) needs a tag row with this controlID, because an empty result
                ' makes the (0) index throw. A ParentID of 0 skips the whole comparison and leaves
                ' the colour unchanged.
                Dim CurIndex As Integer = CInt(CStr(TagTable.Select(Filter & Val(CurrentNode.Tag(0)))(0)("ParentID")))
                If CurIndex <> 0 Then
                    Dim BalanceNode, PrevNode As AdvancedDataGridView.TreeGridNode
                    BalanceNode = GetNode(CurIndex, Nothing)
                    ' If the parent is itself a balance-sheet row, its amounts are used directly.
                    ' Otherwise its first child supplies them, which requires the parent to have
                    ' at least one child.
                    If Trim(CStr(BalanceNode.Cells(0).Value)).Contains("Balance sheet") Then
                        PrevNode = BalanceNode
                    Else
                        PrevNode = BalanceNode.Nodes(0)
                    End If
                    ' For this heading the comparison amount is Previous Year minus Current Year,
                    ' taken from columns 1 and 3 under the parent. For example, Previous 1500 and
                    ' Current 1200 gives 300. An empty cell converts to "" and Val gives 0.
                    If Trim(CStr(CurrentNode.Cells(0).Value)) = "Property, Plant and Equipment" Then
                        Dim NoteCurrentYear As AdvancedDataGridView.TreeGridNode = GetNodeByName("Current Year", BalanceNode, True)
                        Dim NotePrevYear As AdvancedDataGridView.TreeGridNode = GetNodeByName("Previous Year", BalanceNode, True)
                        PrevStartDate = Val(Convert.ToString(NotePrevYear.Cells(1).Value)) - Val(Convert.ToString(NoteCurrentYear.Cells(1).Value))
                        PrevEndDate = Val(Convert.ToString(NotePrevYear.Cells(3).Value)) - Val(Convert.ToString(NoteCurrentYear.Cells(3).Value))
                    ElseIf Trim(CStr(CurrentNode.Cells(0).Value)) = "Software" Then
                        ' Same lookup, but the subtraction is Current Year minus Previous Year, so
                        ' the example above gives -300.
                        Dim NoteCurrentYear As AdvancedDataGridView.TreeGridNode = GetNodeByName("Current Year", BalanceNode, True)
                        Dim NotePrevYear As AdvancedDataGridView.TreeGridNode = GetNodeByName("Previous Year", BalanceNode, True)
                        PrevStartDate = Val(Convert.ToString(NoteCurrentYear.Cells(1).Value)) - Val(Convert.ToString(NotePrevYear.Cells(1).Value))
                        PrevEndDate = Val(Convert.ToString(NoteCurrentYear.Cells(3).Value)) - Val(Convert.ToString(NotePrevYear.Cells(3).Value))
                    Else
                        ' Any other heading takes the comparison amounts from GetActualAmnt on the
                        ' balance-sheet row chosen above.
                        GetActualAmnt(CInt(Val(PrevNode.Tag(0))), PrevStartDate, PrevEndDate, Nothing)
                    End If
                    ' Both start and end must match. Each value goes through RoundAmountByLevel
                    ' and is then formatted with no decimals, so 1234.4 and 1234.2 both become
                    ' "1234" and count as equal.
                    If RoundAmountByLevel(CStr(StartDate)).ToString("0") = RoundAmountByLevel(CStr(PrevStartDate)).ToString("0") And RoundAmountByLevel(CStr(EndDate)).ToString("0") = RoundAmountByLevel(CStr(PrevEndDate)).ToString("0") Then
                        ' The parent row is coloured together with the note node, so the two
                        ' always show the same state after this call.
                        CurrentNode.Cells(0).Style.Font = New Font("calibri", 10, FontStyle.Regular)
                        CurrentNode.Cells(0).Style.ForeColor = Color.Green
                        BalanceNode.Cells(0).Style.Font = New Font("calibri", 10, FontStyle.Regular)
                        BalanceNode.Cells(0).Style.ForeColor = Color.Green
                    Else
                        ' Any mismatch in either column colours both rows with the non-audited
                        ' colour.
                        CurrentNode.Cells(0).Style.Font = New Font("calibri", 10, FontStyle.Regular)
                        CurrentNode.Cells(0).Style.ForeColor = ColorChanging.nonAuditedColor()
                        BalanceNode.Cells(0).Style.Font = New Font("calibri", 10, FontStyle.Regular)
                        BalanceNode.Cells(0).Style.ForeColor = ColorChanging.nonAuditedColor()
                    End If

                End If
            ElseIf HasScheduleLink(CurrentNode) Then
                Dim LineNode As AdvancedDataGridView.TreeGridNode
                ' For an "N" node, the row that gives its tag row is the node itself when its text
                ' contains "Balance sheet", and otherwise its first child.
                If Trim(CStr(CurrentNode.Cells(0).Value)).Contains("Balance sheet") Then
                    LineNode = CurrentNode
                Else
                    LineNode = CurrentNode.Nodes(0)
                End If
                ' Both pairs again start from identical values. NoteStartDate/NoteEndDate are
                ' either computed below or passed to GetActualAmnt, and LineStartDate/LineEndDate
                ' are passed to GetActualAmnt.
                Dim NoteStartDate As Double = 456456
                Dim NoteEndDate As Double = 5645645
                Dim LineStartDate As Double = 456456
                Dim LineEndDate As Double = 5645645
                Dim TagTable As DataTable = TagData.Tables(0)
                Dim Filter As String = "controlID="
                ' LineIndex is the ParentID of the chosen row. It names the statement line that is
                ' compared against and coloured with this node.
                Dim LineIndex As Integer = CInt(Val(CStr(TagTable.Select(Filter & Val(LineNode.Tag(0)).ToString)(0)("ParentID"))))
                ' The match is exact and untrimmed, unlike the other text tests, so " Total" would
                ' take the Else path.
                If CStr(CurrentNode.Cells(0).Value) = "Total" Then
                    ' The sign depends on the heading of the parent line: Property, Plant and
                    ' Equipment uses Previous minus Current, and every other heading uses Current
                    ' minus Previous. The year rows are searched under the Total node itself.
                    If Trim(CStr(GetNode(LineIndex, Nothing).Cells(0).Value)) = "Property, Plant and Equipment" Then
                        Dim NoteCurrentYear As AdvancedDataGridView.TreeGridNode = GetNodeByName("Current Year", CurrentNode, True)
                        Dim NotePrevYear As AdvancedDataGridView.TreeGridNode = GetNodeByName("Previous Year", CurrentNode, True)
                        NoteStartDate = Val(Convert.ToString(NotePrevYear.Cells(1).Value)) - Val(Convert.ToString(NoteCurrentYear.Cells(1).Value))
                        NoteEndDate = Val(Convert.ToString(NotePrevYear.Cells(3).Value)) - Val(Convert.ToString(NoteCurrentYear.Cells(3).Value))
                    Else
                        Dim NoteCurrentYear As AdvancedDataGridView.TreeGridNode = GetNodeByName("Current Year", CurrentNode, True)
                        Dim NotePrevYear As AdvancedDataGridView.TreeGridNode = GetNodeByName("Previous Year", CurrentNode, True)
                        NoteStartDate = Val(Convert.ToString(NoteCurrentYear.Cells(1).Value)) - Val(Convert.ToString(NotePrevYear.Cells(1).Value))
                        NoteEndDate = Val(Convert.ToString(NoteCurrentYear.Cells(3).Value)) - Val(Convert.ToString(NotePrevYear.Cells(3).Value))
                    End If
                Else
                    ' Rows that are not Total take their amounts from GetActualAmnt on the chosen
                    ' row.
                    GetActualAmnt(CInt(Val(LineNode.Tag(0))), NoteStartDate, NoteEndDate, Nothing)
                End If
                ' The statement line's own amounts are fetched through GetActualAmnt by its index
                ' in every case.
                GetActualAmnt(LineIndex, LineStartDate, LineEndDate, Nothing)
                ' Start and end must both agree at whole-unit precision after RoundAmountByLevel,
                ' as in the "T" branch.
                If RoundAmountByLevel(CStr(NoteStartDate)).ToString("0") = RoundAmountByLevel(CStr(LineStartDate)).ToString("0") And RoundAmountByLevel(CStr(NoteEndDate)).ToString("0") = RoundAmountByLevel(CStr(LineEndDate)).ToString("0") Then
                    CurrentNode.Cells(0).Style.Font = New Font("calibri", 10, FontStyle.Regular)
                    CurrentNode.Cells(0).Style.ForeColor = Color.Green
                    ' The parent line is looked up again by LineIndex and coloured like the note
                    ' node.
                    Dim ParentNode As AdvancedDataGridView.TreeGridNode = GetNode(LineIndex, Nothing)
                    ParentNode.Cells(0).Style.Font = New Font("calibri", 10, FontStyle.Regular)
                    ParentNode.Cells(0).Style.ForeColor = Color.Green
                Else
                    CurrentNode.Cells(0).Style.Font = New Font("calibri", 10, FontStyle.Regular)
                    CurrentNode.Cells(0).Style.ForeColor = ColorChanging.nonAuditedColor()
                    Dim ParentNode As AdvancedDataGridView.TreeGridNode = GetNode(LineIndex, Nothing)
                    ParentNode.Cells(0).Style.Font = New Font("calibri", 10, FontStyle.Regular)
                    ParentNode.Cells(0).Style.ForeColor = ColorChanging.nonAuditedColor()
                End If
            End If
        End If
    End Function

    Private Sub OnAutoFillClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' _isLoaded is set before the dialog opens, so it is already True for anything that runs
        ' while the dialog is shown.
        _isLoaded = True
        Dim adjustUnit As New Frm_AutoFilDetaill
        Dim res As DialogResult = adjustUnit.ShowDialog
        ' AutoFill is read only after the modal dialog has closed. When it is True, the tag data
        ' is reloaded from index 0. The DialogResult itself is not checked.
        If AutoFill = True Then
            LoadTagData(0)
        End If
    End Sub

    Private Function HasScheduleLink(ByVal e As AdvancedDataGridView.TreeGridNode) As Boolean
        ' Role "N" returns True. A node whose Tag(0) matches no tag row makes the (0) index throw.
        Dim cntrlRole As String = CStr(Convert.ToString(TagData.Tables(0).Select("controlID=" & CStr(e.Tag(0)))(0).Item("controlRole")))
        If cntrlRole = "N" Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function IsLinkedNode(ByVal e As AdvancedDataGridView.TreeGridNode) As Boolean
        ' Role "D" returns True, with the same requirement that a matching tag row exists.
        Dim cntrlRole As String = CStr(Convert.ToString(TagData.Tables(0).Select("controlID=" & CStr(e.Tag(0)))(0).Item("controlRole")))
        If cntrlRole = "D" Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function IsSubScheduleNode(ByVal e As AdvancedDataGridView.TreeGridNode) As Boolean
        ' Role "T" returns True, with the same requirement that a matching tag row exists.
        Dim cntrlRole As String = CStr(Convert.ToString(TagData.Tables(0).Select("controlID=" & CStr(e.Tag(0)))(0).Item("controlRole")))
        If cntrlRole = "T" Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ResolveNode(ByVal e As Integer, Optional ByVal node As AdvancedDataGridView.TreeGridNode = Nothing) As Integer
        If node Is Nothing Then
            node = GetNode(e, Nothing)
        End If
    End Function

    Private Function GetDefaultIndex(ByVal e As Integer) As Integer
    End Function

    Private Sub TrackMousePosition(sender As Object, e As MouseEventArgs) Handles CalendarTree.MouseDown
        ' These coordinates are relative to CalendarTree and are reused by the CellMouseUp handler
        ' to position the context menus.
        MouseX = e.X
        MouseY = e.Y
    End Sub

    Private Sub OnCalendarCellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles CalendarTree.CellMouseUp
        ' Only right-clicks open a menu, and no menu opens for a node whose Tag(0) equals that of
        ' the first root node.
        If e.Button = MouseButtons.Right Then
            Dim lcl As Object = CalendarTree.CurrentNode.Tag(0)
            If Not (lcl = CalendarTree.Nodes(0).Tag(0)) Then
                ' Selectable nodes with both cells 4 and 5 empty get ContextMenuStrip3. "And"
                ' evaluates every operand, so CanSelectNode always runs.
                If CanSelectNode(CalendarTree.CurrentNode) And (CalendarTree.CurrentNode.Cells(4).Value Is Nothing And CalendarTree.CurrentNode.Cells(5).Value Is Nothing) Then
                    If NodeHasRecords(CalendarTree.CurrentNode) Then
                        ToolStripMenuItem12.Visible = True
                        ToolStripMenuItem6.Visible = True
                        ' Items 7 and 8 are enabled only when the first row of the Tag(1) table
                        ' has a non-empty DimensionName. If that table has no rows, both keep the
                        ' Enabled state from the previous menu.
                        If CType(CalendarTree.CurrentNode.Tag(1), DataTable).Rows.Count > 0 Then
                            If CStr(Convert.ToString(CType(CalendarTree.CurrentNode.Tag(1), DataTable).Rows(0)("DimensionName"))) <> "" Then
                                ToolStripMenuItem7.Enabled = True
                            Else
                                ToolStripMenuItem7.Enabled = False
                            End If
                        End If
                        If CType(CalendarTree.CurrentNode.Tag(1), DataTable).Rows.Count > 0 Then
                            If CStr(Convert.ToString(CType(CalendarTree.CurrentNode.Tag(1), DataTable).Rows(0)("DimensionName"))) <> "" Then
                                ToolStripMenuItem8.Enabled = True
                            Else
                                ToolStripMenuItem8.Enabled = False
                            End If
                        End If
                    Else
                        ToolStripMenuItem12.Visible = False
                        ToolStripMenuItem6.Visible = False
                    End If
                    ContextMenuStrip3.Show(CalendarTree, MouseX, MouseY)
                ElseIf Cmb_SelectYear.SelectedIndex = 0 Then
                    ' Filled rows get ContextMenuStrip1. The N/D test shows the Go items, then the
                    ' T test resets GoToScheduleToolStripMenuItem, so it ends up visible only for
                    ' "T" nodes.
                    If (CalendarTree.CurrentNode.Cells(4).Value IsNot Nothing Or CalendarTree.CurrentNode.Cells(5).Value IsNot Nothing) Then
                        If HasScheduleLink(CalendarTree.CurrentNode) Then
                            GoToolStripMenuItem.Visible = True
                            GoToScheduleToolStripMenuItem.Visible = True
                        ElseIf IsLinkedNode(CalendarTree.CurrentNode) Then
                            GoToolStripMenuItem.Visible = True
                            GoToScheduleToolStripMenuItem.Visible = True
                        Else
                            GoToolStripMenuItem.Visible = False
                        End If
                        ' "T" nodes get the remove wording and the remove-link item, and all other
                        ' nodes get the add wording.
                        If IsSubScheduleNode(CalendarTree.CurrentNode) Then
                            AddScheduleToolStripMenuItem.Text = "Remove Schedule III line"
                            RemoveLinkedScheduleToolStripMenuItem.Visible = True
                            GoToScheduleToolStripMenuItem.Visible = True
                        Else
                            AddScheduleToolStripMenuItem.Text = "Add Schedule III line"
                            RemoveLinkedScheduleToolStripMenuItem.Visible = False
                            GoToScheduleToolStripMenuItem.Visible = False
                        End If
                        If NodeHasRecords(CalendarTree.CurrentNode) Then
                            RemoveFootNoteToolStripMenuItem.Visible = True
                            ToolStripMenuItem1.Visible = True
                            ' Items 2 and 3 follow the same DimensionName rule as items 7 and 8,
                            ' including keeping their previous state when the table is empty.
                            If CType(CalendarTree.CurrentNode.Tag(1), DataTable).Rows.Count > 0 Then
                                If CStr(Convert.ToString(CType(CalendarTree.CurrentNode.Tag(1), DataTable).Rows(0)("DimensionName"))) <> "" Then
                                    ToolStripMenuItem2.Enabled = True
                                Else
                                    ToolStripMenuItem2.Enabled = False
                                End If
                            End If

                            If CType(CalendarTree.CurrentNode.Tag(1), DataTable).Rows.Count > 0 Then
                                If CStr(Convert.ToString(CType(CalendarTree.CurrentNode.Tag(1), DataTable).Rows(0)("DimensionName"))) <> "" Then
                                    ToolStripMenuItem3.Enabled = True
                                Else
                                    ToolStripMenuItem3.Enabled = False
                                End If
                            End If
                        Else

                            RemoveFootNoteToolStripMenuItem.Visible = False
                            ToolStripMenuItem1.Visible = False
                        End If

                        ViewDetailsToolStripMenuItem.Visible = True

                        ContextMenuStrip1.Show(CalendarTree, MouseX, MouseY)
                    Else
                        ' Rows with both cells empty that failed CanSelectNode get
                        ' ContextMenuStrip4. Add/remove and the go items show only for "N" or "D"
                        ' nodes, and the T test below decides the schedule item.
                        If HasScheduleLink(CalendarTree.CurrentNode) Then
                            cms4_AddSch.Visible = True
                            cms4_RemoveSch.Visible = True
                            GoToScheduleToolStripMenuItem1.Visible = True
                            GoToParentToolStripMenuItem.Visible = True
                        ElseIf IsLinkedNode(CalendarTree.CurrentNode) Then
                            cms4_AddSch.Visible = True
                            cms4_RemoveSch.Visible = True
                            GoToScheduleToolStripMenuItem1.Visible = True
                            GoToParentToolStripMenuItem.Visible = True
                        Else
                            cms4_AddSch.Visible = False
                            cms4_RemoveSch.Visible = False
                            GoToParentToolStripMenuItem.Visible = False
                        End If
                        If IsSubScheduleNode(CalendarTree.CurrentNode) Then
                            GoToScheduleToolStripMenuItem1.Visible = True
                            RemoveLinkedScheduleToolStripMenuItem1.Visible = True
                        Else
                            RemoveLinkedScheduleToolStripMenuItem1.Visible = False
                            GoToScheduleToolStripMenuItem1.Visible = False
                        End If

                        ContextMenuStrip4.Show(CalendarTree, MouseX, MouseY)
                    End If
                ElseIf CType(CalendarTree.CurrentNode.Tag(1), DataTable).Rows.Count > 0 Then
                    Dim linked As Boolean = IsLinkedNode(CalendarTree.CurrentNode)
                    ContextMenuStrip1.Show(CalendarTree, MouseX, MouseY)
                Else
                    ' Otherwise ContextMenuStrip4 opens, with add/remove visible only for "N" or
                    ' "D" nodes. Its other items keep their last state.
                    If HasScheduleLink(CalendarTree.CurrentNode) Then
                        cms4_AddSch.Visible = True
                        cms4_RemoveSch.Visible = True
                    ElseIf IsLinkedNode(CalendarTree.CurrentNode) Then
                        cms4_AddSch.Visible = True
                        cms4_RemoveSch.Visible = True
                    Else
                        cms4_AddSch.Visible = False
                        cms4_RemoveSch.Visible = False
                    End If
                    ContextMenuStrip4.Show(CalendarTree, MouseX, MouseY)
                End If
            End If
        End If

    End Sub

    Private Sub OnCalendarRefresh(sender As Object, e As EventArgs)
        ' A refresh reloads the notes through LoadNotes.
        LoadNotes()
    End Sub

End Class
