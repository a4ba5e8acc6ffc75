' Sets up and drives a voucher entry form whose rows of text boxes, combos and labels sit in
' grp_Voucher. InitialFormSetting and OnFormLoad reset those controls, leaving only the first
' row's fields visible. HandleKeyDown covers three keys: Ctrl+Delete deletes the record, Escape
' closes the form, and E books an excess expense and then recalculates an interest-expense row for
' the date in _optionValue. LoadVoucherEditor and PrepareVoucherEditor take the selected ListView
' item of a row's text box, store it in the box's Tag and move focus on. _deleteReason is the
' error output of every remote call, and AppHelpers.AppSettings.SettingsMap collects account codes
' between form load and saving.
Imports WebControl
Imports System.Data.OleDb
Imports BSXBRL.BSConstants

Partial Public Class Frm_MultiVoucher
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Business-layer object; in this part only its deleteRecord is called, from the Ctrl+Delete
    ''' branch.
    ''' </summary>
    Private _voucherBll As Vouchers_BLL

    ''' <summary>
    ''' Set by LoadVoucherEditor from the first sub-item of the chosen ListView item.
    ''' </summary>
    Private _currentIndex As Integer
    ''' <summary>
    ''' Holds the MULTIVOUCHERENTRY and ACCOUNTENTRY tables queried by GetVoucherTotal, GetGroup and
    ''' GetVoucherState.
    ''' </summary>
    Private _voucherData As DataSet
    ''' <summary>
    ''' Written only by SetVoucherType; an unmapped code leaves the earlier value in place.
    ''' </summary>
    Private _voucherType As String
    ''' <summary>
    ''' Copied from the application settings each time InitialFormSetting runs.
    ''' </summary>
    Private _endRow As Integer

    ''' <summary>
    ''' Filters MULTIVOUCHERENTRY on CTNO equal to e and returns the JVTYPECODE of the first match.
    ''' If no row matches, indexing the empty Select result throws IndexOutOfRangeException.
    ''' </summary>
    Private Function GetVoucherTotal(ByVal e As Integer) As Integer
        Return CInt(_voucherData.Tables(MULTIVOUCHERENTRY).Select(Convert.ToString((CTNO) & "=") & e)(0)(JVTYPECODE))
    End Function

    ''' <summary>
    ''' Finds the PARENT of the MULTIVOUCHERENTRY row whose CTNO is e, then looks that parent up as
    ''' an ACCOUNTCODE in ACCOUNTENTRY. The result is a two-item list: 2 and the account's CATEGORY
    ''' as a Double when found, otherwise 1 and 0. The integers that Add returns are unused.
    ''' </summary>
    Private Function BuildVoucherList(ByVal e As Integer, ByVal b As DataSet) As ArrayList
        Dim subarr As ArrayList = New ArrayList()
        e = CInt(b.Tables(MULTIVOUCHERENTRY).Select(Convert.ToString((CTNO) & "=") & e)(0)(BSConstants.PARENT))
        If b.Tables(ACCOUNTENTRY).Select(Convert.ToString((ACCOUNTCODE) & "=") & e).Length > 0 Then
            Dim category As Integer = subarr.Add(2)
            Dim cat As Integer = subarr.Add(CDbl(b.Tables(ACCOUNTENTRY).Select(Convert.ToString((ACCOUNTCODE) & "=") & e)(0)(CATEGORY)))
        Else
            Dim debit As Integer = subarr.Add(1)
            Dim dbt As Integer = subarr.Add(0)
        End If

        Return subarr
    End Function

    ''' <summary>
    ''' Maps codes 1 to 5 to the payment, receipt, journal, expense and contra constants; any other
    ''' code changes nothing.
    ''' </summary>
    Private Sub SetVoucherType(ByVal type As Integer)
        If type = 1 Then
            _voucherType = PAYMENTVOUCHER
        ElseIf type = 2 Then
            _voucherType = RECEIPTVOUCHER
        ElseIf type = 3 Then
            _voucherType = JOURNALVOUCHER
        ElseIf type = 4 Then
            _voucherType = EXPENSEVOUCHER
        ElseIf type = 5 Then
            _voucherType = CONTRAVOUCHER
        End If
    End Sub

    'Close the form fires when form is closed
    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        Me.Dispose(True)
    End Sub

    ''' <summary>
    ''' _activeSection is set to 1, 2, 3 and 4 as each stage begins, so its value shows how far the
    ''' setup got. The argument is passed through to ResetAmountFields.
    ''' </summary>
    Public Sub InitialFormSetting(ByVal i As Integer)

        _endRow = AppHelpers.AppSettings.EndRow
        _activeSection = 1

        LoadText()

        ' Each WebTextBox and WebCombo in the group is disabled and its Tag and value cleared. An
        ' exception on one control is swallowed so the remaining controls are still reset.
        For Each ctrl As Control In grp_Voucher.Controls
            _activeSection = 2
            Try
                'textbox setting
                If TypeOf (ctrl) Is WebTextBox Then
                    ctrl.Enabled = False
                    ctrl.Tag = Nothing
                    ctrl.Text = ""
                    ' Only these six first-row boxes stay visible, though still disabled; every
                    ' other text box is hidden.
                    If ctrl.Name <> TXT_ACCTMACD6 And ctrl.Name <> TXT_REMARKS8 And ctrl.Name <> TXT_DRORCRACC5 _
                            And ctrl.Name <> TXT_DEBITAMNT6 And ctrl.Name <> TXT_CREDITAMNT7 And ctrl.Name <> TXT_AMOUNT10 Then

                        ctrl.Visible = False
                    End If

                    'combobox setting
                ElseIf TypeOf (ctrl) Is WebCombo Then
                    ctrl.Enabled = False
                    ctrl.Tag = Nothing
                    ' Blocks the drop-down and clears the selection; only the two first-row
                    ' account combos remain visible.
                    WebCombo_NoDropDown(Me, ctrl)
                    CType(ctrl, WebCombo).SelectedIndex = -1
                    If ctrl.Name <> CMB_DRACMACD5 And ctrl.Name <> CMB_CRACMACD7 Then
                        ctrl.Visible = False
                    End If

                    'label setting
                ElseIf TypeOf (ctrl) Is Label Then
                    ' Contains is used, so every label whose name includes either constant is
                    ' hidden, not just one.
                    If ctrl.Name.Contains(LBL_DRAMNT4) Or ctrl.Name.Contains(LBL_CRAMNT5) Then
                        ctrl.Visible = False
                    End If
                End If
            Catch ex As Exception
            End Try
        Next

        _activeSection = 3
        txt_CrorDbAcc18.Visible = False

        ResetAmountFields(i)

        _activeSection = 4
        ' Puts the caret on the journal date; the Boolean result of Focus is ignored.
        Dim txt As Boolean = dtp_JournalDate.Focus()
    End Sub

    Private Sub HandleKeyDown(ByVal sender As [Object], ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Comparison binds tighter than And in VB, so this reads as Control held and KeyCode equal
        ' to Delete. The delete only happens in edit mode after a Yes, and a non-empty
        ' _deleteReason after deleteRecord means it failed and stops here.
        If e.Control And e.KeyCode = Keys.Delete Then 'EditMode - Cancel
            If _isEditMode = True Then
                If (MessageBox.Show(QUESTION_SHOULD_DELETE, MSGBOX_HEADING, MessageBoxButtons.YesNo, MessageBoxIcon.Question)) = Windows.Forms.DialogResult.Yes Then
                    _deleteReason = ""
                    _voucherBll.deleteRecord(CStr(_recordId), _deleteReason)
                    If _deleteReason <> "" Then
                        MessageBox.Show(_deleteReason)
                        Exit Sub
                    End If
                    ' With _deleteMode 0 the form is reset for a new entry; otherwise it closes.
                    If _deleteMode = 0 Then
                        InitialFormSetting(openfile)
                    Else
                        Me.Close()
                    End If
                End If
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' The form closes first; the details form is refreshed afterwards only when a debit
            ' total exists, because the fields are still readable after Close.
            Me.Close()
            If _debitTotalAmount > 0 Then

                AppHelpers.FormRegistry.VoucherDetailsForm.refresdateonEsc()

            End If
        ElseIf e.KeyCode = Keys.E Then
            ' Booking the excess expense needs a zero _balance2, a positive _debitTotalAmount and
            ' a confirmed Yes. The credit entry is inserted first.
            If _balance2 = 0 Then
                If _debitTotalAmount > 0 Then
                    If (MessageBox.Show(QUESTION_BOOKEXCESSEXPENSE, CONFIRM_BOOKEXCESSEXPENSE, MessageBoxButtons.YesNo, MessageBoxIcon.Question)) = Windows.Forms.DialogResult.Yes Then
                        Dim cmd3 As OleDbCommand
                        Dim cmd4 As OleDbCommand
                        cmd3 = New OleDbCommand
                        cmd4 = New OleDbCommand

                        ' The amount is appended straight to the SQL constant; cmd3 and cmd4 serve
                        ' only to hold the command text.
                        cmd3.CommandText = SQL_INSERT_CRDIT_EXCESS_EXPENSE & CStr(_debitTotalAmount)

                        ' The connection is re-initialised before every remote call in this
                        ' method, with the same arguments each time.
                        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, GetSAppPath, 10111)
                        Dim vaucrEntry1 As Integer = CInt(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, cmd3.CommandText, _deleteReason, Nothing))
                        ' A message appears only when no rows were affected and a reason was
                        ' returned; for example 0 rows with an empty reason shows nothing.
                        If Not (vaucrEntry1 > 0 Or _deleteReason.ToString = "") Then
                            Dim rslt As DialogResult = MessageBox.Show(_deleteReason)
                        End If


                        cmd4.CommandText = SQL_INSERT_DBIT_EXCESS_EXPENSE & CStr(_debitTotalAmount)

                        Dim vaucrEntry2 As Integer = 0
                        If vaucrEntry1 > 0 Then
                            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, GetSAppPath, 10111)
                            vaucrEntry2 = CInt(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, cmd4.CommandText, _deleteReason, Nothing))
                            If Not (vaucrEntry2 > 0 Or _deleteReason.ToString = "") Then
                                Dim rslt As DialogResult = MessageBox.Show(_deleteReason)
                            End If
                        End If

                        ' Only the debit insert's result decides whether the account codes are
                        ' recorded. The debit insert is skipped when the credit insert affected no rows.
                        If vaucrEntry2 > 0 Then
                            Dim a As Integer = 0
                            Dim tbl_transactionentry As DataSet = New DataSet()

                            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, GetSAppPath, 10111)
                            _remoteServer.GetDataSet(AppHelpers.AppSettings.Connection, _
                                         SQL_SELECT_TRANSACTIONENTRY_AFTR_SAVE & CStr(_debitTotalAmount) & SQL_AND_JV_DATE, _
                                         _deleteReason, tbl_transactionentry, TRANSACTIONENTRY)
                            ' Last row index; an empty result gives -1, so the loop body never
                            ' runs.
                            Dim ctno As Integer = tbl_transactionentry.Tables(TRANSACTIONENTRY).Rows.Count - 1

                            For a = 0 To ctno
                                ' Each account code is stored as both key and value, and the
                                ' Contains check keeps every code in the map once.
                                If Not AppHelpers.AppSettings.SettingsMap.Contains( _
                                          tbl_transactionentry.Tables(TRANSACTIONENTRY).Rows(a)(_ACCOUNTCODE)) Then

                                    AppHelpers.AppSettings.SettingsMap.Add(tbl_transactionentry.Tables(TRANSACTIONENTRY).Rows(a)(_ACCOUNTCODE), _
                                            tbl_transactionentry.Tables(TRANSACTIONENTRY).Rows(a)(_ACCOUNTCODE))
                                End If

                            Next

                            ' Called with the original sender and key arguments, after the codes
                            ' are in the map.
                            ApplyAutoFillSetting(sender, e)
                        End If

                        ' From here to the end, any exception is caught and its message shown. The
                        ' credit and debit entries inserted above stay in place.
                        Try

                            Dim dt_tbl_exps As DataTable = New DataTable()

                            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, GetSAppPath, 10111)
                            ' Both ends of the range are _optionValue, so this reads the expense
                            ' rows for that single date. The value is placed between # delimiters
                            ' as a date literal.
                            _remoteServer.GetDataTable(AppHelpers.AppSettings.Connection, "Select * from tbl_bsfi5_1_exps_ineco where JVDATE Between #" & _
                                         _optionValue & "# and #" & _optionValue & "#", _deleteReason, dt_tbl_exps, TABLE)

                            Dim value_sumdb As Double = 0
                            Dim value_sumcr As Double = 0
                            Dim net_balance As Double = 0
                            Dim netbal_fortallytype As String = ""
                            Try
                                ' Compute returns DBNull when there are no rows, so ToString gives
                                ' an empty string, CDbl throws, and the sum falls back to 0.
                                value_sumdb = CDbl(dt_tbl_exps.Compute(COMPUTE_SUM_AMOUNT, COLUMN_SUMDB).ToString)
                            Catch ex As Exception
                                value_sumdb = 0
                            End Try
                            Try
                                value_sumcr = CDbl(dt_tbl_exps.Compute(COMPUTE_SUM_AMOUNT, COLUMN_SUMCR).ToString)
                            Catch ex As Exception
                                value_sumcr = 0
                            End Try
                            ' Net balance is the size of the difference, tagged with the side that
                            ' is larger. Debit 500 and credit 200 give 300 debit; debit 200 and
                            ' credit 500 give 300 credit; equal sums give 0 on the debit side.
                            If value_sumdb >= value_sumcr Then
                                net_balance = value_sumdb - value_sumcr
                                netbal_fortallytype = DEBITSHORT
                            Else
                                net_balance = -(value_sumdb) + value_sumcr
                                netbal_fortallytype = CREDITSHORT
                            End If

                            ' A positive balance updates the date's interest row if one matches
                            ' INTEREST_EXPS_FILTER and inserts it otherwise; a zero balance
                            ' deletes the rows for that date.
                            If net_balance > 0 Then

                                Dim dt_tbl_interestexps As DataTable = New DataTable()

                                _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, GetSAppPath, 10111)
                                _remoteServer.GetDataTable(AppHelpers.AppSettings.Connection, "Select * from tbl_bsfi5_1_interestexps_ineco where JVDATE = #" & _
                                             _optionValue & "#", _deleteReason, dt_tbl_interestexps, TABLE)


                                If dt_tbl_interestexps.Select(INTEREST_EXPS_FILTER).Length > 0 Then

                                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, GetSAppPath, 10111)
                                    ' InvariantCulture keeps a dot as the decimal separator, so
                                    ' 1234.5 reaches the SQL as 1234.5 whatever the user's locale.
                                    If Not (_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, "Update tbl_bsfi5_1_interestexps_ineco set AMOUNT=" & _
                                                 net_balance.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & TALLYTYPE & "='" & netbal_fortallytype & "' where JVDATE = #" & _
                                                 _optionValue & "#", _deleteReason, Nothing) > 0 Or _deleteReason.ToString = "") Then

                                        Dim rslt As DialogResult = MessageBox.Show(_deleteReason)
                                    End If

                                Else

                                    _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, GetSAppPath, 10111)
                                    ' The values go in by position: amount, tally side, date, then
                                    ' ADDITIONMODE.
                                    If Not (_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, "Insert into tbl_bsfi5_1_interestexps_ineco values(" & _
                                                 net_balance.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",'" & netbal_fortallytype & "',#" & _optionValue & "#, " & ADDITIONMODE, _deleteReason, Nothing) > 0 Or _deleteReason.ToString = "") Then

                                        Dim rslt As DialogResult = MessageBox.Show(_deleteReason)
                                    End If
                                End If
                            Else

                                _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, GetSAppPath, 10111)
                                If Not (_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, "Delete from tbl_bsfi5_1_interestexps_ineco where JVDATE = #" & _
                                                 _optionValue & "#", _deleteReason, Nothing) > 0 Or _deleteReason.ToString = "") Then

                                    Dim rslt As DialogResult = MessageBox.Show(_deleteReason)
                                End If
                            End If

                            ' Runs only if everything above in the Try succeeded; any exception,
                            ' including one from this Add, is shown as a message.
                            AppHelpers.AppSettings.SettingsMap.Add(VIEW_BSFI5, VIEW_BSFI5)

                        Catch ex As Exception
                            Dim rslt As DialogResult = MessageBox.Show(ex.Message)
                        End Try

                    End If
                End If

            End If
        End If
    End Sub

    'this function will fire when the form get loaded
    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs)

        ' SettingsMap is cleared on load so account codes gathered earlier do not carry into this
        ' session.
        Me.WindowState = FormWindowState.Maximized
        ResetAmountFields(openfile)
        AppHelpers.AppSettings.SettingsMap.Clear()
        If _isEditMode = True Then
            ' Edit mode refills totals; otherwise, when offline, the date is set to the current
            ' year and two-digit month joined with FIRST_DAY_OF_MONTH, so March gives a month part
            ' of "03".
            FillTot()
        ElseIf AppHelpers.AppSettings.IsOffline Then

            dtp_JournalDate.Value = WebControlCS.UtilHelper.NumberToDate(Date.Now.Year.ToString(NUMBER_FORMAT_YEAR) & _
                                    Date.Now.Month.ToString(NUMBER_FORMAT_TWO_DIGITS) & FIRST_DAY_OF_MONTH)

        End If
        LoadText()
        Dim txt As Boolean = dtp_JournalDate.Focus()


        ' A positive debit total means rows exist to show: they are loaded, Label7 is shown and
        ' the save button reads "*". Otherwise the button shows the confirm text.
        If _debitTotalAmount > 0 Then

            LoadVoucherRows()

            Dim bln As Boolean = dtp_JournalDate.Focus()
            Label7.Visible = True
            btn_Save.Text = "*"
        Else
            Label7.Visible = False
            btn_Save.Text = CONFIRMBUTTONTEXT

        End If
    End Sub

    ''' <summary>
    ''' The row number comes from the last two characters of the box's name, so a name ending in
    ''' "05" gives row 5. A ListView item must be selected: sub-item 0 feeds _currentIndex, 1 the
    ''' text and 2 the value passed to UpdateDifferenceDisplay.
    ''' </summary>
    Private Sub LoadVoucherEditor(ByVal textbox As WebTextBox)
        Dim txtctlnocrdb As Integer = CInt(textbox.Name.Substring(textbox.Name.Length - 2, 2))
        Dim pnct As Integer = CInt(textbox.ListView.SelectedItems(0).SubItems(2).Text)
        Dim subdebit As ArrayList = New ArrayList()

        _currentIndex = CInt(textbox.ListView.SelectedItems(0).SubItems(0).Text)

        textbox.Text = textbox.ListView.SelectedItems(0).SubItems(1).Text
        ' The Tag becomes a list of the chosen text and STR_ACT.
        Dim drcr As Integer = subdebit.Add(textbox.ListView.SelectedItems(0).SubItems(1).Text)
        Dim act As Integer = subdebit.Add(STR_ACT)

        textbox.Tag = subdebit
        _currentText = textbox.Text
        textbox.ListView.Visible = False

        Dim nextControl As Control
        Dim amountList As ArrayList

        ' Formatting the row number as two digits rebuilds the sibling name, such as row 5 to
        ' "05". The visible debit combo gets a Tag of 1 and 0 and becomes the next control;
        ' otherwise the credit combo gets 2 and 0.
        If grp_Voucher.Controls(STR_DRACMACD & CDbl(txtctlnocrdb).ToString(NUMBER_FORMAT_TWO_DIGITS)).Visible Then
            Dim debitList As ArrayList = New ArrayList()
            debitList.Clear()
            Dim drIndex As Integer = debitList.Add(1)
            Dim drValue As Integer = debitList.Add(0)
            grp_Voucher.Controls(STR_DRACMACD & CDbl(txtctlnocrdb).ToString(NUMBER_FORMAT_TWO_DIGITS)).Tag = debitList
            nextControl = grp_Voucher.Controls(STR_DRACMACD & CDbl(txtctlnocrdb).ToString(NUMBER_FORMAT_TWO_DIGITS))
        Else
            Dim creditList As ArrayList = New ArrayList()
            creditList.Clear()
            Dim crIndex As Integer = creditList.Add(2)
            Dim crValue As Integer = creditList.Add(0)
            grp_Voucher.Controls(STR_CRACMACD & CDbl(txtctlnocrdb).ToString(NUMBER_FORMAT_TWO_DIGITS)).Tag = creditList
            nextControl = grp_Voucher.Controls(STR_CRACMACD & CDbl(txtctlnocrdb).ToString(NUMBER_FORMAT_TWO_DIGITS))
        End If

        ' If that control is read-only, focus moves to the next row's entry box instead; row 5
        ' gives "06".
        If CType(nextControl, WebTextBox).ReadOnly Then
            nextControl = grp_Voucher.Controls(STR_DRORCRACC & CDbl(txtctlnocrdb + 1).ToString(NUMBER_FORMAT_TWO_DIGITS))
        End If

        amountList = New ArrayList()
        amountList.Clear()
        Dim amountIndex As Integer = amountList.Add(0)
        Dim amountValue As Integer = amountList.Add(0)
        ' The target gets a fresh Tag of 0 and 0 before the difference display is updated and the
        ' target is enabled and focused.
        nextControl.Tag = amountList
        UpdateDifferenceDisplay(txtctlnocrdb, pnct)
        nextControl.Enabled = True
        Dim focused As Boolean = nextControl.Focus()
    End Sub

    Private Sub PrepareVoucherEditor(ByVal textboxval As WebTextBox)
        ' _keyStateFlag is 2 while the text box takes focus and 3 for the rest of the setup.
        _keyStateFlag = 2
        Dim disableval As Boolean = textboxval.Focus()

        _keyStateFlag = 3
        Dim subdebit As ArrayList = New ArrayList()
        Dim subarr As ArrayList = New ArrayList()
        Dim txtctlno As Integer = CInt(textboxval.Name.Substring(textboxval.Name.Length - 2, 2))
        Dim pnct As Integer = CInt(textboxval.ListView.SelectedItems(0).SubItems(2).Text)

        ' Elements 0 to 4 of the returned array are used below. With no credit rows, elements 0
        ' and 2 are hidden.
        Dim ctrlFind1() As Control = GetNextAccControl(Me, grp_Voucher)
        If _creditRowCount = 0 Then
            ctrlFind1(0).Visible = False
            ctrlFind1(2).Visible = False
        End If

        _currentText = textboxval.Text

        ' The row's credit combo is preferred; the debit combo is used when the credit one is
        ' hidden.
        Dim drcrcombo1 As Control = grp_Voucher.Controls(STR_CRACMACD & CDbl(txtctlno).ToString(NUMBER_FORMAT_TWO_DIGITS))
        If Not drcrcombo1.Visible Then
            drcrcombo1 = grp_Voucher.Controls(STR_DRACMACD & CDbl(txtctlno).ToString(NUMBER_FORMAT_TWO_DIGITS))
        End If


        textboxval.ListView.Visible = False
        textboxval.Text = textboxval.ListView.SelectedItems(0).SubItems(1).Text
        Dim cc As Integer = subdebit.Add(textboxval.ListView.SelectedItems(0).SubItems(1).Text)
        Dim act As Integer = subdebit.Add(STR_ACT)
        textboxval.Tag = subdebit

        ' When element 0 is disabled, the combo at element 4 and the box at element 2 are cleared
        ' and disabled before ReArrangeControls runs. Any exception from ReArrangeControls is
        ' swallowed.
        If Not ctrlFind1(0).Enabled Then
            Dim drcramntcombo As WebCombo = CType(ctrlFind1(4), WebCombo)

            WebCombo_NoDropDown(Me, drcramntcombo)
            drcramntcombo.Enabled = False
            drcramntcombo.SelectedIndex = -1
            ctrlFind1(2).Enabled = False
            ctrlFind1(2).Text = ""
            Try
                ReArrangeControls(textboxval, 0)

            Catch ex As Exception
            End Try

        End If


        ' Elements 1 and 3 are disabled whichever branch ran.
        ctrlFind1(1).Enabled = False
        ctrlFind1(3).Enabled = False

        UpdateDifferenceDisplay(txtctlno, pnct)
        ' The form is repainted before the chosen combo gets a Tag of _creditRowCount and
        ' _currentValue and takes focus.
        Me.Refresh()
        Dim debit As ArrayList = New ArrayList()
        Dim row As Integer = debit.Add(_creditRowCount)
        Dim index As Integer = debit.Add(_currentValue)
        drcrcombo1.Tag = debit
        Dim drciskipValueArr As Boolean = drcrcombo1.Focus()
    End Sub

    ''' <summary>
    ''' Returns 1 when id is a CTNO in MULTIVOUCHERENTRY, else 2 when some ACCOUNTENTRY row has it
    ''' as PARENT. If neither holds, groupId keeps its Integer default of 0.
    ''' </summary>
    Public Function GetGroup(ByVal id As Integer) As Integer
        Dim groupId As Integer
        If _voucherData.Tables(MULTIVOUCHERENTRY).Select(Convert.ToString((CTNO) & "=") & id).Length > 0 Then
            groupId = 1
        ElseIf _voucherData.Tables(ACCOUNTENTRY).Select(Convert.ToString((BSConstants.PARENT) & "=") & id).Length > 0 Then
            groupId = 2
        End If
        Return groupId
    End Function

    ''' <summary>
    ''' Returns 2 when a MULTIVOUCHERENTRY row has CTNO equal to e, and 1 otherwise.
    ''' </summary>
    Private Function GetVoucherState(ByVal e As Integer) As Integer
        If _voucherData.Tables(MULTIVOUCHERENTRY).Select(Convert.ToString((CTNO) & "=") & e).Length > 0 Then
            Return 2
        Else
            Return 1
        End If
    End Function

End Class
