' Input checks and navigation helpers for the XBRL generation form. FocusNode climbs the parent
' chain in the dataset until it reaches a node whose grid row is known. It then expands the grid
' down to the requested node, and each expansion rebuilds the row lookup through OnGridExpanded.
' ValidateDates applies ordered date rules for the current period and, unless YearOfOperationCheck
' is set, for the previous period. The remaining handlers restrict typing in txt_Srn1 and switch
' control states from checkboxes.
Imports System.Windows.Forms
Imports AdvancedDataGridView
Imports WebControlCS
Partial Public Class frm_GenerateXml2011
    Inherits Form

    Private Sub LoadWebTextBoxHint(sender As System.Object, e As System.EventArgs)
        ' Clears the box before dbselectionQuery is handed to setActivechangetext.
        UtilHelper.setText(WebTextBox1, "")
        UtilHelper.setActivechangetext(WebTextBox1, dbselectionQuery)
    End Sub

    ''' <summary>
    ''' Called this to autoexpand parent node and select the element 
    ''' </summary>
    Public Sub FocusNode(ByVal Id As Integer)
        Dim i As Integer = Id
        Dim arr As New ArrayList()
        Try
            Dim Ri As Integer
            Do
                ' A row index of 0 is read as "not yet visible". The loop keeps climbing while
                ' that holds and the id is not 0, collecting each id so it can be opened later.
                Ri = CInt(Val(_rowNodeTable(Val(i))))
                If Not (Ri = 0 And (i = 0) = False) Then
                    Exit Do
                End If
                arr.Add(i)
                'Get Parent Key Structure For Every Node to Row Index Table
                i = CInt(Val(_dataSet.Tables(frmcalculate).Select(CalendarTree.RowIDColumn + "=" + i.ToString())(0)(COLPARENT)))
            Loop
            Dim nd As TreeGridNode
            If arr.Count > 0 Then 'RowIndex Is Found So Go Through Those Rows.
                ' Ri now holds the row of the nearest ancestor already in the grid. Expanding it
                ' raises NodeExpanded, which rebuilds _rowNodeTable, so collected ids that had no
                ' row now get one.
                Dim nn As Boolean = CalendarTree.GetNodeForRow(CalendarTree.Rows(Ri)).Expand 'Row Collapsed So Expand It.
                ' Walks the collected ids from the topmost ancestor down, re-reading each row
                ' after the previous expansion. Example: Id 7 and its parent 3 have no row, but 1
                ' has row 5. Then arr is [7,3], row 5 expands, then 3's row, then 7's row.
                For m As Integer = arr.Count - 1 To 0 Step -1 'Start Ftom 1 Gorup Child Since Fisrt Child Is Already Expanded
                    Ri = CInt(Val(_rowNodeTable(Val(arr(m)))))
                    Dim del As Boolean = CalendarTree.GetNodeForRow(CalendarTree.Rows(Ri)).Expand
                Next
            End If
            ' Looked up again because the expansions above may have shifted row positions.
            Ri = CInt(Val(_rowNodeTable(Val(Id))))
            nd = CalendarTree.GetNodeForRow(CalendarTree.Rows(Ri))
            CalendarTree.CurrentCell = nd.Cells(1)
            nd.Expand()
            ' The focused node is kept in _rootNode, and the grid is scrolled so its row is the
            ' first one shown.
            _rootNode = nd
            CalendarTree.FirstDisplayedScrollingRowIndex = Ri
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnGridExpanded(sender As Object, e As ExpandedEventArgs) Handles CalendarTree.NodeExpanded
        ' Keeps the id-to-row lookup in step with the rows that expansion has just added.
        BuildRowNodeTable()
    End Sub

    Private Sub OnFormShown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure. That failure shows a message,
    ''' focuses the offending picker and returns False. Dates are compared through DateToNumber.
    ''' </summary>
    Private Function ValidateDates() As Boolean
        If Not dte_CStart.Checked Then
            MessageBox.Show("")
            dte_CStart.Focus()
            Return False
        ElseIf Not dte_CEnd.Checked Then
            MessageBox.Show("")
            dte_CEnd.Focus()
            Return False
        ElseIf dte_CMeetng.Checked = False And UCase(NatureOfReportStandaloneConsolidated) <> UCase("") Then
            MessageBox.Show("")
            dte_CMeetng.Focus()
            Return False
        ElseIf dte_CClosureStart.Checked = False And dte_CClosureEnd.Checked Then
            MessageBox.Show("")
            dte_CClosureStart.Focus()
            Return False
        ElseIf dte_CClosureEnd.Checked = False And dte_CClosureStart.Checked Then
            MessageBox.Show("")
            dte_CClosureEnd.Focus()
            Return False
        ElseIf UtilHelper.DateToNumber(dte_CClosureStart.Value) < UtilHelper.DateToNumber(dte_CMeetng.Value) And (dte_CClosureEnd.Checked Or dte_CClosureStart.Checked) And dte_CMeetng.Checked Then
            MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            dte_CClosureStart.Focus()
            Return False
        ElseIf UtilHelper.DateToNumber(dte_CClosureEnd.Value) < UtilHelper.DateToNumber(dte_CClosureStart.Value) And (dte_CClosureEnd.Checked Or dte_CClosureStart.Checked) Then
            MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            dte_CClosureEnd.Focus()
            Return False
        ElseIf UtilHelper.DateToNumber(dte_CMeetng.Value) < UtilHelper.DateToNumber(dte_CEnd.Value) And dte_CMeetng.Checked Then
            MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            dte_CMeetng.Focus()
            Return False
        ElseIf UtilHelper.DateToNumber(dte_CEnd.Value) < UtilHelper.DateToNumber(dte_CStart.Value) Then
            MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            dte_CEnd.Focus()
            Return False
        ElseIf Not UtilHelper.getValue(YearOfOperationCheck) Then
            If Not dte_PStart.Checked Then
                MessageBox.Show("")
                dte_PStart.Focus()
                Return False
            ElseIf Not dte_PEnd.Checked Then
                MessageBox.Show("")
                dte_PEnd.Focus()
                Return False
            ElseIf dte_PMeetng.Checked = False And UCase(NatureOfReportStandaloneConsolidated) <> UCase("") Then
                MessageBox.Show("")
                dte_PMeetng.Focus()
                Return False
            ElseIf UtilHelper.DateToNumber(dte_PEnd.Value) < UtilHelper.DateToNumber(dte_PStart.Value) Then
                MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                dte_PEnd.Focus()
                Return False
            ElseIf dte_OStart.Checked And UtilHelper.DateToNumber(dte_OEnd.Value) < UtilHelper.DateToNumber(dte_OStart.Value) Then
                MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                dte_OEnd.Focus()
                Return False
            ElseIf UtilHelper.DateToNumber(dte_PMeetng.Value) < UtilHelper.DateToNumber(dte_PEnd.Value) And dte_PMeetng.Checked Then
                MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                dte_PMeetng.Focus()
                Return False
            ElseIf dte_OEnd.Checked And (UtilHelper.DateToNumber(dte_PStart.Value) > UtilHelper.DateToNumber(dte_OEnd.Value)) = False Then
                MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                dte_OEnd.Focus()
                Return False
            ElseIf (UtilHelper.DateToNumber(dte_CStart.Value) > UtilHelper.DateToNumber(dte_PEnd.Value)) = False And dte_PMeetng.Checked Then
                MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                dte_PMeetng.Focus()
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Check That Atleast One Value Is Filled
    ''' </summary>
    Private Function HasFilledLeaf(ByVal nd As TreeGridNode) As Boolean
        ' A node counts as filled when its cleaned current-year or previous-year cell is
        ' non-empty. A childless node with both cells empty gives False.
        If CStr(Clean(nd.Cells(VAL_Current_Year).Value)) <> "" Or CStr(Clean(nd.Cells(VAl_Previous_Year).Value)) <> "" Then
            Return True
        ElseIf Not nd.HasChildren Then
            Return False
        Else
            For Each ch As TreeGridNode In nd.Nodes
                If Not ch.HasChildren Then
                    If CStr(Clean(ch.Cells(VAL_Current_Year).Value)) <> "" Or CStr(Clean(ch.Cells(VAl_Previous_Year).Value)) <> "" Then
                        Return True
                    End If
                Else
                    ' Non-leaf children are checked on their own cells and then searched
                    ' recursively, so a value anywhere below nd returns True.
                    If CStr(Clean(ch.Cells(VAL_Current_Year).Value)) <> "" Or CStr(Clean(ch.Cells(VAl_Previous_Year).Value)) <> "" Then
                        Return True
                    ElseIf HasFilledLeaf(ch) Then
                        Return True
                    End If
                End If

            Next
            Return False
        End If
    End Function

    Private Sub OnFormIdle(sender As Object, e As System.EventArgs)
    End Sub

    Private Sub OnSrn1KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Srn1.KeyPress
        ' Setting Handled to True blocks the key. In an empty box digits (codes 48–57) are
        ' blocked, and once text exists uppercase A–Z (codes 65–90) are blocked. For example, '5'
        ' typed first is dropped.
        If UtilHelper.getValue(txt_Srn1) = "" Then
            If Asc(e.KeyChar) > 47 And Asc(e.KeyChar) < 58 Then
                e.Handled = True  ' number
            Else
                e.Handled = False
            End If
        Else
            If Asc(e.KeyChar) > 64 And Asc(e.KeyChar) < 91 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        End If
        ' Tab is always marked handled, whatever the box holds.
        If Asc(e.KeyChar) = 9 Then
            e.Handled = True
        End If
    End Sub

    Private Sub OnCheckBox1CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If UtilHelper.getValue(CheckBox1) Then
            ' Read-only keeps any existing text. Unchecking clears the text before the box is made
            ' editable again.
            UtilHelper.setreadonly(txt_Srn1, True)
        Else
            UtilHelper.setText(txt_Srn1, "")
            UtilHelper.setreadonly(txt_Srn1, False)
        End If
    End Sub

    Private Sub OnChkYrOfOpCheckedChanged(sender As System.Object, e As System.EventArgs) Handles YearOfOperationCheck.CheckedChanged
        If UtilHelper.getValue(YearOfOperationCheck) Then
            ' Both group boxes follow the checkbox together, enabled when it is checked and
            ' disabled when it is clear.
            UtilHelper.setenable(GroupBox3, True)
            UtilHelper.setenable(GroupBox4, True)
        Else
            UtilHelper.setenable(GroupBox3, False)
            UtilHelper.setenable(GroupBox4, False)
        End If
    End Sub

    Public Delegate Sub DoProcess()

End Class
