''' <summary>
''' Lets the user review pending-issue entries in a grid. Each row has a checkbox, an issue chosen
''' or typed in a combo box, and a status cell. On load, the form connects through the remote server
''' object, fetches the pending data set and fills the combo column with the distinct "Convert"
''' values that begin with the prefix passed to SendOption. Editing either input cell rewrites the
''' status cell and, unless FLAG_SplChk is set, moves focus checkbox → issue → next row's checkbox.
''' The click, end-edit and key handlers set that shared flag, so focus only auto-advances after a
''' checkbox change.
''' </summary>
Public Class frm_PendingIssuesOld
    ''' <summary>
    ''' Prefix used to filter the combo choices; it stays empty unless SendOption runs before the
    ''' form loads.
    ''' </summary>
    Dim AppExecutionPath As String = ""
    Dim obj_RemoteClass As New RemoteClass.RemoteServer

    ''' <summary>
    ''' Held for the form's lifetime so GetPendingIssues can copy its first table without another
    ''' remote call.
    ''' </summary>
    Dim dst_PendingIssues As DataSet

    ''' <summary>
    ''' When True, CellValueChanged updates the status cell but leaves the current cell where it is.
    ''' </summary>
    Dim FLAG_SplChk As Boolean = CBool(0)
    Dim StrTextChng As String

    Sub New()

        InitializeComponent()


    End Sub
    ''' <summary>
    ''' Must be called before the form is shown, because the Load handler builds the filtered combo
    ''' list from this value.
    ''' </summary>
    Public Sub SendOption(ByVal mdl_NAme As String)
        AppExecutionPath = mdl_NAme


    End Sub

    Private Sub dataGridView1_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dataGridView1.CellMouseDown
        Try
            ' A header click gives row index -1, so the Rows lookup throws and the empty Catch
            ' leaves the selection cleared.
            dataGridView1.ClearSelection()
            dataGridView1.Rows(e.RowIndex).Selected = "True"
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles dataGridView1.KeyDown
        Try
            ' At the top row, Up walks left along the row instead, so Up and Down step through the
            ' grid in reading order.
            If (e.KeyCode = Keys.Up AndAlso e.Modifiers <> Keys.Shift) Then
                Select Case dataGridView1.CurrentCell.RowIndex
                    Case 0
                        If (dataGridView1.CurrentCell.ColumnIndex <> 0) Then
                            dataGridView1.CurrentCell = dataGridView1.Rows(dataGridView1.CurrentRow.Index).Cells((dataGridView1.CurrentCell.ColumnIndex - 1))
                        End If
                    Case Else
                        dataGridView1.CurrentCell = dataGridView1.Rows(dataGridView1.CurrentRow.Index - 1).Cells(dataGridView1.CurrentCell.ColumnIndex)
                End Select
            ElseIf (e.KeyCode = Keys.Down AndAlso e.Modifiers <> Keys.Shift) Then
                Select Case dataGridView1.CurrentCell.RowIndex
                    ' At the last row, Down moves one cell right, and marking the key handled
                    ' stops the grid from also processing it.
                    Case dataGridView1.RowCount - 1
                        If (dataGridView1.CurrentCell.ColumnIndex <> (dataGridView1.ColumnCount - 1)) Then
                            dataGridView1.CurrentCell = dataGridView1.Rows(dataGridView1.CurrentRow.Index).Cells((dataGridView1.CurrentCell.ColumnIndex + 1))
                            e.Handled = CBool(1)
                        End If
                    Case Else
                        dataGridView1.CurrentCell = dataGridView1.Rows(dataGridView1.CurrentRow.Index + 1).Cells(dataGridView1.CurrentCell.ColumnIndex)
                End Select
            ElseIf (e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back) Then
                ' Clearing a cell must not make CellValueChanged jump to another cell.
                FLAG_SplChk = CBool(1)
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dataGridView1.CellClick

    End Sub
    Private Sub frm_PendingIssues_Load(sender As Object, e As EventArgs) Handles Me.Load
        obj_RemoteClass.InitialiseConn(Share.DestinationSql, Share.SqlServerUserConString, GetUsrName, XBRL_ReportId)
        dst_PendingIssues = obj_RemoteClass.GetPendingDataSet(Share.DestinationSql, Share.DstConnection)
        GetPendingIssues()


    End Sub
    Private Sub GetPendingIssues()

        Try
            Dim dtp As DataTable
            Dim dtpFilter As DataView
            ' The copy keeps the shared data set untouched by the view and ToTable below.
            dtp = dst_PendingIssues.Tables(0).Copy
            ' Keeps rows whose Convert starts with the prefix and a hyphen. For example, prefix
            ' "AB" matches "AB-12" but not "ABC-12".
            dtpFilter = New DataView(dtp, "Convert like '" + AppExecutionPath + "-%'", "Convert", DataViewRowState.CurrentRows)
            ' The True argument removes duplicates, so each Convert value appears once in the
            ' drop-down.
            dtp = dtpFilter.ToTable(True, "Convert").Copy

            DataGridViewComboBoxColumn1.DataSource = dtp
            DataGridViewComboBoxColumn1.ValueMember = "Convert"

        Catch ex As Exception
        End Try
    End Sub

    Private Sub dataGridView1_CellValueChangeVal(sender As Object, e As DataGridViewCellEventArgs) Handles dataGridView1.CellValueChanged

        Try
            ' The changed cell is taken from CurrentCell, not from e. Writing column 2 below
            ' therefore still evaluates as an edit of column 0 or 1.
            Dim RowInd As Integer = dataGridView1.CurrentCell.RowIndex
            Dim ColInd As Integer = dataGridView1.CurrentCell.ColumnIndex
            If (ColInd = 0) Then
                If (Not dataGridView1.Item(ColInd, RowInd).Value Is Nothing) Then
                    ' The status rule shared by both branches: an unticked box gives "CHECK
                    ' UNTICKED". Otherwise non-empty issue text gives "Has IDEA", and empty or
                    ' missing text gives "No IDEA". A never-set checkbox (Nothing) skips straight
                    ' to the text test.
                    If (CStr(dataGridView1.Item(0, RowInd).Value) = "False") Then
                        dataGridView1.Item(2, RowInd).Value = "CHECK UNTICKED"
                    ElseIf (Not dataGridView1.Item((ColInd + 1), RowInd).Value Is Nothing) Then
                        If CBool(Len(CStr(dataGridView1.Item(ColInd + 1, RowInd).Value)) <> 0) Then
                            dataGridView1.Item(2, RowInd).Value = "Has IDEA"
                        Else
                            dataGridView1.Item(2, RowInd).Value = "No IDEA"
                        End If
                    Else
                        dataGridView1.Item(2, RowInd).Value = "No IDEA"
                    End If
                ElseIf (Not dataGridView1.Item((ColInd + 1), RowInd).Value Is Nothing) Then
                    If CBool(Len(CStr(dataGridView1.Item(ColInd + 1, RowInd).Value)) <> 0) Then
                        dataGridView1.Item(2, RowInd).Value = "Has IDEA"
                    Else
                        dataGridView1.Item(2, RowInd).Value = "No IDEA"
                    End If
                Else
                    dataGridView1.Item(2, RowInd).Value = "No IDEA"
                End If
                If (Not FLAG_SplChk) Then
                    ' After a checkbox change, focus moves to the issue cell on the same row.
                    dataGridView1.CurrentCell = dataGridView1.Rows(RowInd).Cells(ColInd + 1)
                End If
            ElseIf (ColInd = 1) Then
                If (Not dataGridView1.Item(0, RowInd).Value Is Nothing) Then
                    If (CStr(dataGridView1.Item(0, RowInd).Value) = "False") Then
                        dataGridView1.Item(2, RowInd).Value = "CHECK UNTICKED"
                    ElseIf (Not dataGridView1.Item(ColInd, RowInd).Value Is Nothing) Then
                        If CBool(Len(CStr(dataGridView1.Item(ColInd, RowInd).Value)) <> 0) Then
                            dataGridView1.Item(2, RowInd).Value = "Has IDEA"
                        Else
                            dataGridView1.Item(2, RowInd).Value = "No IDEA"
                        End If
                    Else
                        dataGridView1.Item(2, RowInd).Value = "No IDEA"
                    End If
                ElseIf (Not dataGridView1.Item(ColInd, RowInd).Value Is Nothing) Then
                    If CBool(Len(CStr(dataGridView1.Item(ColInd, RowInd).Value)) <> 0) Then
                        dataGridView1.Item(2, RowInd).Value = "Has IDEA"
                    Else
                        dataGridView1.Item(2, RowInd).Value = "No IDEA"
                    End If
                Else
                    dataGridView1.Item(2, RowInd).Value = "No IDEA"
                End If
                If (Not FLAG_SplChk) Then
                    ' After an issue change, focus moves to the checkbox of the next row. If no
                    ' row follows, the lookup throws and the Catch leaves focus in place.
                    dataGridView1.CurrentCell = dataGridView1.Rows(RowInd + 1).Cells(ColInd - 1)
                End If
            End If
        Catch ex As Exception
        End Try


    End Sub

    Private Sub dataGridView1_EditingControlShowingVAl(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles dataGridView1.EditingControlShowing

        Try
            Dim cellAdr As Point = dataGridView1.CurrentCellAddress
            If (cellAdr.X = DataGridViewComboBoxColumn1.Index) Then
                Dim Fdv As ComboBox = TryCast(e.Control, ComboBox)
                If (Not Fdv Is Nothing) Then
                    ' DropDown style turns the combo editor into an editable text box, so the user
                    ' can type an issue that is not in the list.
                    Fdv.DropDownStyle = ComboBoxStyle.DropDown
                End If

            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub dataGridView1_CellLeave(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dataGridView1.CellLeave

    End Sub
    'unused
    Private Sub dataGridView1_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dataGridView1.CellValidating

        Try
            If (e.ColumnIndex = 1) Then
                Dim STR As String
                ' StrTextChng keeps the last text validated in the issue column.
                StrTextChng = ""
                STR = CStr(e.FormattedValue)
                StrTextChng = STR
                ' Len of a non-empty string converts to True. Empty text skips the list lookup and
                ' is just written back.
                If (CBool(Len(STR))) Then
                    ' New text is added to the column's choices before it is assigned to the cell.
                    ' An existing value is assigned directly.
                    If (CBool(Not ValueExists(GetcomboCol(DataGridViewComboBoxColumn1), STR))) Then
                        Dim item = AddNewIssueItemInCombo(GetcomboCol(DataGridViewComboBoxColumn1), STR)
                        dataGridView1.Item(1, e.RowIndex).Value = STR
                    Else
                        dataGridView1.Item(1, e.RowIndex).Value = STR
                    End If
                Else
                    dataGridView1.Item(1, e.RowIndex).Value = STR
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dataGridView1.CellEndEdit

        ' Finishing a checkbox edit re-enables auto-advance. Finishing any other cell disables it.
        If (e.ColumnIndex = 0) Then
            FLAG_SplChk = CBool(0)
        Else
            FLAG_SplChk = CBool(1)
        End If

    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dataGridView1.CellContentClick

        If (e.ColumnIndex = 0) Then
            FLAG_SplChk = CBool(0)
            ' Committing at once makes a checkbox click raise CellValueChanged immediately, rather
            ' than when the cell is left.
            dataGridView1.CommitEdit(DataGridViewDataErrorContexts.Commit)
        Else
            FLAG_SplChk = CBool(1)
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

    End Sub
End Class
