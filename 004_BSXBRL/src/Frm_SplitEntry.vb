' Lets the user split one tally amount into several lines, each with a reference, a DR or CR side
' and an amount, and saves them as adjustment transactions. A caller first passes the tally, year,
' side, target amount, dataset and tree nodes through SendOption, which must run before the form
' loads because the Load handler uses the sorter SendOption creates. The key, end-edit and
' selection handlers steer movement through the grid, CheckTotalAmt keeps a signed running balance
' against the target, and double-clicks fill in the remaining balance. Saving validates with
' checkAmt, then StoreSplitEntries rewrites the database rows and the child nodes under the tally
' node, rounding amounts through RoundClmAmount.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports App

Public Class Frm_SplitEntry
    ''' <summary>
    ''' Target amount the lines must balance to; SendOption replaces it with its Amt argument.
    ''' </summary>
    Dim DiffAmt As Double = 500.0
    Dim MyCon As OleDbConnection
    Dim cmd As OleDbCommand
    Dim MyDa As OleDbDataAdapter
    Dim oDs As DataSet
    ''' <summary>
    ''' Tally identifier: used in the delete and sp_update_tally calls, compared with CTL_TYPE in
    ''' checkAmt, and shown in the caption.
    ''' </summary>
    Dim TallyValue As String = ""
    Dim ItemName As String = ""
    ''' <summary>
    ''' Side of the tally. CheckTotalAmt compares it, ignoring case and spaces, with each row's
    ''' DR/CR cell to decide the sign of that row's amount.
    ''' </summary>
    Dim TallySide As String = ""
    ''' <summary>
    ''' Year taken from SendOption's yyyy; it filters the configuration and delete queries and is
    ''' stored as YEAR.
    ''' </summary>
    Dim ItemValue As Double = 0
    ''' <summary>
    ''' Cell whose edit just ended. SelectionChanged uses it to redirect the move that Enter causes,
    ''' then clears it.
    ''' </summary>
    Dim currentCell As DataGridViewCell
    ''' <summary>
    ''' Cell that a pick from the list view writes into; it must refer to a grid cell before the
    ''' list handlers run.
    ''' </summary>
    Dim NextCell As DataGridViewCell
    ''' <summary>
    ''' When True, SelectionChanged turns the grid's move down on Enter into a move across.
    ''' </summary>
    <DefaultValue(True)> Public Property OnEnterKeyMoveNext() As Boolean = True
    Dim ListItemParent As AdvancedDataGridView.TreeGridView
    Dim ListItemNode As AdvancedDataGridView.TreeGridNode
    Dim ltsvw As ShortListView
    ''' <summary>
    ''' Each trial node supplies the reference (column 1), side (column 5) and amount (column 4) of
    ''' a prefilled row.
    ''' </summary>
    Dim ArTrialNodes As ArrayList = New ArrayList
    Dim ArTaxNodes As ArrayList = New ArrayList
    Dim RemViewInt As New RemoteClass.RemoteServer
    ''' <summary>
    ''' When True, FormClosing refuses to close the form until a save has succeeded.
    ''' </summary>
    Dim WithCose As Boolean = False
    Dim Isusing_ListView As Boolean = False
    ''' <summary>
    ''' Set only after a successful save, so that FormClosing lets a protected form close.
    ''' </summary>
    Dim FormClosedItself As Boolean = False

    ''' <summary>
    ''' Rebuilds the grid with one row per trial node, copying the node's reference, side and amount
    ''' cells. Any existing rows are discarded first.
    ''' </summary>
    Private Sub AddDataRows()
        dgv_split.Rows.Clear()
        For J As Integer = 0 To ArTrialNodes.Count - 1
            Dim r As Integer = dgv_split.Rows.Add
            ' Rows.Add appends, so the last row is the one just added.
            Dim dgvRow As DataGridViewRow = dgv_split.Rows.Item(dgv_split.Rows.Count - 1)
            dgvRow.Cells(0).Value = CType(ArTrialNodes(J), AdvancedDataGridView.TreeGridNode).Cells(1).Value
            Dim idx As Integer = ArTaxNodes.Count
            dgvRow.Cells(1).Value = CType(ArTrialNodes(J), AdvancedDataGridView.TreeGridNode).Cells(5).Value
            dgvRow.Cells(2).Value = CType(ArTrialNodes(J), AdvancedDataGridView.TreeGridNode).Cells(4).Value
        Next
    End Sub

    ''' <summary>
    ''' Looks up the taxonomy row whose element_id is the node's first tag item. When that row has a
    ''' REF_ID, returns REF_LABEL, else REF_LINK, else empty; without a REF_ID, returns the parent
    ''' node's trimmed column 3 text. If no row matches, indexing the empty Select result throws,
    ''' the error is logged and Nothing is returned.
    ''' </summary>
    Private Function getId(ByVal row As AdvancedDataGridView.TreeGridNode) As String
        Try
            Dim r As DataRow = FormRegistry.TagTrialForm.dt_taxonomy.Select("element_id='" & CStr(row.Tag(0)) & "'")(0)
            If Trim(CStr(r.Item("REF_ID"))) <> "" Then
                If Trim(CStr(r.Item("REF_LABEL"))) <> "" Then
                    Return CStr(r.Item("REF_LABEL"))
                ElseIf Trim(CStr(r.Item("REF_LINK"))) <> "" Then
                    Return CStr(r.Item("REF_LINK"))
                Else
                    Return ""
                End If
            Else
                Return Trim(CStr(row.Parent.Cells(3).Value))
            End If
        Catch ex As Exception
            ErrorLogger.LogException(ex)
        End Try

    End Function
    ''' <summary>
    ''' Fills ListView1 recursively. With no argument it starts at the children of the first
    ''' top-level node of ListItemParent, otherwise at grp's children. Only nodes with a non-empty
    ''' background colour become items, but the children of every node are visited.
    ''' </summary>
    Private Sub UpdateExist(Optional ByVal grp As AdvancedDataGridView.TreeGridNode = Nothing)
        If grp IsNot Nothing Then
            For Each nde As AdvancedDataGridView.TreeGridNode In grp.Nodes
                If nde.DefaultCellStyle.BackColor <> Color.Empty Then
                    Dim li As ListViewItem = New ListViewItem(Trim(CStr(nde.Cells(3).Value)))
                    li.SubItems.Add(getId(nde))
                    ' Third column is the node's path (second tag item) with each "\name"
                    ' occurrence removed, e.g. "Root\Assets\Cash" with name "Cash" becomes
                    ' "Root\Assets".
                    li.SubItems.Add(Replace(CStr(nde.Tag(1)), CStr("\" & nde.Cells(3).Value), ""))
                    ' The item keeps its node, so a pick can copy it into NextCell.Tag.
                    li.Tag = nde
                    Dim ss As ListViewItem = ListView1.Items.Add(li)
                End If
                UpdateExist(nde)
            Next
        Else
            For Each nde As AdvancedDataGridView.TreeGridNode In ListItemParent.Nodes(0).Nodes
                If nde.DefaultCellStyle.BackColor <> Color.Empty Then
                    Dim li As ListViewItem = New ListViewItem(Trim(CStr(nde.Cells(3).Value)))
                    li.SubItems.Add(getId(nde))
                    li.SubItems.Add(Replace(CStr(nde.Tag(1)), CStr("\" & nde.Cells(3).Value), ""))
                    li.Tag = nde
                    Dim ss As ListViewItem = ListView1.Items.Add(li)
                End If
                UpdateExist(nde)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Remembers the edited cell so SelectionChanged can tell whether the next move came from
    ''' Enter.
    ''' </summary>
    Private Sub dgv_split_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_split.CellEndEdit

        currentCell = dgv_split.Item(e.ColumnIndex, e.RowIndex)
    End Sub

    ''' <summary>
    ''' Creates a new sorter and sets it to column 0, ascending, lower-case string comparison; both
    ''' branches end in that state. Then asks the list to sort. This is also where ltsvw comes into
    ''' existence for the Load handler.
    ''' </summary>
    Private Sub sortListview(ByVal lstView As ListView)
        ltsvw = New ShortListView
        If ltsvw.SortColumn = 0 Then
            If ltsvw.Order <> Windows.Forms.SortOrder.Ascending Then
                ltsvw.Order = Windows.Forms.SortOrder.Ascending
            End If
        Else
            ltsvw.SortColumn = 0
            If ltsvw.Order <> Windows.Forms.SortOrder.Ascending Then
                ltsvw.Order = Windows.Forms.SortOrder.Ascending
            End If
        End If
        ltsvw.SortDataType = ShortListView.ColumnDataType.LCString
        lstView.Sort()
    End Sub

    ''' <summary>
    ''' Must run before the form is shown. Stores all context in fields, clears the list, sets the
    ''' labels, and fills the grid from artrial or, when artrial is Nothing, adds one empty row.
    ''' </summary>
    Public Sub SendOption(ByVal nme As String, ByVal yyyy As Double, ByVal itmType As String, ByVal BalType As String, ByVal ds As DataSet, ByVal Amt As Double, ByVal trv As AdvancedDataGridView.TreeGridView, ByVal nd As AdvancedDataGridView.TreeGridNode, Optional ByVal artrial As ArrayList = Nothing, Optional ByVal artax As ArrayList = Nothing, Optional ByVal PrvntCose As Boolean = False)
        WithCose = PrvntCose
        oDs = ds
        ListItemNode = nd
        TallySide = BalType
        ItemValue = yyyy
        ItemName = itmType
        TallyValue = nme
        DiffAmt = Amt
        ListItemParent = trv
        ListView1.Items.Clear()
        Me.lbl_Name.Text = nme

        Me.lbl_Amount.Text = "Value of Transaction " & Amt.ToString()
        ' May be Nothing; checkAmt then rejects any reference listed in the control configuration.
        ArTrialNodes = artrial
        ArTaxNodes = artax

        If ArTrialNodes IsNot Nothing Then
            AddDataRows()
        Else
            Dim r As Integer = dgv_split.Rows.Add
        End If
        sortListview(ListView1)
        Me.StartPosition = FormStartPosition.CenterScreen

    End Sub
    ''' <summary>
    ''' Returns the parent node's value in the column named "Transaction Path", or an empty string
    ''' when the lookup throws.
    ''' </summary>
    Private Function gettrlid(ByVal row As AdvancedDataGridView.TreeGridNode) As String
        Try
            Dim coz As Integer = 0
            coz = CInt(ListItemParent.Columns("Transaction Path").Index)
            Return CStr(row.Parent.Cells(coz).Value)
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Climbs from the given node until its parent's column 3 equals that of the first top-level
    ''' node, then returns that node's "Transaction Path" value. Example: for a node three levels
    ''' below that top node, it steps up twice. Apart from a match, the only way out is an exception
    ''' during the climb, which is logged and gives an empty string.
    ''' </summary>
    Private Function gettrlids(ByVal row As AdvancedDataGridView.TreeGridNode) As String
        Dim coz As AdvancedDataGridView.TreeGridNode = row
        Dim ind As Integer = 0
        ind = CInt(ListItemParent.Columns("Transaction Path").Index)

        While True
            Try
                If coz.Parent.Cells(3).Value = ListItemParent.Nodes(0).Cells(3).Value Then
                    Return CStr(coz.Cells(ind).Value)
                Else
                    coz = coz.Parent
                End If
            Catch ex As Exception
                ErrorLogger.LogException(ex)
                Return ""
            End Try
        End While

    End Function
    ''' <summary>
    ''' The grid moves down one row on Enter. When that has just happened with no mouse button held,
    ''' this sends the cursor to the next column of the edited row, or from the last column to
    ''' column 0 of the new row. Example: after editing column 1 of row 2, Enter lands on (1,3) and
    ''' is sent to (2,2); after editing column 2 of row 2 in a three-column grid, it goes to (0,3).
    ''' </summary>
    Private Sub dgv_split_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgv_split.SelectionChanged

        If OnEnterKeyMoveNext Then
            If Control.MouseButtons = System.Windows.Forms.MouseButtons.None Then
                If currentCell IsNot Nothing Then
                    If dgv_split.CurrentCell IsNot Nothing Then
                        If dgv_split.CurrentCell.RowIndex = currentCell.RowIndex + 1 Then
                            If dgv_split.CurrentCell.ColumnIndex = currentCell.ColumnIndex Then
                                Dim trg As Integer
                                Dim ColIndx As Integer
                                If currentCell.ColumnIndex >= dgv_split.ColumnCount - 1 Then
                                    trg = 0
                                    ' ColIndx is passed as the row argument of Item below.
                                    ColIndx = dgv_split.CurrentCell.RowIndex
                                Else
                                    trg = currentCell.ColumnIndex + 1
                                    ColIndx = currentCell.RowIndex
                                End If
                                ' Setting CurrentCell raises this handler again. The nested call
                                ' fails either the row-plus-one test or the same-column test, so
                                ' it only clears currentCell.
                                dgv_split.CurrentCell = dgv_split.Item(trg, ColIndx)
                            End If
                        End If
                    End If
                End If
                ' Cleared after any keyboard-driven selection change, so a later unrelated move is
                ' not redirected.
                currentCell = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Signed sum of the amounts: rows whose side equals TallySide add, all others subtract, and
    ''' each amount is first rounded to two decimals. Example: with TallySide "DR", rows DR 300 and
    ''' CR 50 give 250. A row whose amount cannot be converted, such as an empty cell, throws; the
    ''' error is logged and the total of the rows before it is returned.
    ''' </summary>
    Private Function CheckTotalAmt() As Double
        Dim TotalLineAmt As Double = 0
        Try
            TotalLineAmt = 0
            For Each dgvr As DataGridViewRow In dgv_split.Rows
                If UCase(Trim(TallySide)) = UCase(Trim(CStr(dgvr.Cells(1).Value))) Then
                    TotalLineAmt += CDbl(CDbl(CStr(dgvr.Cells(2).Value)).ToString("0.00"))
                Else
                    TotalLineAmt -= CDbl(CDbl(CStr(dgvr.Cells(2).Value)).ToString("0.00"))
                End If

            Next
        Catch ex As Exception
            ErrorLogger.LogException(ex)
        End Try
        Return TotalLineAmt
    End Function

    ''' <summary>
    ''' Enter in the amount column of the last row adds a new row while the total, rounded to two
    ''' decimals, still differs from the target. Enter is then sent on as Tab and Backspace as
    ''' Shift+Tab, so both move between cells instead of doing their usual action.
    ''' </summary>
    Private Sub dgv_split_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgv_split.KeyDown
        If e.KeyCode = Keys.Enter Then
            If dgv_split.CurrentCell.ColumnIndex = 2 And dgv_split.CurrentCell.RowIndex = dgv_split.Rows.Count - 1 Then
                Dim dr As String = Val(DiffAmt).ToString("0.00")
                If dr <> Val(CheckTotalAmt()).ToString("0.00") Then
                    Dim r As Integer = dgv_split.Rows.Add
                End If
            End If
            e.Handled = True
            SendKeys.Send("{TAB}")
            Return
        End If
        If e.KeyCode = Keys.Back Then
            e.Handled = True
            SendKeys.Send("+{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Refuses the save when the signed total, compared as two-decimal text, differs from the
    ''' target; the answer to the prompt does not change that. Every row except the last must have a
    ''' reference. A reference listed in tbl_ControlConfiguration for this year must have a CTL_TYPE
    ''' equal to TallyValue, and when no trial nodes were passed, any listed reference is rejected.
    ''' </summary>
    Private Function checkAmt() As Boolean

        If Val(CheckTotalAmt()).ToString("0.00") <> Val(DiffAmt).ToString("0.00") Then
            Dim rsss As DialogResult = MessageBox.Show("Proceed?")
            Return False
        End If

        For Each dgvr As DataGridViewRow In dgv_split.Rows

            ' The last row is skipped, so a blank trailing row does not block saving.
            If dgvr.Index <> dgv_split.Rows.Count - 1 Then
                Dim s As String = Trim(CStr(dgvr.Cells(0).Value))
                If s = "" Then
                    Return False
                End If
                If oDs.Tables("tbl_ControlConfiguration").Select("CONTROL_ID = '" & s & "' AND YEAR = " & CStr(ItemValue)).Length > 0 Then
                    If ArTrialNodes Is Nothing OrElse Trim(UCase(CStr(oDs.Tables("tbl_ControlConfiguration").Select("CONTROL_ID = '" & s & "' AND YEAR = " & CStr(ItemValue))(0).Item("CTL_TYPE")))) <> Trim(UCase(TallyValue)) Then
                        dgvr.Cells(0).Selected = True
                        Dim rsss As DialogResult = MessageBox.Show("Entry should be of same type in this tally account.")
                        Return False
                    End If
                End If
            End If

        Next
        Return True
    End Function


    ''' <summary>
    ''' Only an empty cell is filled. In the amount column the remaining balance is entered, signed
    ''' for the row's side; in the side column the side is chosen by whether the lines already
    ''' exceed the target.
    ''' </summary>
    Private Sub dgv_split_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_split.CellDoubleClick
        If Trim(CStr(dgv_split.CurrentCell.Value)) = "" Then
            If e.ColumnIndex = 2 Then
                If Trim(CStr(dgv_split.CurrentRow.Cells(1).Value)) = "" Then
                    Return
                End If

                If Trim(UCase(CStr(dgv_split.CurrentRow.Cells(1).Value))) = UCase(Trim(TallySide)) Then
                    ' Example: target 500, TallySide DR and a DR row of 300 above give a DR row
                    ' 200.00 and a CR row -200.00. The empty amount cell stops CheckTotalAmt when
                    ' it is reached, so only rows before the first empty amount count.
                    dgv_split.CurrentCell.Value = Val(DiffAmt - CheckTotalAmt()).ToString("0.00")
                Else
                    dgv_split.CurrentCell.Value = Val(CheckTotalAmt() - DiffAmt).ToString("0.00")
                End If

            ElseIf e.ColumnIndex = 1 Then
                ' Example: with target 500 and lines totalling 600 under TallySide DR, the side is
                ' CR, which subtracts; at or below 500 it is DR. Any TallySide other than DR is
                ' handled as CR here.
                If CheckTotalAmt() > DiffAmt Then
                    If UCase(TallySide) = "DR" Then dgv_split.CurrentCell.Value = "CR" Else dgv_split.CurrentCell.Value = "DR"
                Else
                    If UCase(TallySide) = "DR" Then dgv_split.CurrentCell.Value = "DR" Else dgv_split.CurrentCell.Value = "CR"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes this tally's temporary transactions for the year, then inserts one "Adjustment" row
    ''' for each grid row that has a reference, rebuilding ListItemNode's children alongside, and
    ''' finally runs sp_update_tally. Database failures only show ConnectionStatus in a message box;
    ''' the method returns False only when an exception is raised.
    ''' </summary>
    Private Function StoreSplitEntries() As Boolean
        Try
            Dim taxTallys As ArrayList = New ArrayList
            Dim rcrdIndx As ArrayList = New ArrayList
            ' The parameters are filled for each row, and the whole command is serialised with
            ' SessionState.ArToByte for the remote insert. Their order matches the INSERT column
            ' list.
            cmd = New OleDbCommand("")
            Dim Tran_Ref As OleDbParameter = cmd.Parameters.Add("@TRAN_REF", OleDbType.VarWChar, 50)
            Dim TallyId As OleDbParameter = cmd.Parameters.Add("@TALLY_ID", OleDbType.VarWChar, 150)
            Dim pth As OleDbParameter = cmd.Parameters.Add("@TRAN_PATH", OleDbType.VarWChar, 150)
            Dim Tran_Side As OleDbParameter = cmd.Parameters.Add("@TRAN_SIDE", OleDbType.VarWChar, 50)
            Dim Tran_Type As OleDbParameter = cmd.Parameters.Add("@TRAN_TYPE", OleDbType.VarWChar, 50)
            Dim Tran_Amt As OleDbParameter = cmd.Parameters.Add("@TRAN_AMT", OleDbType.Numeric, 10)
            Dim Tran_Year As OleDbParameter = cmd.Parameters.Add("@YEAR", OleDbType.Numeric, 4)
            Dim Sno As OleDbParameter = cmd.Parameters.Add("@SNO", OleDbType.Numeric, 4)
            Dim refid As OleDbParameter = cmd.Parameters.Add("@REF_ID", OleDbType.VarWChar, 50)
            RemViewInt.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetCurrentUser(), 1)
            ' The message appears only when the call reports zero or fewer rows and
            ' ConnectionStatus is not blank. Quotes in the tally value are doubled.
            If Not (CInt(RemViewInt.ExecuteNonQueryNew(AppSettings.Connection, "DELETE FROM tld_temp_transactions WHERE TALLY_ID = '" & Replace(TallyValue, "'", "''") & "' AND YEAR = " & CStr(ItemValue), AppSettings.ConnectionStatus, Nothing)) > 0 Or Trim(AppSettings.ConnectionStatus) = "") Then
                Dim rsDelete As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If

            ' Old child nodes are dropped before the loop, so afterwards the node holds only the
            ' rows saved in this run.
            ListItemNode.Nodes.Clear()
            cmd.CommandText = "INSERT INTO tld_temp_transactions (TRAN_REF, TALLY_ID, TRAN_PATH, TRAN_SIDE, TRAN_TYPE, TRAN_AMT, YEAR, SNO, REF_ID) VALUES (@TRAN_REF, @TALLY_ID, @TRAN_PATH, @TRAN_SIDE, @TRAN_TYPE, @TRAN_AMT, @YEAR, @SNO, @REF_ID)"
            For Each dgvr As DataGridViewRow In dgv_split.Rows
                If Trim(CStr(dgvr.Cells(0).Value)) <> "" Then
                    cmd.Parameters("@TRAN_REF").Value = Trim(CStr(dgvr.Cells(0).Value))
                    cmd.Parameters("@TALLY_ID").Value = Trim(TallyValue)
                    cmd.Parameters("@TRAN_PATH").Value = "Adjustment"
                    ' Any side other than DR is stored as Credit.
                    cmd.Parameters("@TRAN_SIDE").Value = IIf(UCase(Trim(CStr(dgvr.Cells(1).Value))) = "DR", "Debit", "Credit")
                    cmd.Parameters("@TRAN_TYPE").Value = IIf(UCase(Trim(ItemName)) = "TAX", "Tax", "Trial")
                    ' The stored amount is rounded by the trial form's rounding level. The node
                    ' built below keeps the grid value unrounded.
                    cmd.Parameters("@TRAN_AMT").Value = CDbl(RoundClmAmount(CStr(dgvr.Cells(2).Value)))
                    cmd.Parameters("@YEAR").Value = CLng(Val(ItemValue))
                    ' SNO is -1 for every row saved here, and the same -1 goes into the node's
                    ' column 7.
                    cmd.Parameters("@SNO").Value = CLng(-1)
                    cmd.Parameters("@REF_ID").Value = Trim(CStr(dgvr.Cells(0).Value))

                    If Not (CInt(RemViewInt.ExecuteNonQueryNew(AppSettings.Connection, "INSERT INTO tld_temp_transactions (TRAN_REF, TALLY_ID, TRAN_PATH, TRAN_SIDE, TRAN_TYPE, TRAN_AMT, YEAR, SNO, REF_ID) VALUES (@TRAN_REF, @TALLY_ID, @TRAN_PATH, @TRAN_SIDE, @TRAN_TYPE, @TRAN_AMT, @YEAR, @SNO, @REF_ID)", AppSettings.ConnectionStatus, SessionState.ArToByte(cmd))) > 0 Or Trim(AppSettings.ConnectionStatus) = "") Then
                        Dim rsInsert As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                    Dim NdAdded As AdvancedDataGridView.TreeGridNode = ListItemNode.Nodes.Add
                    Dim NewNd As AdvancedDataGridView.TreeGridNode = ListItemNode.Nodes(ListItemNode.Nodes.Count - 1)
                    NewNd.Cells(1).Value = Trim(CStr(dgvr.Cells(0).Value))
                    NewNd.Cells(5).Value = Trim(CStr(dgvr.Cells(1).Value))
                    NewNd.Cells(4).Value = dgvr.Cells(2).Value
                    NewNd.Cells(3).Value = CStr(dgvr.Cells(0).Value)
                    NewNd.Cells(2).Value = ItemName
                    NewNd.Cells(6).Value = dgvr.Cells(1).Value
                    NewNd.Cells(7).Value = -1
                    NewNd.Cells(8).Value = dgvr.Cells(0).Value
                    NewNd.Cells(9).Value = CStr(dgvr.Cells(2).Value)
                    Dim indx As Integer = taxTallys.Add(NewNd)
                    ' The path map holds one entry per reference, so an existing key is removed
                    ' before the new node's full index path is added.
                    If FormRegistry.TagTrialForm.ht_TallyNodePath.ContainsKey(Trim(CStr(dgvr.Cells(0).Value))) Then
                        FormRegistry.TagTrialForm.ht_TallyNodePath.Remove(Trim(CStr(dgvr.Cells(0).Value)))
                    End If
                    FormRegistry.TagTrialForm.ht_TallyNodePath.Add(Trim(CStr(dgvr.Cells(0).Value)), FormRegistry.TagTrialForm.tgv_Tally.FullIndexPath(NewNd))
                    Dim RcrdIndi As Integer = rcrdIndx.Add(dgvr.Cells(0).Tag)
                    ' Renumbers Index and Level of all children after each add.
                    PopulateSubnodes(ListItemNode)
                End If
            Next

            If Not (CInt(RemViewInt.ExecuteNonQueryNew(AppSettings.Connection, "EXEC sp_update_tally '" & Replace(TallyValue, "'", "''") & "'", AppSettings.ConnectionStatus, SessionState.ArToByte(cmd))) > 0 Or Trim(AppSettings.ConnectionStatus) = "") Then
                Dim rsUpdate As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If
            Return True
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rounds half away from zero by splitting the text at ".": with lvl 0 to whole units, with any
    ''' other lvl to two decimals after scaling by 100. Examples: lvl 0 turns "12.5" into 13,
    ''' "-12.5" into -13 and "-12.3" into -12; lvl 3 turns "1.125" into 112.5, then 113, then
    ''' "1.13". The "." test reads text from CStr, so the current culture's decimal separator
    ''' decides which branch runs.
    ''' </summary>
    Private Function formNumbers(ByVal num As String, ByVal lvl As Integer) As String
        Dim trd As Double
        If lvl = 0 Then
            If num.Contains(".") Then
                If CDbl(num) >= 0 Then
                    ' The substring from the dot parses as a positive fraction even for negatives,
                    ' so a negative value steps one further from zero.
                    If CDbl(num.Substring(num.IndexOf("."))) >= 0.5 Then
                        trd = CDbl(num.Substring(0, num.IndexOf("."))) + 1.0
                        Return trd.ToString()
                    Else
                        trd = CDbl(num.Substring(0, num.IndexOf(".")))
                        Return trd.ToString()
                    End If

                Else
                    If CDbl(num.Substring(num.IndexOf("."))) >= 0.5 Then
                        trd = CDbl(num.Substring(0, num.IndexOf("."))) - 1.0
                        Return trd.ToString()
                    Else
                        trd = CDbl(num.Substring(0, num.IndexOf(".")))
                        Return trd.ToString()
                    End If
                End If

            Else
                trd = CDbl(num)
                Return trd.ToString()
            End If

        Else
            ' Scaling by 100 turns two-decimal rounding into whole-unit rounding of the scaled
            ' value.
            num = CStr(CDbl(num) * 100.0)
            If num.Contains(".") Then
                If CDbl(num) >= 0 Then

                    If CDbl(num.Substring(num.IndexOf("."))) >= 0.5 Then
                        trd = (CDbl(num.Substring(0, num.IndexOf("."))) + 1.0) / 100.0
                        Return trd.ToString("0.00")
                    Else
                        trd = CDbl(num.Substring(0, num.IndexOf("."))) / 100.0
                        Return trd.ToString("0.00")
                    End If
                Else

                    If CDbl(num.Substring(num.IndexOf("."))) >= 0.5 Then
                        trd = (CDbl(num.Substring(0, num.IndexOf("."))) - 1.0) / 100.0
                        Return trd.ToString("0.00")
                    Else
                        trd = CDbl(num.Substring(0, num.IndexOf("."))) / 100.0
                        Return trd.ToString("0.00")
                    End If

                End If

            Else
                ' Text with no "." is a whole number after scaling, so it only needs dividing back
                ' and formatting.
                trd = CDbl(num) / 100.0
                Dim s1 As String = trd.ToString()
                trd = CDbl(num) / 100.0
                Return trd.ToString("0.00")
            End If

        End If


    End Function
    ''' <summary>
    ''' Reads the rounding level from the trial form. Level 0 rounds to whole units; level k from 1
    ''' to 7 multiplies the amount by 10^k before two-decimal rounding, e.g. level 2 turns "3.5"
    ''' into "350.00". Any other index, such as -1 when nothing is selected, matches no case and
    ''' returns Nothing.
    ''' </summary>
    Private Function RoundClmAmount(ByVal Ro As String) As String

        Select Case FormRegistry.TagTrialForm.cmb_LvlOfRounding.SelectedIndex
            Case 0
                Return Me.formNumbers(Ro, 0)
            Case 1
                Return Me.formNumbers((CDbl(Ro) * 10.0).ToString(), 1)
            Case 2
                Return Me.formNumbers((CDbl(Ro) * 100.0).ToString(), 2)
            Case 3
                Return Me.formNumbers((CDbl(Ro) * 1000.0).ToString(), 3)
            Case 4
                Return Me.formNumbers((CDbl(Ro) * 10000.0).ToString(), 4)
            Case 5
                Return Me.formNumbers((CDbl(Ro) * 100000.0).ToString(), 5)
            Case 6
                Return Me.formNumbers((CDbl(Ro) * 1000000.0).ToString(), 6)
            Case 7
                Return Me.formNumbers((CDbl(Ro) * 10000000.0).ToString(), 7)
        End Select

    End Function
    ''' <summary>
    ''' Numbers grp's children 0, 1, 2… in order and sets each one's Level to one below grp's.
    ''' </summary>
    Private Sub PopulateSubnodes(ByVal grp As AdvancedDataGridView.TreeGridNode)
        Dim nx As ArrayList = New ArrayList
        Dim currrndex As Integer = 0
        For Each nd As AdvancedDataGridView.TreeGridNode In grp.Nodes
            nd.Index = currrndex
            nd.Level = grp.Level + 1
            currrndex += 1
        Next

    End Sub
    ''' <summary>
    ''' Validation runs first. Only a successful store sets FormClosedItself, which lets a protected
    ''' form close.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        If checkAmt() Then
            If StoreSplitEntries() Then
                FormClosedItself = True
                Dim rsss As DialogResult = MessageBox.Show("Transaction Added")
                Me.Close()
            End If

        End If

    End Sub
    Private Sub ChangeEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles txt_displayname.Invalidated

    End Sub

    ''' <summary>
    ''' Shared by the list and the search box. Enter with an item selected writes its text into the
    ''' box and into NextCell, puts its node in NextCell.Tag, hides the picker and returns focus to
    ''' the grid. Escape hides the picker and leaves NextCell's value and tag as they were.
    ''' </summary>
    Private Sub ListView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyDown, txt_displayname.KeyDown
        If e.KeyCode = Keys.Enter Then
            If ListView1.SelectedItems.Count > 0 Then
                txt_displayname.Text = ListView1.SelectedItems.Item(0).Text
                NextCell.Value = txt_displayname.Text
                NextCell.Tag = ListView1.SelectedItems.Item(0).Tag

                GroupBox1.Visible = False
                ' Isusing_ListView is True only while focus returns to the grid.
                Isusing_ListView = True
                Dim b As Boolean = ControlFocuser.Focus(dgv_split)
                Isusing_ListView = False
                Return
            End If

        ElseIf e.KeyCode = Keys.Escape Then
            NextCell.Value = NextCell.Value
            NextCell.Tag = NextCell.Tag
            GroupBox1.Visible = False
            Isusing_ListView = True
            Dim b As Boolean = ControlFocuser.Focus(dgv_split)
            Isusing_ListView = False
        End If

    End Sub

    ''' <summary>
    ''' Each text change runs the box's SearchName on the new text; errors are logged, not shown.
    ''' </summary>
    Private Sub txt_displayname_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_displayname.TextChanged

        Try
            Dim m As Boolean = txt_displayname.SearchName(txt_displayname.Text)
        Catch ex As Exception
            ErrorLogger.LogException(ex)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' With WithCose set and no successful save, every close attempt shows a prompt and is
    ''' cancelled whatever the answer. Otherwise the form is disposed here.
    ''' </summary>
    Private Sub Frm_SplitEntry_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        If WithCose = True Then
            If FormClosedItself = False Then
                Dim tyu As DialogResult = MessageBox.Show("Close without saving?")
                e.Cancel = True
            Else

                Me.Dispose(True)

            End If
        Else
            Me.Dispose(True)
        End If
    End Sub

    ''' <summary>
    ''' ltsvw must already exist, which SendOption ensures through sortListview; showing the form
    ''' before SendOption makes this line throw.
    ''' </summary>
    Private Sub Frm_SplitEntry_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ltsvw.SortColumn = 0
        ListView1.Sorting = Windows.Forms.SortOrder.Ascending
        ListView1.Sort()
        FormCaption1.CaptionLabel.Text = "Split Tally For " + TallyValue
    End Sub

    ''' <summary>
    ''' Runs on Click. Picking an item copies its text and node into NextCell without touching the
    ''' search box, then hides the picker and refocuses the grid.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ListView1.Click
        If ListView1.SelectedItems.Count > 0 Then

            NextCell.Value = ListView1.SelectedItems.Item(0).Text
            NextCell.Tag = ListView1.SelectedItems.Item(0).Tag

            GroupBox1.Visible = False
            Isusing_ListView = True
            Dim b As Boolean = ControlFocuser.Focus(dgv_split)
            Isusing_ListView = False

        End If
    End Sub

End Class
