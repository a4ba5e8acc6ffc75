''' <summary>
''' Shows account debit, credit and net balance totals up to a numeric cutoff date, and lets the
''' user drill into the ledger lines behind a row, open a multi-voucher form, or delete a voucher.
''' The caller sets the cutoff through SendOption1, and then the Load handler fills Lst_vouchers
''' with one summary row per control account. Enter or a double-click runs the parameterless
''' btn_close_Click, which either replaces the list with voucher lines or opens Frm_MultiVoucher,
''' while Escape rebuilds the summary. Ctrl+D deletes the selected voucher, records the affected
''' accounts in SettingsMap and recomputes the opening row in tbl_cashbank. Every query goes through
''' the shared RemoteServer pp, which is re-initialised before use, and most exceptions are caught
''' and ignored.
''' </summary>
Public Class FrmVoucherDetails

    ''' <summary>
    ''' Cutoff date held as a number and concatenated straight into every SQL filter, as
    ''' voucher_date &lt;= yyyy or voucher_date &gt; yyyy. It stays 0 until SendOption1 runs.
    ''' </summary>
    Dim yyyy As Double = 0
    Dim cbno As Integer = 0
    ''' <summary>
    ''' Code taken from the selected row's second column on drill-down. LoadBalanceSheetAccounts
    ''' uses it to reselect a row by item key, and refresdateonEsc uses it as the Branch_code
    ''' filter.
    ''' </summary>
    Dim acc_code As String = ""
    ''' <summary>
    ''' Shared remote data-access object. Each method calls InitialiseConn on it with the global
    ''' connection settings before it queries.
    ''' </summary>
    Dim pp As New RemoteClass.RemoteServer
    ''' <summary>
    ''' Must be called before the form is shown, because the Load handler already queries with yyyy.
    ''' Without this call the cutoff is 0.
    ''' </summary>
    Sub SendOption1(ByVal yyyy As Double)

        Me.yyyy = yyyy

    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal, so ab'c becomes
    ''' ab''c. Convert.ToString turns Nothing or DBNull into an empty string.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Enter acts like a double-click on the selected row, and Escape rebuilds the account summary.
    ''' Any exception in either path is ignored.
    ''' </summary>
    Private Sub FrmVoucherDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' The drill-down reads SelectedItems(0), so with nothing selected the user is
                ' asked to pick an entry instead.
                If Lst_vouchers.SelectedItems.Count = 0 Then
                    Dim msg As MsgBoxResult
                    msg = MsgBox("No Entry Found, Please add entry to Continue", MsgBoxStyle.Information)
                    Exit Sub
                End If
                btn_close_Click()
            End If

            If e.KeyCode = Keys.Escape Then
                ' Goes back from the voucher-line view to the summary. acc_code is still set, so
                ' the row keyed by it is selected again if it exists.
                LoadBalanceSheetAccounts()
            End If
        Catch ex As Exception
        End Try


    End Sub

    Private Sub FrmVoucherDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadBalanceSheetAccounts()

    End Sub
    ''' <summary>
    ''' Rebuilds the summary from a UNION of three grouped sums up to the cutoff. The first covers
    ''' accounts whose schedule major type ends in Assets, the second accounts whose major type
    ''' contains Liab, and the third lines with no control account. UNION also merges identical rows
    ''' across the three parts.
    ''' </summary>
    Private Sub LoadBalanceSheetAccounts()
        ' Any exception stops the loop quietly and keeps the rows already added. The totals boxes
        ' are written only after the whole loop.
        Try
            Dim xndr As Double = 0
            Dim xcdr As Double = 0
            Dim ds As New DataSet
            ' The same ListView serves both views. The drill-down renames this column header to
            ' Type.
            Lst_vouchers.Columns(3).Text = "ntyfil"
            pp.InitialiseConn(Connection, ConnectionString & SourcePath, Application.StartupPath, GApp_TimeOut)
            pp.GetDataSet(Connection, "select control_Acno,sum(debit) [Dr Amt],sum(credit) [Cr Amt] from tbl_voucherdetl where voucher_date <=" & yyyy & " and control_acno in(select control_acno from tbl_coa_det where major in(select majorcode from tbl_Schedule where major_type like '%Assets')) group by control_Acno union select control_Acno,sum(debit),sum(credit) from tbl_voucherdetl where voucher_date <=" & yyyy & " and control_acno in(select control_acno from tbl_coa_det where major in(select majorcode from tbl_Schedule where major_type like '%Liab%')) group by control_Acno union select control_Acno,sum(debit),sum(credit) from tbl_voucherdetl where voucher_date <=" & yyyy & " and control_acno is null group by control_Acno", ConnectionStatus, ds, "openingob")

            Dim itm As ListViewItem
            Dim i As Integer = 0


            ' The list is cleared before the row check, so an empty result leaves an empty list
            ' and the totals unchanged.
            Lst_vouchers.Items.Clear()
            If ds.Tables("openingob").Rows.Count > 0 Then
                For i = 0 To ds.Tables("openingob").Rows.Count - 1

                    ' Each row holds a running number, the constant 1, the control account, an
                    ' empty cell, the debit sum, the credit sum, the net balance and a Cr/Dr flag.
                    ' The drill-down tests SubItems(2), which is the account column.
                    itm = Lst_vouchers.Items.Add(CStr(i + 1))
                    Dim xdate As ListViewItem.ListViewSubItem = itm.SubItems.Add(CStr(1))
                    Dim xdesc As ListViewItem.ListViewSubItem = itm.SubItems.Add(ds.Tables("openingob").Rows(i).Item("control_Acno").ToString)
                    ' Keying the item by account code lets Items(acc_code) find it again after a
                    ' reload.
                    itm.Name = ds.Tables("openingob").Rows(i).Item("control_Acno").ToString
                    Dim xcode As ListViewItem.ListViewSubItem = itm.SubItems.Add("")

                    ' A null SUM reads back as an empty string. In that case the placeholder 1 is
                    ' shown and nothing is added to the debit total.
                    If Trim(ds.Tables("openingob").Rows(i).Item("Dr Amt").ToString) <> "" Then
                        Dim xdr As ListViewItem.ListViewSubItem = itm.SubItems.Add(ds.Tables("openingob").Rows(i).Item("Dr Amt").ToString)
                        xndr = xndr + Convert.ToDouble(ds.Tables("openingob").Rows(i).Item("Dr Amt"))
                    Else
                        Dim xdr As ListViewItem.ListViewSubItem = itm.SubItems.Add(CStr(1))
                    End If
                    If Trim(ds.Tables("openingob").Rows(i).Item("Cr Amt").ToString) <> "" Then
                        Dim xcr As ListViewItem.ListViewSubItem = itm.SubItems.Add(ds.Tables("openingob").Rows(i).Item("Cr Amt").ToString)
                        xcdr = xcdr + Convert.ToDouble(ds.Tables("openingob").Rows(i).Item("Cr Amt"))
                    Else
                        Dim xcr As ListViewItem.ListViewSubItem = itm.SubItems.Add(CStr(1))
                    End If
                    ' The net is credit minus debit. For example, Dr 500 and Cr 200 give -300,
                    ' shown as 300 Dr, while Dr 100 and Cr 400 give 300 Cr. A net of zero falls
                    ' into the Dr branch.
                    Dim xbal As Double = CDbl(ds.Tables("openingob").Rows(i).Item("Cr Amt").ToString) - CDbl(ds.Tables("openingob").Rows(i).Item("Dr Amt").ToString)
                    If xbal > CDbl(0) Then
                        Dim xbal1 As ListViewItem.ListViewSubItem = itm.SubItems.Add(CStr(xbal))
                        Dim crdr As ListViewItem.ListViewSubItem = itm.SubItems.Add("Cr")
                    Else
                        Dim xbal1 As ListViewItem.ListViewSubItem = itm.SubItems.Add(CStr(-xbal))
                        Dim crdr As ListViewItem.ListViewSubItem = itm.SubItems.Add("Dr")
                    End If
                Next
                txt_tdebit.Text = CStr(xndr)
                txt_tcramt.Text = CStr(xcdr)

                ' Items(key) looks up a row by its Name, which is the control account code set
                ' above.
                If acc_code <> "" Then Lst_vouchers.Items(acc_code).Selected = True

            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' A double-click goes to the drill-down overload, not to the button handler that disposes the
    ''' form.
    ''' </summary>
    Private Sub Lst_vouchers_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lst_vouchers.DoubleClick
        btn_close_Click()
    End Sub
    ''' <summary>
    ''' Rebuilds the voucher-line view for the branch in acc_code without needing a selected row. If
    ''' the branch query returns no rows, it falls back to the account summary.
    ''' </summary>
    Sub refresdateonEsc()

        Dim xndr As Double = 0
        Dim xcdr As Double = 0

        Dim i As Integer = 0
        Try
            Dim ds As New DataSet

            pp.InitialiseConn(Connection, ConnectionString & SourcePath, Application.StartupPath, GApp_TimeOut)
            ' Returns the branch's debit and credit sums up to the cutoff. acc_code goes through
            ' SqlText because it sits inside a quoted literal.
            pp.GetDataSet(Connection, "select sum(debit)xndr,sum(credit) xcdr from tbl_voucherdetl where Branch_code='" & SqlText(acc_code) & "' and voucher_date <=" & yyyy, ConnectionStatus, ds, "openingbr")
            If ds.Tables("openingbr").Rows.Count > 0 Then

                Dim itm As ListViewItem
                For i = 0 To ds.Tables("openingbr").Rows.Count - 1

                    ' For each row, a balance type of cr, compared after LCase, fetches that
                    ' account's lines on or before the cutoff, and any other value fetches lines
                    ' after it. Both queries write to the table opbalance in the same DataSet.
                    If LCase(ds.Tables("openingbr").Rows(i).Item("balance_type")) = "cr" Then
                        pp.GetDataSet(Connection, "select voucher_date,Branch_code,control_Acno,drcr,amount from tbl_voucherdetl where control_Acno='" & SqlText(ds.Tables("openingbr").Rows(i).Item("control_Acno")) & "' and Branch_code=" & ds.Tables("openingbr").Rows(i).Item("Branch_code") & " and Vno_ID in(select Vno_ID from tbl_voucherdetl where Branch_code=" & ds.Tables("openingbr").Rows(i).Item("Branch_code") & ") and voucher_date <=" & yyyy & " and Branch_code=" & ds.Tables("openingbr").Rows(i).Item("Branch_code"), ConnectionStatus, ds, "opbalance")

                    Else
                        pp.GetDataSet(Connection, "select voucher_date,Branch_code,control_Acno,drcr,amount from tbl_voucherdetl where control_Acno='" & SqlText(ds.Tables("openingbr").Rows(i).Item("control_Acno")) & "' and Branch_code=" & ds.Tables("openingbr").Rows(i).Item("Branch_code").ToString & " and Vno_ID in(select Vno_ID from tbl_voucherdetl where Branch_code=" & ds.Tables("openingbr").Rows(i).Item("Branch_code") & ") and voucher_date >" & yyyy & " and Branch_code=" & ds.Tables("openingbr").Rows(i).Item("Branch_code"), ConnectionStatus, ds, "opbalance")

                    End If
                Next

                Dim j As Integer = 0
                Lst_vouchers.Items.Clear()


                If ds.Tables("opbalance").Rows.Count > 0 Then
                    For j = 0 To ds.Tables("opbalance").Rows.Count - 1
                        ' NumberToDate turns the numeric voucher_date back into a date, which is
                        ' shown as dd/MM/yyyy in the first column.
                        itm = Lst_vouchers.Items.Add(WebControlCS.UtilHelper.NumberToDate(Convert.ToString(ds.Tables("opbalance").Rows(j).Item("voucher_date"))).ToString("dd/MM/yyyy"))
                        Dim fdate As ListViewItem.ListViewSubItem = itm.SubItems.Add(ds.Tables("opbalance").Rows(j).Item("Branch_code").ToString)
                        Dim fcode As ListViewItem.ListViewSubItem = itm.SubItems.Add(ds.Tables("opbalance").Rows(j).Item("control_Acno").ToString)
                        Dim Typ As ListViewItem.ListViewSubItem = itm.SubItems.Add(ds.Tables("opbalance").Rows(j).Item("drcr").ToString)

                        ' The drcr test is case-sensitive after Trim. A value of dr fills the
                        ' debit column and adds to the debit total, and anything else puts 0
                        ' there. The cr test below works the same way, so a value such as DR shows
                        ' 0 in both columns.
                        If Trim(ds.Tables("opbalance").Rows(j).Item("drcr").ToString) = "dr" Then
                            Dim xcr As ListViewItem.ListViewSubItem = itm.SubItems.Add(ds.Tables("opbalance").Rows(j).Item("amount").ToString)
                            xndr = xndr + CDbl(ds.Tables("opbalance").Rows(j).Item("amount").ToString)
                        Else
                            Dim xcr As ListViewItem.ListViewSubItem = itm.SubItems.Add(CStr(0))
                        End If
                        If Trim(ds.Tables("opbalance").Rows(j).Item("drcr").ToString) = "cr" Then
                            Dim crdr As ListViewItem.ListViewSubItem = itm.SubItems.Add(ds.Tables("opbalance").Rows(j).Item("amount").ToString)
                            xcdr = xcdr + CDbl(ds.Tables("opbalance").Rows(j).Item("amount").ToString)
                        Else
                            Dim xdr As ListViewItem.ListViewSubItem = itm.SubItems.Add(CStr(0))
                        End If

                    Next
                    txt_tdebit.Text = CStr(xndr)
                    txt_tcramt.Text = CStr(xcdr)
                End If
            Else
                ' The branch query returned no rows, so the account summary is shown instead.
                LoadBalanceSheetAccounts()
            End If

        Catch ex As Exception
        End Try



    End Sub

    ''' <summary>
    ''' Drill-down shared by Enter and double-click. If the selected row's third column parses to 0,
    ''' the row set is replaced by voucher lines, and any other value opens Frm_MultiVoucher. The
    ''' CDbl test sits outside the Try, so a non-numeric value raises to the caller, where the Enter
    ''' handler's Try catches it.
    ''' </summary>
    Private Sub btn_close_Click()
        Dim xndr As Double = 0
        Dim xcdr As Double = 0
        If CDbl(Lst_vouchers.SelectedItems(0).SubItems(2).Text) = 0 Then
            Try


                Dim i As Integer = 0
                ' Column 3 now holds each line's drcr value, hence the Type header.
                Lst_vouchers.Columns(3).Text = "Type"
                ' Stored so that Escape can reselect this row and refresdateonEsc can rebuild this
                ' view.
                acc_code = Lst_vouchers.SelectedItems(0).SubItems(1).Text
                Dim ds As New DataSet
                pp.InitialiseConn(Connection, ConnectionString & SourcePath, Application.StartupPath, GApp_TimeOut)
                ' Uses the same two-step query as refresdateonEsc, with the branch sums first and
                ' then the lines for each account into opbalance.
                pp.GetDataSet(Connection, "select sum(debit)xndr,sum(credit) xcdr from tbl_voucherdetl where Branch_code='" & SqlText(acc_code) & "' and voucher_date <=" & yyyy, ConnectionStatus, ds, "openingbr")
                Dim itm As ListViewItem
                For i = 0 To ds.Tables("openingbr").Rows.Count - 1

                    If LCase(ds.Tables("openingbr").Rows(i).Item("balance_type")) = "cr" Then
                        pp.GetDataSet(Connection, "select voucher_date,Branch_code,control_Acno,drcr,amount from tbl_voucherdetl where control_Acno='" & SqlText(ds.Tables("openingbr").Rows(i).Item("control_Acno")) & "' and Branch_code=" & ds.Tables("openingbr").Rows(i).Item("Branch_code") & " and Vno_ID in(select Vno_ID from tbl_voucherdetl where Branch_code=" & ds.Tables("openingbr").Rows(i).Item("Branch_code") & ") and voucher_date <=" & yyyy & " and Branch_code=" & ds.Tables("openingbr").Rows(i).Item("Branch_code"), ConnectionStatus, ds, "opbalance")
                    Else
                        pp.GetDataSet(Connection, "select voucher_date,Branch_code,control_Acno,drcr,amount from tbl_voucherdetl where control_Acno='" & SqlText(ds.Tables("openingbr").Rows(i).Item("control_Acno")) & "' and Branch_code=" & ds.Tables("openingbr").Rows(i).Item("Branch_code").ToString & " and Vno_ID in(select Vno_ID from tbl_voucherdetl where Branch_code=" & ds.Tables("openingbr").Rows(i).Item("Branch_code") & ") and voucher_date >" & yyyy & " and Branch_code=" & ds.Tables("openingbr").Rows(i).Item("Branch_code"), ConnectionStatus, ds, "opbalance")

                    End If
                Next

                Dim j As Integer = 0

                Lst_vouchers.Items.Clear()
                If ds.Tables("opbalance").Rows.Count > 0 Then
                    For j = 0 To ds.Tables("opbalance").Rows.Count - 1
                        itm = Lst_vouchers.Items.Add(WebControlCS.UtilHelper.NumberToDate(Convert.ToString(ds.Tables("opbalance").Rows(j).Item("voucher_date"))).ToString("dd/MM/yyyy"))
                        Dim fdate As ListViewItem.ListViewSubItem = itm.SubItems.Add(ds.Tables("opbalance").Rows(j).Item("Branch_code").ToString)
                        Dim fcode As ListViewItem.ListViewSubItem = itm.SubItems.Add(ds.Tables("opbalance").Rows(j).Item("control_Acno").ToString)
                        Dim Typ As ListViewItem.ListViewSubItem = itm.SubItems.Add(ds.Tables("opbalance").Rows(j).Item("drcr").ToString)

                        ' Unlike refresdateonEsc, the column that does not match drcr gets 1
                        ' rather than 0. The totals still count only the matching amounts.
                        If Trim(ds.Tables("opbalance").Rows(j).Item("drcr").ToString) = "dr" Then
                            Dim xcr As ListViewItem.ListViewSubItem = itm.SubItems.Add(ds.Tables("opbalance").Rows(j).Item("amount").ToString)
                            xndr = xndr + CDbl(ds.Tables("opbalance").Rows(j).Item("amount").ToString)
                        Else
                            Dim xcr As ListViewItem.ListViewSubItem = itm.SubItems.Add(CStr(1))
                        End If
                        If Trim(ds.Tables("opbalance").Rows(j).Item("drcr").ToString) = "cr" Then
                            Dim crdr As ListViewItem.ListViewSubItem = itm.SubItems.Add(ds.Tables("opbalance").Rows(j).Item("amount").ToString)
                            xcdr = xcdr + CDbl(ds.Tables("opbalance").Rows(j).Item("amount").ToString)
                        Else
                            Dim xdr As ListViewItem.ListViewSubItem = itm.SubItems.Add(CStr(1))
                        End If

                    Next
                    txt_tdebit.Text = CStr(xndr)
                    txt_tcramt.Text = CStr(xcdr)
                End If

            Catch ex As Exception
            End Try
        Else
            ' For a non-zero value, that value goes to the multi-voucher form with the cutoff
            ' passed first, and the form opens modally. The list is not refreshed afterwards.
            Dim xcrAcc As Double = CDbl(Lst_vouchers.SelectedItems(0).SubItems(2).Text)
            ' A new instance replaces whatever MultiVoucherForm held before.
            MultiVoucherForm = New Frm_MultiVoucher

            MultiVoucherForm.SendOption1(Me.yyyy)
            MultiVoucherForm.SendOption(3, xcrAcc, 2)
            Dim eg As DialogResult = MultiVoucherForm.ShowDialog()
        End If

    End Sub
    ''' <summary>
    ''' This real button handler closes the form by disposing it. The parameterless overload with
    ''' the same name closes nothing.
    ''' </summary>
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Dispose()

    End Sub


    ''' <summary>
    ''' Ctrl+D deletes the voucher whose ID is in the selected row's second column, then rebuilds
    ''' the opening balance row in tbl_cashbank for the cutoff date.
    ''' </summary>
    Private Sub Lst_vouchers_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Lst_vouchers.KeyDown
        Try
            ' = binds tighter than And, so this reads as Control pressed And the key being D,
            ' which is a logical And of two Booleans.
            If e.Control And e.KeyCode = Keys.D Then
                If Lst_vouchers.SelectedItems.Count > 0 Then
                    Dim xamt As Double = CDbl(Lst_vouchers.SelectedItems(0).SubItems(1).Text)
                    ' Only positive IDs are deleted. Any other value shows Invalid Entry.
                    If xamt > 0 Then
                        If MessageBox.Show("You want to Delete this Entry ?", "Message", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                            pp.InitialiseConn(Connection, ConnectionString & SourcePath, Application.StartupPath, GApp_TimeOut)
                            ' Success means rows affected > 0 or no error text from getMessage.
                            ' Deleting zero rows without an error therefore still counts as
                            ' success, and getErrMessage runs only when an error is reported.
                            If Not (pp.ExecuteNonQueryNew(Connection, "Delete from Tbl_Voucherdetl where Vno_ID=" & xamt, ConnectionStatus, Nothing) > 0 Or getMessage(ConnectionStatus) = "") Then
                                Dim msg As DialogResult = getErrMessage(ConnectionStatus)
                            End If
                            ' The same ID is also deleted from tbl_PurchaseReturn_Det as Pr_ID.
                            ' Accounts are recorded and the row is removed from the list only when
                            ' this step counts as success.
                            If pp.ExecuteNonQueryNew(Connection, "Delete from tbl_PurchaseReturn_Det where Pr_ID=" & xamt, ConnectionStatus, Nothing) > 0 Or getMessage(ConnectionStatus) = "" Then
                                Dim i As Integer = 0
                                ' The fourth column is read as the voucher ID whose control
                                ' accounts are gathered. Each distinct account goes into
                                ' SettingsMap once, as both key and value.
                                Dim cajx As Double = CDbl(Lst_vouchers.SelectedItems(0).SubItems(3).Text)
                                Dim ds3 As New DataSet
                                pp.InitialiseConn(Connection, ConnectionString & SourcePath, Application.StartupPath, GApp_TimeOut)
                                pp.GetDataSet(Connection, "select control_Acno from tbl_voucherdetl where Vno_ID=" & cajx & " group by control_Acno", ConnectionStatus, ds3, "cashvou")
                                For i = 0 To ds3.Tables("cashvou").Rows.Count - 1
                                    If Not SettingsMap.ContainsKey(ds3.Tables("cashvou").Rows(i).Item("control_Acno")) Then
                                        SettingsMap.Add(ds3.Tables("cashvou").Rows(i).Item("control_Acno"), ds3.Tables("cashvou").Rows(i).Item("control_Acno"))
                                    End If
                                Next
                                Lst_vouchers.Items.Remove(Lst_vouchers.SelectedItems(0))
                            Else
                                Dim vdel As DialogResult = getErrMessage(ConnectionStatus)
                            End If

                            Try
                                Dim ds2 As New DataTable
                                ' Returns two rows, Dr with the debit total and Cr with the credit
                                ' total up to the cutoff, and Compute then picks each one out by
                                ' its flag.
                                pp.GetDataTable(Connection, "select 'Dr' intflg,sum(debit) Amount from tbl_voucherdetl where voucher_date <=" & yyyy & " union select 'Cr' intflg,sum(credit) Amount from tbl_voucherdetl where voucher_date <=" & yyyy, ConnectionStatus, ds2, "Table")
                                Dim dr As Double = 0
                                Dim cr As Double = 0
                                Dim br As Double = 0
                                Dim bk As String = ""
                                Try
                                    ' With no matching rows the sum is DBNull. Convert.ToString
                                    ' then gives an empty string, CDbl throws, and the amount
                                    ' becomes 0.
                                    dr = CDbl(Convert.ToString(ds2.Compute("sum(Amount)", "intflg='Dr'")))
                                Catch ex As Exception
                                    dr = 0
                                End Try
                                Try
                                    cr = CDbl(Convert.ToString(ds2.Compute("sum(Amount)", "intflg='Cr'")))
                                Catch ex As Exception
                                    cr = 0
                                End Try

                                ' This is the net opening balance. For example, dr 1000 and cr 750
                                ' give 250 Dr, dr 400 and cr 900 give 500 Cr, and equal totals
                                ' give 0 labelled Dr.
                                If (dr >= cr) Then
                                    br = dr - cr : bk = "Dr"
                                Else
                                    br = -dr + cr : bk = "Cr"
                                End If
                                ' A positive net updates the existing opening row for the cutoff
                                ' date or inserts one. A zero net deletes that row.
                                If br > 0 Then

                                    Dim ds3 As New DataTable
                                    pp.GetDataTable(Connection, "select * from tbl_cashbank where voucher_date=" & yyyy, ConnectionStatus, ds3, "Table")
                                    If ds3.Select("intflg='opening'").Length > 0 Then
                                        If Not (pp.ExecuteNonQueryNew(Connection, "Update tbl_cashbank set Amount=" & br & ",drcr='" & bk & "' where intflg='opening' and voucher_date=" & yyyy, ConnectionStatus, Nothing) > 0 Or getMessage(ConnectionStatus) = "") Then
                                            Dim yuy As DialogResult = getErrMessage(ConnectionStatus)
                                        End If
                                    Else
                                        If Not (pp.ExecuteNonQueryNew(Connection, "Insert into tbl_cashbank(Amount,drcr,voucher_date,intflg) values(" & br & ",'" & bk & "'," & yyyy & ",'opening')", ConnectionStatus, Nothing) > 0 Or getMessage(ConnectionStatus) = "") Then
                                            Dim vg As DialogResult = getErrMessage(ConnectionStatus)
                                        End If
                                    End If
                                Else
                                    If Not (pp.ExecuteNonQueryNew(Connection, "Delete from tbl_cashbank where intflg='opening' and voucher_date=" & yyyy, ConnectionStatus, Nothing) > 0 Or getMessage(ConnectionStatus) = "") Then
                                        Dim smsg As DialogResult = getErrMessage(ConnectionStatus)
                                    End If

                                End If
                                ' Records tbl_cashbank as changed. Any exception from here or
                                ' earlier in this block is swallowed by the inner Catch.
                                SettingsMap.Add("tbl_cashbank", "tbl_cashbank")
                            Catch ex As Exception
                            End Try


                        End If
                    End If
                Else
                    Dim sx As MsgBoxResult
                    sx = MsgBox("Invalid Entry!.", MsgBoxStyle.Critical)
                End If


            End If
        Catch ex As Exception
        End Try


    End Sub
    Private Sub SearchAccount()
    End Sub

    Private Sub FrmVoucherDetails_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose(True)
    End Sub

    Private Sub GradientPanel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GradientPanel1.Paint

    End Sub

    Private Sub txt_searchAc_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_searchAc.GotFocus
        ' Each time the search box gains focus, its search column is set back to index 1.
        txt_searchAc.SearchColumnIndex = 1

    End Sub

End Class
