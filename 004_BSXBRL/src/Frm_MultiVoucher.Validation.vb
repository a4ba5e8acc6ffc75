' Validates and balances a multi-row voucher entry form. Its rows are text boxes and combos inside
' grp_Voucher, found by name as a prefix plus the row number formatted with GDateDayFormat, for
' rows 0 to 299. Pressing Enter in a row goes through HandleKeyDown2, which in certain voucher
' modes and open-file kinds calls ValidateBalanceRows and, when the rows so far balance,
' ConfigureVoucherControls. ValidateBalanceRows uses CalculateBalanceDifference to fill a
' balancing amount into a later row. ValidateVoucher runs the header checks before SaveFile, and
' HasDuplicateAccounts rejects repeated account texts; _voucherMode, shared by these methods,
' picks which branch runs.
Imports App
Imports RemoteClass
Imports WebControl

Partial Public Class Frm_MultiVoucher
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read by ValidateBalanceRows and HandleKeyDown2: 0 and gFalse2 each select a branch, and any
    ''' other value makes both do nothing (ValidateBalanceRows then returns False).
    ''' </summary>
    Private _voucherMode As Int32

    ''' <summary>
    ''' Returns True when a check stops the save and False only after SaveFile has run, so callers
    ''' must read True as failure. Checks run in order and the first failing one wins: first account
    ''' box, second account box, equal totals, then the offline date check.
    ''' </summary>
    Private Function ValidateVoucher() As Boolean
        Dim validateRet As Boolean
        ' An entry that is empty after ReplaceLiteralChars and Trim counts as missing; the box
        ' gets an error mark, a tooltip and the focus.
        If Trim(ReplaceLiteralChars(txt_CrorDbAcc01.Text)) = "" Then
            funcWebControls.SetError(txt_CrorDbAcc01, GeneralFunctions.vbMsg)
            AppSettings.HelpTooltip.ShowToolTip(txt_CrorDbAcc01, gMessageCaption, MsgAccount, gToolTipDuration, gExclamatoryIcon)
            validateRet = funcWebControls.setFocus(txt_CrorDbAcc01)
            Return True
        ElseIf Trim(ReplaceLiteralChars(txt_CrorDbAcc02.Text)) = "" Then
            funcWebControls.SetError(txt_CrorDbAcc02, GeneralFunctions.vbMsg)
            AppSettings.HelpTooltip.ShowToolTip(txt_CrorDbAcc02, gMessageCaption, MsgAccount, gToolTipDuration, gExclamatoryIcon)
            validateRet = funcWebControls.setFocus(txt_CrorDbAcc02)
            Return True
        ElseIf funcNumeric.dblValue(ReplaceLiteralChars(txt_DebTotal.Text)) <> funcNumeric.dblValue(ReplaceLiteralChars(txt_CreTotal.Text)) Then
            MessageBox.Show(MsgDebitWrong, gMessageCaption, gbtnok, gstop)
            Return True
        ElseIf AppSettings.IsOffline And CheckDate(dtp_JournalDate.Value) Then
            If MessageBox.Show(Msgdates, MsgDateTitle, gyesno, gQuestion) = DialogResult.Yes Then
                ' On Yes the date is rebuilt from its year, its month and gFirstDayOfMonth through
                ' NumberToDate; on either answer focus returns to the date and the save is
                ' stopped, so the user must confirm again.
                dtp_JournalDate.Value =
                    WebControlCS.UtilHelper.NumberToDate(
                        dtp_JournalDate.Value.Year.ToString(GDateYearMonthFormat) &
                        dtp_JournalDate.Value.Month.ToString(GDateDayFormat) & gFirstDayOfMonth)
            End If
            validateRet = funcWebControls.setFocus(dtp_JournalDate)
            Return True
        End If
        ' Reached only when every check passed; _currency takes the description text before
        ' SaveFile runs.
        _currency = ReplaceLiteralChars(txt_Description.Text)
        SaveFile()
        Return False
    End Function

    ''' <summary>
    ''' Balances the rows up to the sender's row. Returns True only when those rows balance, after
    ''' resetting every later account row; otherwise it fills at most one balancing amount and falls
    ''' off the end without Return, so it yields False, as it also does when an exception is
    ''' swallowed.
    ''' </summary>
    Private Function ValidateBalanceRows(ByVal sender As WebTextBox) As Boolean
        Dim ctrlName As Control
        Dim detCtrl As Int32
        Dim fcount As Int32
        Dim cTotal, dTotal As Double

        Try
            If _voucherMode = 0 Then

                ' detCtrl is the sender's row number; rows 0 up to and including it are summed.
                detCtrl = ReadControlNumber(sender)
                cTotal = dblValue(gZero)
                dTotal = dblValue(gZero)

                For fcount = 0 To detCtrl
                    ctrlName = CType(grp_Voucher.Controls(YYCre & fcount.ToString(GDateDayFormat)), WebTextBox)
                    Dim debtCtrl As WebTextBox
                    debtCtrl = CType(grp_Voucher.Controls(YYDeb & fcount.ToString(GDateDayFormat)), WebTextBox)
                    ' Each row counts on one side only: if IsDebit accepts its credit box, the
                    ' credit amount goes to cTotal, otherwise the debit box amount goes to dTotal.
                    If IsDebit(ctrlName) Then
                        cTotal = cTotal + dblValue(ReplaceLiteralChars(ctrlName.Text))
                    Else
                        dTotal = dTotal + dblValue(ReplaceLiteralChars(debtCtrl.Text))
                    End If
                Next


                ' Balanced: every account box past detCtrl that IsDebit accepts has its combo
                ' reset, disabled and set to edit value 0, and its debit, credit and account texts
                ' and error marks cleared.
                If cTotal = dTotal Then
                    Dim ctrlIndex As Int32
                    ctrlIndex = 0
                    Dim colCtrl As ArrayList
                    colCtrl = New ArrayList
                    For Each ctrl As Control In grp_Voucher.Controls
                        If ctrl.Name.Contains(VouAcc) And IsDebit(ctrl) Then
                            ctrlIndex = ReadControlNumber(ctrl)
                            If ctrlIndex > detCtrl Then
                                Dim comChild As WebCombo = CType(grp_Voucher.Controls(VouComIDPre & ctrlIndex.ToString(GDateDayFormat)), WebCombo)
                                setComboUser(Me, comChild)
                                setContinueValidations(comChild, False)
                                setComboEnabled(comChild, False)
                                setFirstEditValue(comChild, 0)

                                ' Files opened as mdeshed start the combo at edit value 2 instead
                                ' of 0.
                                If openfile = mdeshed Then
                                    setFirstEditValue(comChild, 2)
                                End If
                                Dim dbtTxt As Control
                                dbtTxt = grp_Voucher.Controls(YYDeb & ctrlIndex.ToString(GDateDayFormat))
                                Dim crdTxt As Control
                                crdTxt = grp_Voucher.Controls(YYCre & ctrlIndex.ToString(GDateDayFormat))

                                dbtTxt.Text = ""
                                crdTxt.Text = ""
                                ctrl.Text = ""
                                setErrorEmp(dbtTxt, Nothing)
                                setErrorEmp(crdTxt, Nothing)
                                setErrorEmp(ctrl, Nothing)
                            End If
                        End If

                    Next
                    Return True
                Else
                    ' Unbalanced: scan down from row 299 to the row after the sender and act only
                    ' on the first row whose credit box, tested first, or debit box IsDebit
                    ' accepts; Exit For on every path means at most one row changes.
                    For fcount = 299 To detCtrl + 1 Step -1
                        If IsDebit(grp_Voucher.Controls(YYCre & fcount.ToString(GDateDayFormat))) Then
                            Dim value As Double
                            ' For a credit row, a difference of zero or below, e.g. -50, is
                            ' formatted with gAmountFormat, passed through CNegative, negated and
                            ' reduced by ReduceAmt into the credit text; a positive difference
                            ' leaves the row as it is.
                            value = CalculateBalanceDifference(fcount)
                            If value <= gZeroDot_Zero Then

                                grp_Voucher.Controls(YYCre & fcount.ToString(GDateDayFormat)).Text = ReduceAmt(-CNegative(value.ToString(gAmountFormat)))

                                Exit For
                            Else
                                Exit For
                            End If
                        ElseIf IsDebit(grp_Voucher.Controls(YYDeb & fcount.ToString(GDateDayFormat))) Then

                            Dim value As Double
                            value = CalculateBalanceDifference(fcount)
                            ' For a debit row, a difference of zero or above, e.g. 50, is written
                            ' formatted into the debit box; a negative one leaves it as it is.
                            If value >= gZeroDot_Zero Then

                                grp_Voucher.Controls(YYDeb & fcount.ToString(GDateDayFormat)).Text = value.ToString(gAmountFormat)
                                Exit For
                            Else
                                Exit For
                            End If

                        End If
                    Next
                End If
            ElseIf _voucherMode = gFalse2 Then
                ' Same steps as the mode 0 branch; only the set of open-file kinds that start the
                ' combo at edit value 2 differs.
                detCtrl = ReadControlNumber(sender)
                cTotal = dblValue(gZero)
                dTotal = dblValue(gZero)

                For fcount = 0 To detCtrl
                    ctrlName = CType(grp_Voucher.Controls(YYCre & fcount.ToString(GDateDayFormat)), WebTextBox)

                    Dim debtCtrl As WebTextBox
                    debtCtrl = CType(grp_Voucher.Controls(YYDeb & fcount.ToString(GDateDayFormat)), WebTextBox)

                    If IsDebit(ctrlName) Then
                        cTotal = cTotal + dblValue(ReplaceLiteralChars(ctrlName.Text))
                    Else
                        dTotal = dTotal + dblValue(ReplaceLiteralChars(debtCtrl.Text))
                    End If
                Next

                If cTotal = dTotal Then
                    Dim ctrlIndex As Int32
                    ctrlIndex = 0
                    Dim colCtrl As ArrayList
                    colCtrl = New ArrayList
                    For Each ctrl As Control In grp_Voucher.Controls
                        If ctrl.Name.Contains(VouAcc) And IsDebit(ctrl) Then
                            ctrlIndex = ReadControlNumber(ctrl)
                            If ctrlIndex > detCtrl Then
                                Dim comChild As WebCombo = CType(grp_Voucher.Controls(VouComIDPre & ctrlIndex.ToString(GDateDayFormat)), WebCombo)
                                setComboUser(Me, comChild)
                                setContinueValidations(comChild, False)
                                setComboEnabled(comChild, False)
                                setFirstEditValue(comChild, 0)
                                ' Here mdeshed, moutput and mpkwack all start the combo at edit
                                ' value 2.
                                If openfile = mdeshed Or openfile = moutput Or openfile = mpkwack Then
                                    setFirstEditValue(comChild, 2)
                                End If
                                Dim dbtTxt As Control
                                dbtTxt = grp_Voucher.Controls(YYDeb & ctrlIndex.ToString(GDateDayFormat))
                                Dim crdTxt As Control
                                crdTxt = grp_Voucher.Controls(YYCre & ctrlIndex.ToString(GDateDayFormat))

                                dbtTxt.Text = ""
                                crdTxt.Text = ""
                                ctrl.Text = ""
                                setErrorEmp(dbtTxt, Nothing)
                                setErrorEmp(crdTxt, Nothing)
                                setErrorEmp(ctrl, Nothing)


                            End If
                        End If

                    Next
                    Return True
                Else
                    ' Same downward scan as in mode 0: the highest row found is the only one
                    ' written.
                    For fcount = 299 To detCtrl + 1 Step -1
                        If IsDebit(grp_Voucher.Controls(YYCre & fcount.ToString(GDateDayFormat))) Then
                            Dim value As Double
                            value = CalculateBalanceDifference(fcount)
                            If value <= gZeroDot_Zero Then

                                grp_Voucher.Controls(YYCre & fcount.ToString(GDateDayFormat)).Text = ReduceAmt(-CNegative(value.ToString(gAmountFormat)))

                                Exit For
                            Else
                                Exit For
                            End If
                        ElseIf IsDebit(grp_Voucher.Controls(YYDeb & fcount.ToString(GDateDayFormat))) Then

                            Dim value As Double
                            value = CalculateBalanceDifference(fcount)
                            If value >= gZeroDot_Zero Then

                                grp_Voucher.Controls(YYDeb & fcount.ToString(GDateDayFormat)).Text = value.ToString(gAmountFormat)
                                Exit For
                            Else
                                Exit For
                            End If

                        End If
                    Next
                End If
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Sums rows 0 to index - 1, each on one side: a row whose debit box IsDebit accepts adds its
    ''' CNegative debit value to netvalue, any other row adds its CNegative credit value to value,
    ''' and the result is credit minus debit. E.g. debit rows of 100 and 50 and a credit row of 200
    ''' give 200 - 150 = 50; index 0 gives 0.
    ''' </summary>
    Private Function CalculateBalanceDifference(ByVal index As Int32) As Double
        Dim value As Double
        Dim netvalue As Double

        For lop As Int32 = 0 To index - 1
            If IsDebit(grp_Voucher.Controls(YYDeb & lop.ToString(GDateDayFormat))) Then
                netvalue = netvalue + CNegative(grp_Voucher.Controls(YYDeb & lop.ToString(GDateDayFormat)).Text)
            Else
                value = value + CNegative(grp_Voucher.Controls(YYCre & lop.ToString(GDateDayFormat)).Text)
            End If
        Next

        Return value - netvalue
    End Function

    ''' <summary>
    ''' Only Enter acts. In mode 0 with minvest, or mode gFalse2 with mdeshed, moutput or mpkwack,
    ''' the rows are balanced first and a True result reconfigures the controls and ends the
    ''' handler; in every other case, and when balancing returns False, the next row's combo gets
    ''' continued validations enabled.
    ''' </summary>
    Private Sub HandleKeyDown2(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            If _voucherMode = 0 Then
                If openfile = minvest Then
                    Dim curCtrl As WebTextBox
                    curCtrl = sender
                    ' A True result means the rows up to this one balance, so the later rows were
                    ' just cleared and the controls are reconfigured instead of moving on.
                    If ValidateBalanceRows(curCtrl) Then
                        ConfigureVoucherControls()
                        Exit Sub
                    Else
                        Dim sen As Control = sender
                        Dim ind As Int32 = ReadControlNumber(sen)
                        Try
                            ' The next row is ind + 1; any exception from the lookup or the call
                            ' is ignored.
                            setContinueValidations(grp_Voucher.Controls(VouComIDPre & Val(ind + 1).ToString(GDateDayFormat)), True)
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    Dim curCtrl As Control
                    curCtrl = sender
                    Dim ind As Int32 = ReadControlNumber(curCtrl)
                    Try
                        ' Modes and file kinds without balancing go straight to enabling the next
                        ' row's combo.
                        setContinueValidations(grp_Voucher.Controls(VouComIDPre & Val(ind + 1).ToString(GDateDayFormat)), True)
                    Catch exc As Exception
                    End Try
                End If
            ElseIf _voucherMode = gFalse2 Then
                If openfile = mdeshed Or openfile = moutput Or openfile = mpkwack Then
                    Dim curCtrl As WebTextBox
                    curCtrl = sender
                    If ValidateBalanceRows(curCtrl) Then
                        ConfigureVoucherControls()
                        Exit Sub
                    Else
                        Dim sen As Control = sender
                        Dim ind As Int32 = ReadControlNumber(sen)
                        Try
                            setContinueValidations(grp_Voucher.Controls(VouComIDPre & Val(ind + 1).ToString(GDateDayFormat)), True)
                        Catch exc1 As Exception
                        End Try
                    End If
                Else
                    Dim curCtrl As Control
                    curCtrl = sender
                    Dim ind As Int32 = ReadControlNumber(curCtrl)
                    Try
                        setContinueValidations(grp_Voucher.Controls(VouComIDPre & Val(ind + 1).ToString(GDateDayFormat)), True)
                    Catch exc2 As Exception
                    End Try
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Replaces _auxDataSet with a new DataSet and initialises _remoteServer's connection with the
    ''' connection string plus source path, the password and the branch before asking it for data,
    ''' passing gtrnAccount, _deleteReason, the new set and gVoucherTable to GetDataSet.
    ''' </summary>
    Private Sub LoadDataSet()
        _auxDataSet = New DataSet
        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, GlobalFunctions.GetPassword, GBranch)
        _remoteServer.GetDataSet(AppSettings.Connection, gtrnAccount, _deleteReason, _auxDataSet, gVoucherTable)
    End Sub

    ''' <summary>
    ''' Returns False and shows a message at the first pair of rows whose account boxes both pass
    ''' IsDebit and hold identical text; True means no such pair exists. Each row is compared with
    ''' every later row, at most 44,850 pairs over the 300 rows, and the first match ends the
    ''' search.
    ''' </summary>
    Private Function HasDuplicateAccounts() As Boolean

        For row As Int32 = 0 To 299

            If IsDebit(grp_Voucher.Controls(VouAcc & row.ToString(GDateDayFormat))) Then
                For next1 As Int32 = row + 1 To 299


                    If IsDebit(grp_Voucher.Controls(VouAcc & next1.ToString(GDateDayFormat))) Then
                        If grp_Voucher.Controls(VouAcc & row.ToString(GDateDayFormat)).Text = grp_Voucher.Controls(VouAcc & next1.ToString(GDateDayFormat)).Text Then
                            Dim result As Microsoft.VisualBasic.MsgBoxResult
                            result = MsgBox(MsgCheckNoAndOpposite, MsgBoxStyle.Information)
                            Return False
                        End If
                    End If
                Next
            End If

        Next

        Return True
    End Function

End Class
