' Turns keyboard shortcuts on the CalendarTree grid into actions on the current node, and adds two
' small handlers: one copies a spreadsheet range and one syncs node data. The key handler tests
' keys in one fixed else-if chain, so at most one branch runs per keypress. Most node branches
' read the node's Tag: element 0 is cast to a DataTable that must have rows, and element 1 is
' compared with the root node's. The arithmetic keys on columns 4 and 5 share one sequence: load
' the values, open a fresh calculator, write its result into the cell, then run the content-click
' logic.
Imports App

Partial Public Class frm_TagNotes
    Inherits System.Windows.Forms.Form

    Private Sub HandleTreeKeyDown(sender As Object, e As KeyEventArgs) Handles CalendarTree.KeyDown
        If e.KeyCode = Keys.D Then
            ' The save runs only when this whole condition is false. That happens when the node
            ' has no schedule link, no link and no children, or when its Tag(1) differs from the
            ' root's, or when CanSelectNode is false. For example, a childless, unlinked node
            ' makes the first group False, so Not gives True. Because And and Or do not
            ' short-circuit, every call here is evaluated.
            If Not CBool((HasScheduleLink(CalendarTree.CurrentNode) Or IsLinkedNode(CalendarTree.CurrentNode) Or CalendarTree.CurrentNode.HasChildren) And CalendarTree.Nodes(0).Tag(1) = CalendarTree.CurrentNode.Tag(1) And CanSelectNode(CalendarTree.CurrentNode)) Then
                ' Adding a row is refused if any of columns 1 and 6 to 12 holds "yes" after
                ' trimming.
                If Trim(CStr(SessionState.Clean(CalendarTree.CurrentNode.Cells(6).Value))) = "yes" Or Trim(CStr(SessionState.Clean(CalendarTree.CurrentNode.Cells(7).Value))) = "yes" Or Trim(CStr(SessionState.Clean(CalendarTree.CurrentNode.Cells(8).Value))) = "yes" Or Trim(CStr(SessionState.Clean(CalendarTree.CurrentNode.Cells(9).Value))) = "yes" Or Trim(CStr(SessionState.Clean(CalendarTree.CurrentNode.Cells(10).Value))) = "yes" Or Trim(CStr(SessionState.Clean(CalendarTree.CurrentNode.Cells(11).Value))) = "yes" Or Trim(CStr(SessionState.Clean(CalendarTree.CurrentNode.Cells(12).Value))) = "yes" Or Trim(CStr(SessionState.Clean(CalendarTree.CurrentNode.Cells(1).Value))) = "yes" Then
                    MessageBox.Show("Cannot add new row.")
                    Exit Sub
                Else
                    SaveNodeChanges(CalendarTree.CurrentNode)
                    ' Tag(1) goes through Val, so text that is not numeric highlights with 0.
                    If IsSubScheduleNode(CalendarTree.CurrentNode) Then
                        ApplyNodeHighlight(CInt(Val(CalendarTree.CurrentNode.Tag(1))))
                    End If
                End If
            End If
        ElseIf e.KeyCode = Keys.X Then
            ' NullReferenceException and InvalidCastException are swallowed silently. They cover a
            ' missing current node and a Tag(0) that is not a DataTable. Any other error is shown
            ' to the user.
            Try
                If CType(CalendarTree.CurrentNode.Tag(0), DataTable).Rows.Count > 0 And CalendarTree.CurrentNode.HasChildren = True And CanSelectNode(CalendarTree.CurrentNode) = True Then
                    LoadNotes()
                End If
            Catch ex As NullReferenceException
            Catch ex As InvalidCastException
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        ElseIf e.Control And (e.KeyCode = Keys.V Or e.KeyCode = Keys.Down) Then
            Try
                ' Unlike the X and N branches, this one does not require the node to have
                ' children.
                If CType(CalendarTree.CurrentNode.Tag(0), DataTable).Rows.Count > 0 And CanSelectNode(CalendarTree.CurrentNode) = True Then
                    SyncNodeData(sender)
                End If
            Catch ex As NullReferenceException
            Catch ex As InvalidCastException
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        ElseIf e.KeyCode = Keys.N Then
            Try
                If CType(CalendarTree.CurrentNode.Tag(0), DataTable).Rows.Count > 0 And CalendarTree.CurrentNode.HasChildren = True And CanSelectNode(CalendarTree.CurrentNode) = True Then
                    ' Passes an empty string as the second argument.
                    ProcessNodeNotes(CalendarTree.CurrentNode, "")
                End If
            Catch ex As NullReferenceException
            Catch ex As InvalidCastException
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        ElseIf e.KeyCode = Keys.F4 Then
            ' EventArgs.Empty fills the handler's EventArgs parameter, since no click event exists
            ' here.
            ShowPropertyDialog(sender, EventArgs.Empty)
        ElseIf e.KeyCode = Keys.F2 Then
            ' The sub-schedule test comes first, so a node that is both a sub-schedule and linked
            ' opens the editor and is not recalculated.
            If IsSubScheduleNode(CalendarTree.CurrentNode) Then
                OpenFixedAssetsEditor()
            ElseIf HasScheduleLink(CalendarTree.CurrentNode) Or IsLinkedNode(CalendarTree.CurrentNode) Then
                RecalculateCurrentNode()
            End If
        ElseIf e.KeyCode = Keys.Enter And (CalendarTree.CurrentNode Is Nothing) = False Then
            ' If any cell in the row is editable, the handler exits and does nothing more. Only
            ' fully read-only rows reach the click handler below.
            For Each cell As DataGridViewCell In CalendarTree.CurrentNode.Cells
                If Not cell.ReadOnly Then
                    Exit Sub
                End If
            Next
            If Not CalendarTree.CurrentNode.HasChildren Then
                ' Forwards the current cell's column and row as a synthetic cell event for leaf
                ' rows only.
                HandleCellClick(sender, New DataGridViewCellEventArgs(CalendarTree.CurrentCell.ColumnIndex, CalendarTree.CurrentCell.RowIndex))
            End If
        ElseIf e.Control And e.KeyCode = Keys.Right Then
            CalendarTree.CurrentNode.Expand()
            ' Expands the node itself first, then its descendants through ExpandChildNodes.
            ExpandChildNodes(CalendarTree.CurrentNode)
        ElseIf (e.KeyCode = Keys.Subtract Or e.Shift And e.KeyCode = Keys.OemMinus) AndAlso CalendarTree.CurrentCell IsNot Nothing AndAlso (CalendarTree.CurrentCell.ColumnIndex = 4 Or CalendarTree.CurrentCell.ColumnIndex = 5) Then
            LoadCurrentNodeValues(sender, New DataGridViewCellCancelEventArgs(CalendarTree.CurrentCell.ColumnIndex, CalendarTree.CurrentCell.RowIndex))
            ' Each press replaces FormRegistry.CalculatorForm with a new calculator. Val turns
            ' non-numeric cell text into 0 before it is passed in.
            FormRegistry.CalculatorForm = New frmCalculator1()
            CalendarTree.CurrentCell.Value = FormRegistry.CalculatorForm.dispalyCal("-"c, Val(CStr(SessionState.Clean(CalendarTree.CurrentCell.Value))), True)
            HandleCellContentClick(sender, New DataGridViewCellEventArgs(CalendarTree.CurrentCell.ColumnIndex, CalendarTree.CurrentCell.RowIndex))
        ElseIf (e.KeyCode = Keys.Add Or e.Shift And e.KeyCode = Keys.Oemplus) AndAlso CalendarTree.CurrentCell IsNot Nothing AndAlso (CalendarTree.CurrentCell.ColumnIndex = 4 Or CalendarTree.CurrentCell.ColumnIndex = 5) Then
            LoadCurrentNodeValues(sender, New DataGridViewCellCancelEventArgs(CalendarTree.CurrentCell.ColumnIndex, CalendarTree.CurrentCell.RowIndex))
            FormRegistry.CalculatorForm = New frmCalculator1()
            CalendarTree.CurrentCell.Value = FormRegistry.CalculatorForm.dispalyCal("+"c, Val(CStr(SessionState.Clean(CalendarTree.CurrentCell.Value))), True)
            HandleCellContentClick(sender, New DataGridViewCellEventArgs(CalendarTree.CurrentCell.ColumnIndex, CalendarTree.CurrentCell.RowIndex))
        ElseIf (e.KeyCode = Keys.Multiply Or e.KeyCode = Keys.F8) AndAlso CalendarTree.CurrentCell IsNot Nothing AndAlso (CalendarTree.CurrentCell.ColumnIndex = 4 Or CalendarTree.CurrentCell.ColumnIndex = 5) Then
            LoadCurrentNodeValues(sender, New DataGridViewCellCancelEventArgs(CalendarTree.CurrentCell.ColumnIndex, CalendarTree.CurrentCell.RowIndex))
            FormRegistry.CalculatorForm = New frmCalculator1()
            CalendarTree.CurrentCell.Value = FormRegistry.CalculatorForm.dispalyCal("*"c, Val(CStr(SessionState.Clean(CalendarTree.CurrentCell.Value))), True)
            HandleCellContentClick(sender, New DataGridViewCellEventArgs(CalendarTree.CurrentCell.ColumnIndex, CalendarTree.CurrentCell.RowIndex))
        ElseIf (e.KeyCode = Keys.Divide Or e.Shift And e.KeyCode = Keys.OemQuestion) AndAlso CalendarTree.CurrentCell IsNot Nothing AndAlso (CalendarTree.CurrentCell.ColumnIndex = 4 Or CalendarTree.CurrentCell.ColumnIndex = 5) Then
            LoadCurrentNodeValues(sender, New DataGridViewCellCancelEventArgs(CalendarTree.CurrentCell.ColumnIndex, CalendarTree.CurrentCell.RowIndex))
            FormRegistry.CalculatorForm = New frmCalculator1()
            CalendarTree.CurrentCell.Value = FormRegistry.CalculatorForm.dispalyCal("/"c, Val(CStr(SessionState.Clean(CalendarTree.CurrentCell.Value))), True)
            HandleCellContentClick(sender, New DataGridViewCellEventArgs(CalendarTree.CurrentCell.ColumnIndex, CalendarTree.CurrentCell.RowIndex))
        End If
    End Sub

    Private Sub RefreshSpreadsheetRange(sender As System.Object, e As System.EventArgs)
        Try
            ' Events are switched off around the copy so spreadsheet event handlers do not fire
            ' during it. Any exception is swallowed.
            AxSpreadsheet1.ActiveSheet.Application.EnableEvents = False
            Dim rng As OWC11.Range = AxSpreadsheet1.ActiveSheet.Range("A17", "P19")
            rng.Copy()
            AxSpreadsheet1.ActiveSheet.Application.EnableEvents = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnCopyNodeClick(sender As System.Object, e As System.EventArgs)
        ' Calls SyncNodeData directly, without the Tag row-count and CanSelectNode checks that the
        ' Ctrl+V branch applies.
        SyncNodeData(sender)
    End Sub
End Class
