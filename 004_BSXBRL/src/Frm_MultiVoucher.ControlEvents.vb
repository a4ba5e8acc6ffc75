' Handles the voucher form's control events: it prepares the ledger combos and row controls of the
' voucher group, tracks a section state as the user saves and enters the description, and shows
' the debit/credit difference from the ledger dataset. It also deletes the current record, opens
' the details dialog, and saves or restores the first combo's index in a text file. OnSaveStep
' drives ConfigureVoucherControls and moves _activeSection from 0 to 1, and OnDescriptionEnter
' then moves it from 1 to 2. Row controls are found by a name prefix plus a row number, so
' designer names must follow that pattern.
Imports App

Partial Public Class Frm_MultiVoucher
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The first table's Debit_Amount and Credit_Amount columns are summed by
    ''' UpdateDifferenceDisplay.
    ''' </summary>
    Dim _ledgerDataSet As System.Data.DataSet
    ''' <summary>
    ''' Picks the branch in ConfigureVoucherControls; any value other than 0 or 4 leaves the
    ''' controls untouched.
    ''' </summary>
    Dim flg As Integer

    ''' <summary>
    ''' Scans grp_Voucher for amount boxes that are enabled, visible and not tagged "1", and whose
    ''' number from ReadControlNumber is 1, 2 or 8. For each one it sets up the matching WebCombo,
    ''' calls SetLedger, and appends the row's amount box, combo, cheque date, amount box again and
    ''' code box to Arr1. SetbackG then runs over those items.
    ''' </summary>
    Private Sub ConfigureVoucherControls()
        Dim i As Integer
        Dim cb As WebControl.WebCombo
        If flg = 0 Then

            i = 2
            Dim Arr1 As New ArrayList
            For Each b As Control In grp_Voucher.Controls
                If (b.Name Like "txt_Amount*" And b.Enabled = True And b.Tag <> "1" And b.Visible = True) Then
                    i = ReadControlNumber(b)
                    If (i = 1 Or i = 2 Or i = 8) Then
                        cb = CType(grp_Voucher.Controls("WebCombo" & (i & "")), WebControl.WebCombo)
                        SetupLedgerCombo(cb)
                        SetLedger()
                        cb.IsFieldEmpty = False
                        cb.Enabled = True
                        ' Index 2 is kept unless openfile is 0, in which case the combo ends on
                        ' index 0.
                        cb.SelectedIndex = 2
                        If openfile = 0 Then
                            cb.SelectedIndex = 0
                        End If
                        Dim txeCHeck As Control = grp_Voucher.Controls("txt_Code" & (i & ""))
                        Dim txeleg As Control = grp_Voucher.Controls("WebCombo" & (i & ""))
                        Dim txeDate As Control = grp_Voucher.Controls("txt_Cheque_Date" & (i & ""))
                        Dim txeAmt As Control = grp_Voucher.Controls("txt_Amount" & (i & ""))

                        Dim inscheck As Integer = Arr1.Add(b)
                        Dim inslegdt As Integer = Arr1.Add(txeleg)
                        Dim instdate As Integer = Arr1.Add(txeDate)
                        Dim insamt As Integer = Arr1.Add(txeAmt)
                        Dim inscode As Integer = Arr1.Add(txeCHeck)

                    End If
                End If

            Next

            ' Starts at index 1, so the first amount box added is skipped; with one matching row
            ' Arr1 holds 5 items, and indexes 1–4 (combo, date, amount, code) get SetbackG.
            For i = 1 To Arr1.Count - 1
                SetbackG(Arr1(i))

            Next
        ElseIf flg = 4 Then
            Dim ii As Integer
            Dim cb1 As WebControl.WebCombo
            ii = 2
            Dim Arr1 As New ArrayList
            For Each b As Control In grp_Voucher.Controls
                If (b.Name Like "txt_Amount*" And b.Enabled = True And b.Tag <> "1" And b.Visible = True) Then
                    ii = ReadControlNumber(b)
                    If (ii = 1 Or ii = 2 Or ii = 8) Then
                        cb1 = CType(grp_Voucher.Controls("WebCombo" & (ii & "")), WebControl.WebCombo)
                        SetupLedgerCombo(cb1)
                        SetLedger()
                        cb1.IsFieldEmpty = False
                        cb1.Enabled = True
                        cb1.SelectedIndex = 2

                        ' Reassigns the same index 2, so in this branch the combo ends on index 2
                        ' for every openfile value.
                        If openfile = 1 Or openfile = 2 Or openfile = 3 Then
                            cb1.SelectedIndex = 2
                        End If

                        Dim txeCHeck As Control = grp_Voucher.Controls("txt_Code" & (ii & ""))
                        Dim txeleg As Control = grp_Voucher.Controls("WebCombo" & (ii & ""))
                        Dim txeDate As Control = grp_Voucher.Controls("txt_Cheque_Date" & (ii & ""))
                        Dim txeAmt As Control = grp_Voucher.Controls("txt_Amount" & (ii & ""))

                        Dim inscheck As Integer = Arr1.Add(b)
                        Dim inslegdt As Integer = Arr1.Add(txeleg)
                        Dim instdate As Integer = Arr1.Add(txeDate)
                        Dim insamt As Integer = Arr1.Add(txeAmt)
                        Dim inscode As Integer = Arr1.Add(txeCHeck)

                    End If
                End If

            Next

            For ii = 1 To Arr1.Count - 1

                SetbackG(Arr1(ii))

            Next
        End If
    End Sub


    ''' <summary>
    ''' Alternates on each call. From section 0 it configures the row controls, refreshes totals
    ''' through FillTot, moves to section 1 and validates the description if it is editable. From
    ''' any other section it only resets to 0.
    ''' </summary>
    Private Sub OnSaveStep(ByVal sender As Object, ByVal e As System.EventArgs)
        If _activeSection = 0 Then
            lblmessage.Text = "Select Chq.No"
            ConfigureVoucherControls()
            FillTot()
            _activeSection = 1
            If Not txt_Description.ReadOnly = True Then
                Dim sd As Boolean = MainValidation_txt(txt_Description)
            End If
        Else
            _activeSection = 0
        End If
    End Sub
    Private Sub OnDescriptionKeyDown(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Comparison binds tighter than And, so this reads as Control And (KeyCode = A): Ctrl+A
        ' loads the file and puts _currency into the description.
        If (e.Control And e.KeyCode = Keys.A) Then
            LoadFile()
            txt_Description.Text = _currency
        End If
    End Sub
    Private Sub OnDescriptionEnter(ByVal sender As Object, _
        ByVal e As System.EventArgs)
        ' Only moves 1 to 2; from 0 or 2 the section stays as it is, but the message is always
        ' cleared.
        If _activeSection = 1 Then
            _activeSection = 2
        End If
        lblmessage.Text = ""
    End Sub
    Private Sub HandleFormKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            ' Enter runs HandleToolTip100 across AllFields(); the returned flag is not checked.
            Dim sa As Boolean = HandleToolTip100(Me, AllFields(), True, False, False, True)
        End If
    End Sub
    Private Sub OnDescriptionKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            Dim st As Boolean = MainValidation_txt(txt_Description)
        End If
    End Sub
    ''' <summary>
    ''' Hidden text boxes lose their text and tag, so a hidden field carries no leftover value.
    ''' </summary>
    Private Sub OnFieldValidating(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim txt As Microsoft.Web.WebUtil.WebTextBox
        txt = CType(sender, Microsoft.Web.WebUtil.WebTextBox)
        If txt.Visible = False Then
            txt.Text = ""
            txt.Tag = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Returns the first of txt_Code1 to txt_Code3 whose ListView is showing, or Nothing when none
    ''' is. An exception ends the search and returns whatever was found before it.
    ''' </summary>
    Private Function FindVoucherControl() As Control
        Dim cb As Control = Nothing
        Try
            For i As Integer = 1 To 3
                If CType(grp_Voucher.Controls("txt_Code" & Val(i).ToString("")), Microsoft.Web.WebUtil.WebTextBox).ListView.Visible Then
                    cb = grp_Voucher.Controls("txt_Code" & Val(i).ToString(""))
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
        Return cb

    End Function
    ''' <summary>
    ''' Writes the net balance into the credit box for row Index. For example, debits 500 and
    ''' credits 300 show "200 cr", debits 300 and credits 500 show "200 Dr", and equal sums show an
    ''' empty box. Both boxes are then disabled.
    ''' </summary>
    Private Sub UpdateDifferenceDisplay(Index As Integer, TotalCol As Integer)
        Dim DrSum As Double = 0
        Dim crSum As Double = 0
        Dim txtname1 As String = "txt_Debit_Amount" & Val(Index).ToString("")
        Dim txtname2 As String = "txt_Credit_Amount" & Val(Index).ToString("")
        Try
            ' The empty filter sums every row; if Compute or dbl throws, for example on a missing
            ' table or column, the sum counts as 0.
            DrSum = dbl(_ledgerDataSet.Tables(0).Compute("sum(Debit_Amount)", ""))
        Catch ex As Exception
            DrSum = 0
        End Try
        Try
            crSum = dbl(_ledgerDataSet.Tables(0).Compute("sum(Credit_Amount)", ""))
        Catch ex As Exception
            crSum = 0
        End Try

        If (DrSum - crSum) > 0 Then
            Dim ctrl As Control = grp_Voucher.Controls(txtname2)
            crSum = DrSum - crSum
            SetText(ctrl, CStr(crSum) & " " & "cr")

            ' Each branch refreshes the tag from the new text through TagText, so tag and text
            ' stay matched.
            SetTag(grp_Voucher.Controls(txtname2), TagText(grp_Voucher.Controls(txtname2)))
        ElseIf (DrSum - crSum) < 0 Then
            crSum = crSum - DrSum
            SetText(grp_Voucher.Controls(txtname2), CStr(crSum) & " " & "Dr")
            SetTag(grp_Voucher.Controls(txtname2), TagText(grp_Voucher.Controls(txtname2)))
        Else
            SetText(grp_Voucher.Controls(txtname2), "")
            SetTag(grp_Voucher.Controls(txtname2), TagText(grp_Voucher.Controls(txtname2)))
        End If
        SetEnable(grp_Voucher.Controls(txtname1), False)
        SetEnable(grp_Voucher.Controls(txtname2), False)

    End Sub

    Private Sub ToggleMessageText(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lbl As Label = CType(sender, Label)
        If lbl.Text.Contains("") And lbl.Text.Contains("") Then
            lbl.Text = Replace(lbl.Text, "", "")
            lbl.Text = Replace(lbl.Text, "", "")
            Return
        End If
        If lbl.Text.Contains("") And lbl.Text.Contains("") Then
            lbl.Text = Replace(lbl.Text, "", "")
            lbl.Text = Replace(lbl.Text, "", "")
        End If
    End Sub

    ''' <summary>
    ''' Delete stays disabled while lblmessage2 is visible.
    ''' </summary>
    Private Sub HandleMessageChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If lblmessage2.Visible Then
            btn_Delete.Enabled = False
            Return
        End If
        btn_Delete.Enabled = True
    End Sub

    ''' <summary>
    ''' Deletes only in edit mode and after a Yes answer. _deleteReason is cleared before the call
    ''' and read afterwards: a non-empty reason is shown and stops the process. With _deleteMode 0
    ''' the form is reset for the same openfile; otherwise it closes.
    ''' </summary>
    Private Sub OnDeleteClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If _isEditMode Then
            If MessageBox.Show("", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                _deleteReason = ""
                _voucherBll.deleteRecord(CStr(_recordId), _deleteReason)
                If _deleteReason <> "" Then
                    MessageBox.Show(_deleteReason)
                    Return
                End If
                If _deleteMode = 0 Then
                    InitialFormSetting(openfile)
                    Return
                End If
                Me.Close()
            End If
        End If
    End Sub

    Private Sub OnNoOpEvent(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Keeps one FrmVoucherDetails in FormRegistry. When there is none, or it has been disposed, a
    ''' new one gets _optionValue and is shown modally. A live instance is only passed to
    ''' MainValidation_txt. Eliminateapostrophy runs before and GetFormat after, on every path.
    ''' </summary>
    Private Sub OnDetailsClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Eliminateapostrophy(Me)
        If FormRegistry.VoucherDetailsForm Is Nothing Then
            FormRegistry.VoucherDetailsForm = New FrmVoucherDetails
            FormRegistry.VoucherDetailsForm.SendOption1(_optionValue)
            FormRegistry.VoucherDetailsForm.ShowDialog()
        Else
            If FormRegistry.VoucherDetailsForm.IsDisposed Then
                FormRegistry.VoucherDetailsForm = New FrmVoucherDetails
                FormRegistry.VoucherDetailsForm.SendOption1(_optionValue)
                FormRegistry.VoucherDetailsForm.ShowDialog()

            Else
                Dim ab As Boolean = MainValidation_txt(FormRegistry.VoucherDetailsForm)
            End If
        End If

        GetFormat(Me)
    End Sub
    Public Sub getid(ByVal Voucher_id As Decimal, ByVal V_mdfy As String)
    End Sub
    Private Sub OnUnusedHook()
    End Sub
    Private Sub ReadVoucherState(e As Object, f As System.Windows.Forms.KeyPressEventArgs)
    End Sub
    Private Sub OnAmountKeyPress(ByVal e As Object, ByVal f As System.Windows.Forms.KeyPressEventArgs)
    End Sub
    ''' <summary>
    ''' Restores WebCombo1's index only when the first account row's trimmed Customer_Type is "C".
    ''' It reads the same file that SaveSelectionToFile writes; any other type selects 0.
    ''' </summary>
    Private Sub LoadSavedSelection()

        If Trim(Acc_Mst_DataSet.Tables(0).Rows(0)("Customer_Type")) = "C" Then
            Try
                Dim fr As System.IO.StreamReader = System.IO.File.OpenText(Application.StartupPath & Acc_Mst_DataSet.Tables(0).Rows(0)("Acc_ID") & "\" & UserName & "\" & Ft & "\FinancialTerms.txt")
                ' A missing first line or a non-numeric one makes CInt throw, and so does an
                ' out-of-range index on the next line; all of these are logged and fall back to 0.
                Dim getCustType As Integer = CInt(fr.ReadLine())
                fr.Close()
                fr = Nothing
                GC.Collect()
                WebCombo1.SelectedIndex = getCustType
            Catch ex As Exception
                writeerror(ex)
                WebCombo1.SelectedIndex = 0
            End Try
        Else
            WebCombo1.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Reloads the ledger list and then overwrites the file with WebCombo1's index; CreateText
    ''' replaces any earlier content. If the folder is missing or the write fails, the error is
    ''' logged and the index is simply not saved.
    ''' </summary>
    Private Sub SaveSelectionToFile(sender As System.Object, e As System.EventArgs)
        loadledgerlist()
        Try
            Dim readbook As System.IO.StreamWriter = System.IO.File.CreateText(Application.StartupPath & Acc_Mst_DataSet.Tables(0).Rows(0)("Acc_ID") & "\" & UserName & "\" & Ft & "\FinancialTerms.txt")
            readbook.WriteLine(getstring(WebCombo1.SelectedIndex))

            readbook.Flush()
            readbook.Close()
            readbook = Nothing
            GC.Collect()
        Catch ex As Exception
            writeerror(ex)
        End Try
    End Sub
End Class
