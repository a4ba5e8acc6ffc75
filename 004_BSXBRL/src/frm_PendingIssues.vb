' Shows the pending issues stored for one option in a grid and writes their statuses back. The
' caller passes the option name through SendOption before the form loads. Form_Load then opens the
' remote connection, fetches the pending-issue DataSet once into DsTemp, fills the particulars
' drop-down and lays out one grid row per stored issue. Column 0 holds True or False, column 1 the
' particular, and column 2 a status text that the cell-enter handler recomputes from the other
' two. The grid handlers share mvarCanInitiateEvent to decide whether entering a cell moves the
' cursor onward, and saving first clears the option's statuses, then writes each row's status.
Imports System.Data.OleDb
Imports Ionic.Zip
Imports Brasatia.CGST.DALC
Imports App

Public Class frm_PendingIssues

    ''' <summary>
    ''' Row last pressed with the mouse. It starts at 24, so the first press on any other row counts
    ''' as a row change in grd_MouseDown.
    ''' </summary>
    Private mvarSelectedRow As Integer = 24
    Private mvarSelectedColumn As Integer = 1
    Private mvarTitle As String
    ''' <summary>
    ''' Normal selection back colour, captured at the end of Form_Load. Handlers paint the selection
    ''' white while they move the cursor, then put this colour back.
    ''' </summary>
    Private mvarForeColor As Color = Nothing
    ''' <summary>
    ''' When False, entering column 0 or 1 moves the cursor onward automatically. Up/Right keys,
    ''' validating column 1, ending an edit outside column 0 and clicking column 0 set it True.
    ''' Other clicks and ending a column 0 edit set it False.
    ''' </summary>
    Private mvarCanInitiateEvent As Boolean = False
    Private mvarOption_Name As String = ""
    Private RemObjServer As RemoteClass.RemoteServer = New RemoteClass.RemoteServer
    ''' <summary>
    ''' Loaded once in Form_Load and read by every lookup below, so none of them may run before the
    ''' form has loaded.
    ''' </summary>
    Private DsTemp As DataSet
    Private Stmt_Name As String = ""

    ''' <summary>
    ''' Must be called before the form loads, because the Load-time filters read mvarOption_Name. If
    ''' it is not called, they match an empty name.
    ''' </summary>
    Public Sub SendOption(ByVal mdl_NAme As String)
        mvarOption_Name = mdl_NAme
        WebCaptionForm1.CaptionLabel.Text = "Pending Issues of " + mdl_NAme
    End Sub

    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.btn_Close_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Adds a spare first row. Set_Issue_Option_Grid_Header then adds one row per stored issue
        ' and fills from index 0, so the last row keeps the placeholder. With three issues, rows 0
        ' to 2 are filled and row 3 is left blank.
        Dim lRow As Integer = grd_Issue.Rows.Add(1)
        RemObjServer.InitialiseConn(Connection, ConnectionString + SourcePath, Application.StartupPath, gv_Com_TimeOut)
        DsTemp = RemObjServer.GetPendingDataSet(Connection, ConnectionStatus)
        Me.Set_Pending_Issues()
        ' ---------------------
        Me.Set_Issue_Option_Grid_Header()
        mvarForeColor = grd_Issue.DefaultCellStyle.SelectionBackColor
    End Sub

    Private Sub Set_Pending_Issues()
        Try
            Dim I As Integer
            ' The placeholder goes in first, so it is always the first item even when the lookup
            ' finds nothing. Any failure leaves the list as far as it got.
            Clm_Particulars.Items.Clear()
            I = Clm_Particulars.Items.Add(Str_Select_Value)
            ' Picks this option's rows, sorted by statement description, so the drop-down lists
            ' them in that order.
            Dim DRow() As Data.DataRow = DsTemp.Tables(tn_Pending_Issue).Select(cn_table_ID + " = '" + ToText(mvarOption_Name) + "'", cn_Accounting_Statement_Desc)
            Dim DR As Data.DataRow
            For Each DR In DRow
                Dim IRow As Integer = Clm_Particulars.Items.Add(CStr(DR.Item(cn_Description)))
            Next
        Catch ex As Exception
        End Try

    End Sub

    Private Sub grd_IssueCellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd_Issue.CellValueChanged
    End Sub

    Private Sub grd_IssueKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grd_Issue.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Enter in column 0 moves to column 0 of the row above, unless this is the top
                ' row. In any other column, Enter moves one column left.
                If grd_Issue.CurrentCell.ColumnIndex = 0 Then
                    If Not grd_Issue.CurrentCell.RowIndex = 0 Then
                        grd_Issue.CurrentCell = grd_Issue.Rows(grd_Issue.CurrentCell.RowIndex - 1).Cells(0)
                    End If
                Else
                    grd_Issue.CurrentCell = grd_Issue.Rows(grd_Issue.CurrentCell.RowIndex).Cells(grd_Issue.CurrentCell.ColumnIndex - 1)
                End If
            ElseIf e.KeyCode = Keys.Down Then
                ' From either of the last two columns, Down jumps to column 0 of the next row.
                ' Handled is set so the grid does not also move the cursor down; on the last row
                ' nothing happens.
                If grd_Issue.CurrentCell.ColumnIndex = grd_Issue.ColumnCount - 1 OrElse grd_Issue.CurrentCell.ColumnIndex = grd_Issue.ColumnCount - 2 Then
                    If Not grd_Issue.CurrentCell.RowIndex = Me.grd_Issue.RowCount - 1 Then
                        grd_Issue.CurrentCell = grd_Issue.Rows(grd_Issue.CurrentCell.RowIndex + 1).Cells(0)
                        e.Handled = True
                    End If
                Else
                    grd_Issue.CurrentCell = grd_Issue.Rows(grd_Issue.CurrentCell.RowIndex).Cells(grd_Issue.CurrentCell.ColumnIndex + 1)
                    Debug.Print("KeyDown")
                End If

            ElseIf e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Right Then
                ' Blocks the automatic onward move in grd_IssueCellEnter for the cell reached by
                ' this key.
                mvarCanInitiateEvent = True
            ElseIf e.KeyCode = Keys.Left Then
                ' Only when a row exists below, the cursor is moved down and straight back to the
                ' same column. This raises CellEnter again for the current cell. The selection is
                ' painted white during the move and restored afterwards.
                If grd_Issue.CurrentCell.RowIndex + 1 <= grd_Issue.Rows.Count - 1 Then
                    grd_Issue.DefaultCellStyle.SelectionBackColor = Color.White
                    grd_Issue.CurrentCell = grd_Issue.Rows(grd_Issue.CurrentCell.RowIndex + 1).Cells(grd_Issue.CurrentCell.ColumnIndex)
                    grd_Issue.CurrentCell = grd_Issue.Rows(grd_Issue.CurrentCell.RowIndex - 1).Cells(grd_Issue.CurrentCell.ColumnIndex)
                    grd_Issue.DefaultCellStyle.SelectionBackColor = mvarForeColor
                End If
            End If

        Catch Ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Recomputes the status in column 2 each time column 0 or 1 is entered. Unless
    ''' mvarCanInitiateEvent is set, it then moves the cursor onward and starts Timer1 to restore
    ''' the selection colour.
    ''' </summary>
    Private Sub grd_IssueCellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd_Issue.CellEnter
        ' ---------------------
        Try
            Dim iDataRow As Integer = grd_Issue.CurrentCell.RowIndex
            Dim lCol As Integer = grd_Issue.CurrentCell.ColumnIndex
            If lCol = 0 Then
                ' For an unticked row (value "False") the status is str_Issue_Raised. For a ticked
                ' row it is str_Ignore only when a real particular is chosen and column 2 already
                ' has text; otherwise it is cleared. Example: ticked, particular chosen, column 2
                ' non-empty gives str_Ignore.
                If Me.grd_Issue.Rows(iDataRow).Cells(lCol).Value IsNot Nothing Then
                    If CStr(Me.grd_Issue.Rows(iDataRow).Cells(0).Value) = "False" Then
                        '---- Particulars grid ------
                        Me.grd_Issue.Rows(iDataRow).Cells(2).Value = str_Issue_Raised
                    Else
                        If Me.grd_Issue.Rows(iDataRow).Cells(lCol + 1).Value IsNot Nothing Then
                            If CStr(Me.grd_Issue.Rows(iDataRow).Cells(lCol + 1).Value) <> Str_Select_Value Then
                                If Len(CStr(Me.grd_Issue.Rows(iDataRow).Cells(lCol + 2).Value)) <> 0 Then
                                    Me.grd_Issue.Rows(iDataRow).Cells(2).Value = str_Ignore
                                Else
                                    Me.grd_Issue.Rows(iDataRow).Cells(2).Value = ""
                                End If
                            Else
                                Me.grd_Issue.Rows(iDataRow).Cells(2).Value = ""
                            End If
                        Else
                            Me.grd_Issue.Rows(iDataRow).Cells(2).Value = ""
                        End If
                    End If
                Else
                    ' With no tick value at all, any chosen particular other than the placeholder
                    ' gives str_Ignore.
                    If Me.grd_Issue.Rows(iDataRow).Cells(lCol + 1).Value IsNot Nothing Then

                        If Len(CStr(Me.grd_Issue.Rows(iDataRow).Cells(lCol + 1).Value)) <> 0 AndAlso CStr(Me.grd_Issue.Rows(iDataRow).Cells(lCol + 1).Value) <> Str_Select_Value Then
                            Me.grd_Issue.Rows(iDataRow).Cells(2).Value = str_Ignore
                        Else
                            Me.grd_Issue.Rows(iDataRow).Cells(2).Value = ""
                        End If
                    Else
                        Me.grd_Issue.Rows(iDataRow).Cells(2).Value = ""
                    End If
                End If
                If mvarCanInitiateEvent = False Then
                    Me.grd_Issue.DefaultCellStyle.SelectionBackColor = Color.White
                    ' Moves from the tick box to the particular cell on the same row.
                    Me.grd_Issue.CurrentCell = grd_Issue.Rows(iDataRow).Cells(lCol + 1)
                    Timer1.Start()
                End If

            ElseIf lCol = 1 Then
                ' Same rules as column 0. In the no-tick-value case, though, str_Ignore also needs
                ' column 2 to already have text.
                If Me.grd_Issue.Rows(iDataRow).Cells(0).Value IsNot Nothing Then
                    If CStr(Me.grd_Issue.Rows(iDataRow).Cells(0).Value) = "False" Then
                        Me.grd_Issue.Rows(iDataRow).Cells(2).Value = str_Issue_Raised
                    Else
                        If Me.grd_Issue.Rows(iDataRow).Cells(1).Value IsNot Nothing Then
                            If CStr(Me.grd_Issue.Rows(iDataRow).Cells(1).Value) <> Str_Select_Value Then
                                If Len(CStr(Me.grd_Issue.Rows(iDataRow).Cells(2).Value)) <> 0 Then
                                    Me.grd_Issue.Rows(iDataRow).Cells(2).Value = str_Ignore
                                Else
                                    Me.grd_Issue.Rows(iDataRow).Cells(2).Value = ""
                                End If
                            Else
                                Me.grd_Issue.Rows(iDataRow).Cells(2).Value = ""
                            End If
                        Else
                            Me.grd_Issue.Rows(iDataRow).Cells(2).Value = ""
                        End If
                    End If
                Else
                    If Me.grd_Issue.Rows(iDataRow).Cells(1).Value IsNot Nothing Then

                        If CStr(Me.grd_Issue.Rows(iDataRow).Cells(1).Value) <> Str_Select_Value Then
                            If Len(CStr(Me.grd_Issue.Rows(iDataRow).Cells(2).Value)) <> 0 Then
                                Me.grd_Issue.Rows(iDataRow).Cells(2).Value = str_Ignore
                            Else
                                Me.grd_Issue.Rows(iDataRow).Cells(2).Value = ""
                            End If
                        Else
                            Me.grd_Issue.Rows(iDataRow).Cells(2).Value = ""
                        End If
                    Else
                        Me.grd_Issue.Rows(iDataRow).Cells(2).Value = ""
                    End If
                End If
                If mvarCanInitiateEvent = False Then
                    Me.grd_Issue.DefaultCellStyle.SelectionBackColor = Color.White
                    ' Moves down to the particular cell of the next row. On the last row this
                    ' index is out of range, and the catch handles it.
                    Me.grd_Issue.CurrentCell = Me.grd_Issue.Rows(iDataRow + 1).Cells(1)
                    Timer1.Start()
                End If
            End If
        Catch ex As Exception
            ' If any step throws, the pending edit is committed so the cell does not stay in edit
            ' mode.
            Dim lEdit As Boolean = grd_Issue.EndEdit(DataGridViewDataErrorContexts.Commit)
        End Try

    End Sub

    Private Sub grd_IssueEditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grd_Issue.EditingControlShowing
        ' ---------------------
        Try
            ' Only the particulars combo is styled. DropDownList means the user can only pick
            ' listed items.
            If grd_Issue.CurrentCellAddress.X = Clm_Particulars.Index Then

                Dim DCombo As ComboBox = TryCast(e.Control, ComboBox)
                If DCombo IsNot Nothing Then
                    DCombo.DropDownStyle = ComboBoxStyle.DropDownList
                    e.Control.BackColor = Color.Black
                    e.Control.ForeColor = Color.White
                End If

            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Handles CellClick despite the name. A click on the tick box column sets mvarCanInitiateEvent
    ''' True, and a click anywhere else sets it False.
    ''' </summary>
    Private Sub grd_IssueColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd_Issue.CellClick
        ' ---------------------
        If e.ColumnIndex = 0 Then
            mvarCanInitiateEvent = True
        Else
            mvarCanInitiateEvent = False
        End If
    End Sub

    Private Sub grd_IssueCellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles grd_Issue.CellValidating
        ' ---------------------
        Try

            ' Only column 1 is validated. It also sets mvarCanInitiateEvent, so the next cell
            ' entry does not move the cursor on.
            If e.ColumnIndex = 1 Then

                mvarCanInitiateEvent = True
                mvarTitle = Trim(CStr(e.FormattedValue))

                If Len(Trim(mvarTitle)) <> 0 Then
                    ' A combo cell's value must be one of its items. New text other than the
                    ' placeholder is therefore added to Clm_Particulars before being stored.
                    If Not Clm_Particulars.Items.Contains(mvarTitle) AndAlso mvarTitle <> Str_Select_Value Then
                        Dim mIndex As Integer = Clm_Particulars.Items.Add(mvarTitle)
                        Me.grd_Issue.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = mvarTitle
                    Else
                        Me.grd_Issue.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = mvarTitle
                    End If
                Else
                    Me.grd_Issue.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = mvarTitle
                End If

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub grd_IssueCellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd_Issue.CellEndEdit
        ' ---------------------
        If e.ColumnIndex = 0 Then
            mvarCanInitiateEvent = False
            ' Commits the tick box edit at once, so column 0 holds the new True/False before
            ' CellEnter reads it.
            Dim lEdit As Boolean = Me.grd_Issue.EndEdit(DataGridViewDataErrorContexts.Commit)
        Else
            mvarCanInitiateEvent = True
        End If

    End Sub

    Private Sub grd_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grd_Issue.CellMouseDown
        ' ---------------------
        Try
            ' On a press in a different row from the last one, the clicked column of the current
            ' row is made editable.
            If mvarSelectedRow <> e.RowIndex Then
                grd_Issue.CurrentRow.Cells(e.ColumnIndex).ReadOnly = False
            End If
            mvarSelectedRow = e.RowIndex
            mvarSelectedColumn = e.ColumnIndex
            Me.grd_Issue.DefaultCellStyle.SelectionBackColor = mvarForeColor
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' One-shot timer started by grd_IssueCellEnter. It puts the saved selection colour back after
    ''' an automatic move, then stops itself.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' ---------------------
        Me.grd_Issue.DefaultCellStyle.SelectionBackColor = mvarForeColor

        Timer1.Stop()
    End Sub

#Region "Function "

#Region "Saving"

    ''' <summary>
    ''' Clears STATUS for every stored row of this option, then writes column 2 back for each grid
    ''' row whose particular does not contain "select" in any letter case. The form closes only if
    ''' every update succeeded.
    ''' </summary>
    Private Sub Save_Pending_Issues()
        Try


            Dim overWrite As Boolean = True
            ' Single quotes in the option name are doubled so they fit inside the SQL literal.
            Dim strCommand As String = "Update " + TBL_PENDING_ISSUE + " set STATUS = '' where " + cn_nofield + " = '" + ToStr(Trim(mvarOption_Name).Replace("'", "''")) + "'"

            Dim iInserted As Integer
            RemObjServer.InitialiseConn(Connection, ConnectionString + SourcePath, Application.StartupPath, gv_Com_TimeOut)
            iInserted = CInt(RemObjServer.ExecuteNonQueryNew(Connection, strCommand, ConnectionStatus))

            ' Per-row updates run only when the clearing update left ConnectionStatus empty.
            If Trim(ConnectionStatus) = "" Then

                Dim DCom As OleDbCommand = New OleDbCommand
                Dim DPar, DPar1, DPar2 As OleDbParameter

                ' OleDb matches ? markers by position, so the parameters must be added in the same
                ' order as the markers in strCommand. The initial values are replaced on every
                ' row.
                DPar = DCom.Parameters.AddWithValue("status", "")
                DPar1 = DCom.Parameters.AddWithValue("No_Of_Table", 31)
                DPar2 = DCom.Parameters.AddWithValue("Desc", "")

                strCommand = "Update " + TBL_PENDING_ISSUE + " set STATUS = ? where " + cn_nofield + " = ? and " + cn_Accounting_Statement_Desc + "= ?"

                Dim mRow As DataGridViewRow
                For Each mRow In grd_Issue.Rows
                    If Not LCase(CStr(mRow.Cells(1).Value)).Contains("select") Then
                        '------------------- Set Column  Value ---------------------------
                        DCom.Parameters("status").Value = Clean(mRow.Cells(2).Value)
                        DCom.Parameters("No_Of_Table").Value = ToStr(Trim(mvarOption_Name))
                        DCom.Parameters("Desc").Value = Clean(mRow.Cells(1).Value)
                        ' The parameter values travel to the remote server through
                        ' Get_Byte_Code_OF_STRING along with the command text.
                        iInserted = CInt(RemObjServer.ExecuteNonQueryNew(Connection, strCommand, ConnectionStatus, Get_Byte_Code_OF_STRING(DCom)))
                        ' A row counts as saved only if ConnectionStatus is empty and at least one
                        ' row was updated. A failure shows a message but does not stop the
                        ' remaining rows.
                        If Not (Trim(ConnectionStatus) = "" And iInserted <> 0) Then
                            overWrite = False
                            Dim aa As DialogResult = MessageBox.Show("Error in Saving Of Basic configuration!->" + ConnectionStatus)
                        End If
                    End If


                Next
            Else
                overWrite = False
                Dim aa As DialogResult = MessageBox.Show("Error in Saving Basic configuration!->" + ConnectionStatus)
            End If
            ' Stays open after any failure so the user can retry.
            If overWrite Then
                Me.Close()
            End If
        Catch ex As Exception
            Dim aa As DialogResult = MessageBox.Show("Error in Saving Basic configuration!->" + ex.Message)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Reads Number_Of_Rows from the first pending-issue row whose ID is ENTRY_SHEET, then
    ''' Else_IF_With_Space, then Ptr, for this option. No match, non-numeric text or any error gives
    ''' 0.
    ''' </summary>
    Private Function Getchild_count(ByVal Ptr As String) As Integer
        Try
            Dim DR() As Data.DataRow
            DR = DsTemp.Tables(tn_Pending_Issue).Select(cn_table_ID + " = '" + ENTRY_SHEET + Else_IF_With_Space + ToStr(Ptr) + "' And " + cn_nofield + " = '" + mvarOption_Name + "'")
            If DR.Length > 0 Then
                Return CInt(Val(Clean(DR(0).Item(cn_Number_Of_Rows))))
            End If

        Catch ex As Exception
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Same lookup in the TN_Re_P_L_Stmt_SE table, matched on Ptr alone. It returns 0 when nothing
    ''' is found or the read fails.
    ''' </summary>
    Private Function Get_SBSE_count(ByVal Ptr As String) As Integer
        Try
            Dim DR() As Data.DataRow
            DR = DsTemp.Tables(TN_Re_P_L_Stmt_SE).Select(cn_table_ID + " = '" + ToStr(Ptr) + "'")
            If DR.Length > 0 Then
                Return CInt(Val(Clean(DR(0).Item(cn_Number_Of_Rows))))
            End If
        Catch ex As Exception
        End Try
        Return 0
    End Function

#End Region

#Region "FP_Issues"

    Private Function Get_Statement_Name(ByVal iRowIndex As Integer) As String
        Try
            Dim DrSelect() As Data.DataRow
            ' The ID is compared without quotes, so it is matched as a number. It returns the
            ' first match's description, or "" when there is none or the lookup fails.
            DrSelect = DsTemp.Tables(tn_Pending_Issue).Select(cn_table_ID + " = " + iRowIndex.ToString)
            If DrSelect.Length > 0 Then
                Return Clean(DrSelect(0).Item(cn_Description))
            End If

        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Adds one grid row per stored issue of this option, ordered by upload code. It then sets each
    ''' row's tick, status and particular from the stored values. Because nothing is caught here, an
    ''' error ends Form_Load at this point.
    ''' </summary>
    Private Sub Set_Issue_Option_Grid_Header()
        Dim liRowIndex As Integer = 0
        Dim DrSelect() As Data.DataRow
        DrSelect = DsTemp.Tables(TBL_PENDING_ISSUE).Select(cn_table_ID & " = '" & OPTION_SHEET & ToText(mvarOption_Name) & "'", cn_Upload_Code)

        If DrSelect.Length >= 1 Then
            Dim I As Integer = grd_Issue.Rows.Add(DrSelect.Length)
        End If

        For Each DR As DataGridViewRow In grd_Issue.Rows
            ' Every row starts on the placeholder, including the spare row that gets no stored
            ' issue.
            DR.Cells(1).Value = Str_Select_Value
        Next
        For Each DR As Data.DataRow In DrSelect
            ' A stored status equal to Issue_Resolved is shown ticked with str_Ignore. Any other
            ' value is shown unticked with str_Issue_Raised.
            If Val(Clean(DR.Item(cn_Status))) = Issue_Resolved Then
                grd_Issue.Rows(liRowIndex).Cells(0).Value = True
                grd_Issue.Rows(liRowIndex).Cells(2).Value = str_Ignore
            Else
                grd_Issue.Rows(liRowIndex).Cells(0).Value = False
                grd_Issue.Rows(liRowIndex).Cells(2).Value = str_Issue_Raised
            End If
            ' The description is added to the combo first when it is missing, because the cell
            ' value must be one of the combo's items.
            If Not Clm_Particulars.Items.Contains(Clean(DR.Item(cn_Description))) Then
                Dim ICombo As Integer = Clm_Particulars.Items.Add(Clean(DR.Item(cn_Description)))
            End If
            grd_Issue.Rows(liRowIndex).Cells(1).Value = Clean(DR.Item(cn_Description))
            liRowIndex += 1
        Next
    End Sub

#End Region

#Region "Close"
    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()

    End Sub

#End Region

#Region "Save"
    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        Call Save_Pending_Issues()
    End Sub

#End Region



End Class
