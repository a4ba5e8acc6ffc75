' Moves one share-capital row between a list view and its edit fields, recomputes the dependent
' totals as the user types, and colours fields blue when a matching row exists in _shareDataTable.
' Selecting a list row fills every field and sets _pageCount, lbl_memid and _currentYearCode, then
' loads the table and refreshes the colours. Ctrl+U on the list passes _pageCount to
' DeleteShareRecords and resets the form. Changing the year or share type recomputes the member id
' through UpdateMemberId. TextChanged handlers form a chain: the sub-paid and sub-not-paid fields
' feed the subscribed count and total, these are copied into the paid-up fields, and those drive
' txt_paidupshares.
Partial Class Frm_Detailsofsharecapital
    Inherits System.Windows.Forms.Form

    Private Sub LoadShareDetails(ByVal e As Object, ByVal f As System.EventArgs) Handles lst_sharedetails.SelectedIndexChanged
        ' A selection that is only being cleared loads nothing.
        If lst_sharedetails.SelectedItems.Count = 0 Then Exit Sub
        Try
            ' _pageCount keeps column 1 of the chosen row. A non-zero value is what lets Ctrl+U in
            ' SaveShareCapital act on this row, and the Catch sets it back to 0.
            _pageCount = lst_sharedetails.SelectedItems(0).SubItems(1).Text
            ' Column 4 picks the share-type entry. Changing the index fires
            ' RecalcPaidupSharesOnChange, which rewrites lbl_memid and _currentYearCode. Both are
            ' assigned again further down, so the stored row's values win.
            If (lst_sharedetails.SelectedItems(0).SubItems(4).Text) = "Preference" Then
                cmb_AuthShareType.SelectedIndex = 1
            Else
                cmb_AuthShareType.SelectedIndex = 0
            End If
            ' Setting the count and nominal fires RecalcAuthTotal, so the stored total is assigned
            ' right after to replace the computed one. The issued fields below follow the same
            ' order for RecalcIssuedTotal.
            txt_AuthShareNum.Text = lst_sharedetails.SelectedItems(0).SubItems(5).Text
            txt_AuthNominalvalue.Text = lst_sharedetails.SelectedItems(0).SubItems(6).Text
            txt_AuthTotalvalue.Text = lst_sharedetails.SelectedItems(0).SubItems(7).Text
            txt_IssuedShareNum.Text = lst_sharedetails.SelectedItems(0).SubItems(8).Text
            txt_IssuedNominalvalue.Text = lst_sharedetails.SelectedItems(0).SubItems(9).Text
            txt_IssuedTotalvalue.Text = lst_sharedetails.SelectedItems(0).SubItems(10).Text
            ' Writing the subscribed count and total also copies them into the paid-up count and
            ' total through their TextChanged handlers.
            txt_SubscribedShareNum.Text = lst_sharedetails.SelectedItems(0).SubItems(11).Text
            txt_SubscribedNominalvalue.Text = lst_sharedetails.SelectedItems(0).SubItems(12).Text
            txt_SubscribedTotalvalue.Text = lst_sharedetails.SelectedItems(0).SubItems(13).Text
            txt_PaidupShareNum.Text = lst_sharedetails.SelectedItems(0).SubItems(14).Text
            txt_unpaidbydirector.Text = lst_sharedetails.SelectedItems(0).SubItems(15).Text
            txt_unpaidbyother.Text = lst_sharedetails.SelectedItems(0).SubItems(16).Text
            txt_Forefeitedshare.Text = lst_sharedetails.SelectedItems(0).SubItems(17).Text
            txt_Forefeitedreissuedshare.Text = lst_sharedetails.SelectedItems(0).SubItems(18).Text
            ' Setting cmb_year fires UpdateMemberId as well. If neither comparison matches, the
            ' year selection is left as it was.
            If lst_sharedetails.SelectedItems(0).SubItems(19).Text = AppHelpers.AppSettings.Original Then
                cmb_year.SelectedIndex = 0
            ElseIf (lst_sharedetails.SelectedItems(0).SubItems(20).Text) = AppHelpers.AppSettings.Current Then
                cmb_year.SelectedIndex = 1
            End If
            txt_sharereserved.Text = lst_sharedetails.SelectedItems(0).SubItems(21).Text
            txt_amtofshare.Text = lst_sharedetails.SelectedItems(0).SubItems(22).Text
            txt_despofshare.Text = lst_sharedetails.SelectedItems(0).SubItems(23).Text
            txt_aggnumoffullypaid.Text = lst_sharedetails.SelectedItems(0).SubItems(24).Text
            txt_aggnumofbonusshare.Text = lst_sharedetails.SelectedItems(0).SubItems(25).Text
            txt_aggrnumofsharebouhtup.Text = lst_sharedetails.SelectedItems(0).SubItems(26).Text
            txt_orgpaidup.Text = lst_sharedetails.SelectedItems(0).SubItems(27).Text
            txt_termsofsecurity.Text = lst_sharedetails.SelectedItems(0).SubItems(28).Text
            txt_rightprefandrestriction.Text = lst_sharedetails.SelectedItems(0).SubItems(29).Text
            txt_detailsofpref.Text = lst_sharedetails.SelectedItems(0).SubItems(30).Text
            ' Each sub-paid and sub-not-paid assignment fires its TextChanged handler. That
            ' handler recomputes the subscribed count and total from these fields and, by copying,
            ' the paid-up count and total.
            txt_subpaidupShareNum.Text = lst_sharedetails.SelectedItems(0).SubItems(31).Text
            txt_subpaidupnominal.Text = lst_sharedetails.SelectedItems(0).SubItems(32).Text
            txt_subpaiduptotal.Text = lst_sharedetails.SelectedItems(0).SubItems(33).Text
            txt_subnotpaidupShareNum.Text = lst_sharedetails.SelectedItems(0).SubItems(34).Text
            txt_subnotpaidupnominal.Text = lst_sharedetails.SelectedItems(0).SubItems(35).Text
            txt_subnotpaiduptotal.Text = lst_sharedetails.SelectedItems(0).SubItems(36).Text
            txt_CallsUnpaidbyofficer.Text = lst_sharedetails.SelectedItems(0).SubItems(38).Text
            ' Assigned after the sub-paid fields so that the stored paid-up total replaces the
            ' value copied from the subscribed total.
            txt_PaidupTotalvalue.Text = lst_sharedetails.SelectedItems(0).SubItems(39).Text
            ' Uses the same "A" prefix as UpdateMemberId, so the keys built from lbl_memid match
            ' rows saved under this member.
            lbl_memid.Text = "A" + lst_sharedetails.SelectedItems(0).SubItems(40).Text
            btn_save.Text = "&Update"
            ' Any exception in this block, such as non-numeric text here, is reported by the
            ' Catch, which clears the form. The remaining steps are then skipped.
            _currentYearCode = CType(lst_sharedetails.SelectedItems(0).SubItems(42).Text, Int32)

            ' RefreshShareDetails filters _shareDataTable by _currentYearCode and builds keys from
            ' the share type and lbl_memid, so all three must be set before it runs.
            LoadShareTable()
            RefreshShareDetails()
        Catch ex As Exception
            ' On failure the form goes back to a fresh Save state with no loaded row.
            ClearInputFields()
            btn_save.Text = "&Save"
            _pageCount = 0
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Marks in blue each field whose key has a row in _shareDataTable for the current year code.
    ''' Unlike ValidateSharePrefixEntry, it checks only that the row exists, not that its value is
    ''' filled. Example: with share type text Preference and member A2, a row named
    ''' Preference_A2_issued_share_num_dm turns txt_IssuedShareNum blue.
    ''' </summary>
    Private Sub RefreshShareDetails()
        ResetValidation()
        Dim dtr() As DataRow
        ' memcode is compared as a number, so _currentYearCode is concatenated without quotes.
        dtr = _shareDataTable.Select("memcode=" & _currentYearCode)
        For ii As Integer = 0 To dtr.Length - 1
            ' Each row is tested against the keys in turn and colours at most one field. Rows
            ' whose names match no key are ignored.
            If CStr(dtr(ii).Item("rowname")) = Trim(cmb_AuthShareType.Text) & "_" & lbl_memid.Text & "_auth_share_num_dm" Then
                txt_AuthShareNum.ForeColor = Color.Blue
            ElseIf CStr(dtr(ii).Item("rowname")) = Trim(cmb_AuthShareType.Text) & "_" & lbl_memid.Text & "_auth_nominal_value_dm" Then
                txt_AuthNominalvalue.ForeColor = Color.Blue
            ElseIf CStr(dtr(ii).Item("rowname")) = Trim(cmb_AuthShareType.Text) & "_" & lbl_memid.Text & "_auth_total_value_dm" Then
                txt_AuthTotalvalue.ForeColor = Color.Blue
            ElseIf CStr(dtr(ii).Item("rowname")) = Trim(cmb_AuthShareType.Text) & "_" & lbl_memid.Text & "_issued_share_num_dm" Then
                txt_IssuedShareNum.ForeColor = Color.Blue
            ElseIf CStr(dtr(ii).Item("rowname")) = Trim(cmb_AuthShareType.Text) & "_" & lbl_memid.Text & "_issued_total_value_dm" Then
                txt_IssuedTotalvalue.ForeColor = Color.Blue
            ElseIf CStr(dtr(ii).Item("rowname")) = Trim(cmb_AuthShareType.Text) & "_" & lbl_memid.Text & "_amt_of_share_in_case_of_force_fed_shares_dm" Then
                txt_amtofshare.ForeColor = Color.Blue
            ElseIf CStr(dtr(ii).Item("rowname")) = Trim(cmb_AuthShareType.Text) & "_" & lbl_memid.Text & "_description_of_force_fed_shares_dm" Then
                txt_despofshare.ForeColor = Color.Blue
            ElseIf CStr(dtr(ii).Item("rowname")) = Trim(cmb_AuthShareType.Text) & "_" & lbl_memid.Text & "_subscribed_share_num_dm" Then
                txt_SubscribedShareNum.ForeColor = Color.Blue
            ElseIf CStr(dtr(ii).Item("rowname")) = Trim(cmb_AuthShareType.Text) & "_" & lbl_memid.Text & "_subscribed_total_value_dm" Then
                txt_SubscribedTotalvalue.ForeColor = Color.Blue
            ElseIf CStr(dtr(ii).Item("rowname")) = Trim(cmb_AuthShareType.Text) & "_" & lbl_memid.Text & "_paid_up_share_num_dm" Then
                txt_PaidupShareNum.ForeColor = Color.Blue
            ElseIf CStr(dtr(ii).Item("rowname")) = Trim(cmb_AuthShareType.Text) & "_" & lbl_memid.Text & "_paid_up_total_value_dm" Then
                txt_PaidupTotalvalue.ForeColor = Color.Blue
            ElseIf CStr(dtr(ii).Item("rowname")) = Trim(cmb_AuthShareType.Text) & "_" & lbl_memid.Text & "_unpaid_for_director_officer_dm" Then
                txt_unpaidbydirector.ForeColor = Color.Blue
            ElseIf CStr(dtr(ii).Item("rowname")) = Trim(cmb_AuthShareType.Text) & "_" & lbl_memid.Text & "_calls_unpaid_by_officer_dm" Then
                txt_CallsUnpaidbyofficer.ForeColor = Color.Blue
            ElseIf CStr(dtr(ii).Item("rowname")) = Trim(cmb_AuthShareType.Text) & "_" & lbl_memid.Text & "_unpaid_for_others_dm" Then
                txt_unpaidbyother.ForeColor = Color.Blue
            ElseIf CStr(dtr(ii).Item("rowname")) = Trim(cmb_AuthShareType.Text) & "_" & lbl_memid.Text & "_forefeited_shares_dm" Then
                txt_Forefeitedshare.ForeColor = Color.Blue
            ElseIf CStr(dtr(ii).Item("rowname")) = Trim(cmb_AuthShareType.Text) & "_" & lbl_memid.Text & "_forefeited_reissued_shares_dm" Then
                txt_Forefeitedreissuedshare.ForeColor = Color.Blue
            ElseIf CStr(dtr(ii).Item("rowname")) = Trim(cmb_AuthShareType.Text) & "_" & lbl_memid.Text & "_forefeited_reissued_shares_dm" Then
                txt_paidupshares.ForeColor = Color.Blue
            ElseIf CStr(dtr(ii).Item("rowname")) = Trim(cmb_AuthShareType.Text) & "_" & lbl_memid.Text & "_subscribed_not_paid_up_nominal_dm" Then
                txt_subnotpaidupnominal.ForeColor = Color.Blue
            ElseIf CStr(dtr(ii).Item("rowname")) = Trim(cmb_AuthShareType.Text) & "_" & lbl_memid.Text & "_paid_up_shares_dm" Then
                txt_paidupshares.ForeColor = Color.Blue
            End If
        Next
    End Sub

    Private Sub SaveShareCapital(ByVal e As Object, ByVal f As System.Windows.Forms.KeyEventArgs) Handles lst_sharedetails.KeyDown
        Try
            ' VB evaluates the comparison before And, so this is true only when Ctrl is held and
            ' the key is U.
            If f.Control And f.KeyCode = Keys.U Then
                ' _pageCount is 0 when no row has been loaded from the list, and also after a
                ' previous update or a failed load.
                If _pageCount = 0 Then
                    MsgBox("Nothing to Update.", MsgBoxStyle.Information)
                Else
                    Dim intte As Integer = 0
                    ' Val turns the stored text into a number, and CInt rounds it to the integer
                    ' id passed on.
                    intte = CInt(Val(_pageCount))
                    If MessageBox.Show("Are you sure you want to Update.", "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        ' After the user confirms, the id goes to DeleteShareRecords, the list is
                        ' reloaded and the form returns to Save mode with no loaded row.
                        DeleteShareRecords(intte)
                        LoadShareDetails()
                        ClearInputFields()
                        btn_save.Text = "&Save"
                        _pageCount = 0
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub ShowStatusMessage()
        ' Picks lbl_msg text from AppHelpers.AppSettings.DayFilter. Values other than 0 to 7 leave
        ' the label unchanged, and 4 and 7 give the same English text.
        Select Case AppHelpers.AppSettings.DayFilter
            Case 0
                lbl_msg.Text = ""
                Exit Select
            Case 1
                lbl_msg.Text = "ãÈáÛ ÇáãÏÝæÚ ÇáãßÊÊÈ"
                Exit Select
            Case 2
                lbl_msg.Text = "Ñàçåð Ñàçåð Ñàçåð Ñàçåð"
                Exit Select
            Case 3
                lbl_msg.Text = "ÒÈÊåÚÔÃÓÌÚÁåÊÎäÌ"
                Exit Select
            Case 4
                lbl_msg.Text = "Paid in amount on shares"
                Exit Select
            Case 5
                lbl_msg.Text = "Indbetalt bel¢b (nom. 3.790.000.-)"
                Exit Select
            Case 6
                lbl_msg.Text = "Eingezahlter Betrag auf Aktien (nom."
                Exit Select
            Case 7
                lbl_msg.Text = "Paid in amount on shares"
                Exit Select
        End Select
    End Sub

    Private Sub CloseForm(ByVal e As Object, ByVal f As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on KeyUp of the sub-paid count and nominal. Total = count × nominal, rounded to a whole
    ''' number before ScaleAndFormatAmount; e.g. 100 shares at 10 give "1000". The same fields'
    ''' TextChanged handler does identical work, so each keystroke recomputes twice with the same
    ''' result.
    ''' </summary>
    Private Sub RecalcSubpaidTotals(ByVal e As Object, ByVal f As System.Windows.Forms.KeyEventArgs) Handles txt_subpaidupShareNum.KeyUp, txt_subpaidupnominal.KeyUp
        Dim aintTotal As Decimal
        aintTotal = Val(txt_subpaidupShareNum.Text) * Val(txt_subpaidupnominal.Text)
        txt_subpaiduptotal.Text = ScaleAndFormatAmount(aintTotal.ToString("0"))
        ' Val yields 0 for blank or non-numeric text, so an empty sub-not-paid count adds nothing.
        ' Writing this field triggers CopySubscribedSharesToPaidup.
        txt_SubscribedShareNum.Text = Val(txt_subpaidupShareNum.Text) + Val(txt_subnotpaidupShareNum.Text)
        ' The totals are read back from their text boxes with Val, which takes only the leading
        ' numeric part of whatever ScaleAndFormatAmount wrote.
        txt_SubscribedTotalvalue.Text = ScaleAndFormatAmount(Val(txt_subpaiduptotal.Text) + Val(txt_subnotpaiduptotal.Text))
    End Sub

    ''' <summary>
    ''' Mirror of RecalcSubpaidTotals for the not-paid-up pair. Both rebuild the subscribed figures
    ''' from all four inputs, so either side may change first.
    ''' </summary>
    Private Sub RecalcSubnotpaidTotals(ByVal e As Object, ByVal f As System.Windows.Forms.KeyEventArgs) Handles txt_subnotpaidupShareNum.KeyUp, txt_subnotpaidupnominal.KeyUp
        Dim aintTotal As Decimal
        aintTotal = Val(txt_subnotpaidupShareNum.Text) * Val(txt_subnotpaidupnominal.Text)
        txt_subnotpaiduptotal.Text = ScaleAndFormatAmount(aintTotal.ToString("0"))
        txt_SubscribedShareNum.Text = Val(txt_subpaidupShareNum.Text) + Val(txt_subnotpaidupShareNum.Text)
        txt_SubscribedTotalvalue.Text = ScaleAndFormatAmount(Val(txt_subpaiduptotal.Text) + Val(txt_subnotpaiduptotal.Text))
    End Sub

    ''' <summary>
    ''' Clears the fields, computes the next member id for the selected year and share type, and
    ''' puts the button back into Save mode.
    ''' </summary>
    Private Sub ResetFormState(ByVal e As Object, ByVal f As System.EventArgs) Handles btn_ClearAll.Click
        ClearInputFields()
        UpdateMemberId()
        btn_save.Text = "&Save"
    End Sub

    ''' <summary>
    ''' Chooses the year code from the year text, then derives the next member id for the selected
    ''' share type.
    ''' </summary>
    Private Sub UpdateMemberId()
        ' Any exception is swallowed, leaving lbl_memid and _currentYearCode as far as they had
        ' been set.
        Try
            Dim str_memprefix As String = "A"
            _previousYearCode = 0
            ' The text Current Year maps to AppSettings.Original, and anything else maps to
            ' AppSettings.Current.
            If cmb_year.Text = "Current Year" Then
                _currentYearCode = AppHelpers.AppSettings.Original
            Else
                _currentYearCode = AppHelpers.AppSettings.Current
            End If
            If _shareDataSet2.Tables.Count > 0 Then
                If _shareDataSet2.Tables(0).Rows.Count > 0 Then
                    ' Next sequence = rows in datatesub with the same share type and contextref,
                    ' plus 1; e.g. two such rows give A3.
                    _previousYearCode = (_shareDataSet2.Tables("datatesub").Select("sharetype='" & Trim(cmb_AuthShareType.Text) & "' and contextref=" & _currentYearCode).Length) + 1
                    lbl_memid.Text = str_memprefix & CType(_previousYearCode, String)
                Else
                    ' When the first table is empty the sequence starts at A1. When the dataset
                    ' has no tables, lbl_memid keeps its old text.
                    _previousYearCode = 1
                    lbl_memid.Text = str_memprefix & CType(_previousYearCode, String)
                End If
            End If
        Catch EX As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The year and share-type selections both change the key prefix, so each recomputes the member
    ''' id.
    ''' </summary>
    Private Sub RecalcPaidupSharesOnLoad(ByVal e As Object, ByVal f As System.EventArgs) Handles cmb_year.SelectedIndexChanged
        UpdateMemberId()
    End Sub

    Private Sub RecalcPaidupSharesOnChange(ByVal e As Object, ByVal f As System.EventArgs) Handles cmb_AuthShareType.SelectedIndexChanged
        UpdateMemberId()
    End Sub

    Private Sub OnSharesNoteChanged(ByVal e As Object, ByVal f As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Opens Frm_txtblock modally, held in AppHelpers.FormRegistry.TextBlockForm and seeded with
    ''' the current terms text. The text box takes the edited htmltext only when TxtBlockSaved
    ''' reports a save; otherwise it is left as it was.
    ''' </summary>
    Private Sub EditTermsOfSecurity(ByVal e As Object, ByVal f As System.EventArgs) Handles txt_termsofsecurity.DoubleClick
        AppHelpers.FormRegistry.TextBlockForm = New Frm_txtblock()
        AppHelpers.FormRegistry.TextBlockForm.gettxt(txt_termsofsecurity.Text)
        Dim s As System.Windows.Forms.DialogResult = AppHelpers.FormRegistry.TextBlockForm.ShowDialog()
        If AppHelpers.FormRegistry.TextBlockForm.TxtBlockSaved() Then
            txt_termsofsecurity.Text = AppHelpers.FormRegistry.TextBlockForm.htmltext()
        End If
    End Sub

    Private Sub OnRemarkChanged(ByVal e As Object, ByVal f As System.EventArgs)
    End Sub

    Private Sub OnDetailChanged(ByVal e As Object, ByVal f As System.EventArgs)
    End Sub

    Private Sub RecalcPaidupShares(ByVal e As Object, ByVal f As System.EventArgs) Handles txt_PaidupTotalvalue.TextChanged, txt_unpaidbydirector.TextChanged, txt_unpaidbyother.TextChanged, txt_Forefeitedshare.TextChanged, txt_Forefeitedreissuedshare.TextChanged, txt_CallsUnpaidbyofficer.TextChanged
        ' Result = paid-up total − (director unpaid + other unpaid − forfeited − forfeited
        ' reissued + calls unpaid by officer). Example: 1000 − (100 + 50 − 20 − 10 + 5) = 875. It
        ' reruns when any of the six inputs changes, including when CopySubscribedTotalToPaidup
        ' writes the paid-up total.
        txt_paidupshares.Text = Val(txt_PaidupTotalvalue.Text) - (Val(txt_unpaidbydirector.Text) + Val(txt_unpaidbyother.Text) - Val(txt_Forefeitedshare.Text) - Val(txt_Forefeitedreissuedshare.Text) + Val(txt_CallsUnpaidbyofficer.Text))
    End Sub

    ''' <summary>
    ''' The paid-up total mirrors the subscribed total on each change, which then triggers
    ''' RecalcPaidupShares. A value typed directly into the paid-up total stays until the subscribed
    ''' total changes again.
    ''' </summary>
    Private Sub CopySubscribedTotalToPaidup(ByVal e As Object, ByVal f As System.EventArgs) Handles txt_SubscribedTotalvalue.TextChanged
        txt_PaidupTotalvalue.Text = txt_SubscribedTotalvalue.Text
    End Sub

    ''' <summary>
    ''' Issued total = nominal × count, rounded to a whole number before formatting; e.g. 500 shares
    ''' at 10 give "5000". Writing this total feeds no other computed field.
    ''' </summary>
    Private Sub RecalcIssuedTotal(ByVal e As Object, ByVal f As System.EventArgs) Handles txt_IssuedNominalvalue.TextChanged, txt_IssuedShareNum.TextChanged
        Dim aintTotal As Decimal
        aintTotal = Val(txt_IssuedNominalvalue.Text) * Val(txt_IssuedShareNum.Text)
        txt_IssuedTotalvalue.Text = ScaleAndFormatAmount(aintTotal.ToString("0"))
    End Sub

    ''' <summary>
    ''' The paid-up count follows the subscribed count the same way the paid-up total follows the
    ''' subscribed total.
    ''' </summary>
    Private Sub CopySubscribedSharesToPaidup(ByVal e As Object, ByVal f As System.EventArgs) Handles txt_SubscribedShareNum.TextChanged
        txt_PaidupShareNum.Text = txt_SubscribedShareNum.Text
    End Sub

    Private Sub OnAuthShareChanged(ByVal e As Object, ByVal f As System.EventArgs)
    End Sub

    ''' <summary>
    ''' The authorised total is computed like the issued total. A blank count or nominal makes it 0,
    ''' since Val returns 0.
    ''' </summary>
    Private Sub RecalcAuthTotal(ByVal e As Object, ByVal f As System.EventArgs) Handles txt_AuthNominalvalue.TextChanged, txt_AuthShareNum.TextChanged
        Dim aintTotal As Decimal
        aintTotal = Val(txt_AuthNominalvalue.Text) * Val(txt_AuthShareNum.Text)
        txt_AuthTotalvalue.Text = ScaleAndFormatAmount(aintTotal.ToString("0"))
    End Sub

    ''' <summary>
    ''' TextChanged twin of RecalcSubpaidTotals, so the totals also update when the fields are
    ''' filled from code, as LoadShareDetails does.
    ''' </summary>
    Private Sub RecalcSubpaidTotalsOnChange(ByVal e As Object, ByVal f As System.EventArgs) Handles txt_subpaidupShareNum.TextChanged, txt_subpaidupnominal.TextChanged
        Dim aintTotal As Decimal
        aintTotal = Val(txt_subpaidupShareNum.Text) * Val(txt_subpaidupnominal.Text)
        txt_subpaiduptotal.Text = ScaleAndFormatAmount(aintTotal.ToString("0"))
        txt_SubscribedShareNum.Text = Val(txt_subpaidupShareNum.Text) + Val(txt_subnotpaidupShareNum.Text)
        txt_SubscribedTotalvalue.Text = ScaleAndFormatAmount(Val(txt_subpaiduptotal.Text) + Val(txt_subnotpaiduptotal.Text))
    End Sub

    ''' <summary>
    ''' TextChanged twin of RecalcSubnotpaidTotals, covering values set from code as well as typed
    ''' ones.
    ''' </summary>
    Private Sub RecalcSubnotpaidTotalsOnChange(ByVal e As Object, ByVal f As System.EventArgs) Handles txt_subnotpaidupShareNum.TextChanged, txt_subnotpaidupnominal.TextChanged
        Dim aintTotal As Decimal
        aintTotal = Val(txt_subnotpaidupShareNum.Text) * Val(txt_subnotpaidupnominal.Text)
        txt_subnotpaiduptotal.Text = ScaleAndFormatAmount(aintTotal.ToString("0"))
        txt_SubscribedShareNum.Text = Val(txt_subpaidupShareNum.Text) + Val(txt_subnotpaidupShareNum.Text)
        txt_SubscribedTotalvalue.Text = ScaleAndFormatAmount(Val(txt_subpaiduptotal.Text) + Val(txt_subnotpaiduptotal.Text))
    End Sub

    ''' <summary>
    ''' Runs on KeyUp of every editable field and recolours only the field just typed in. The field
    ''' turns blue when _shareDataTable has a row with its key for the current year code and a
    ''' non-blank value, and black otherwise.
    ''' </summary>
    Private Sub ValidateSharePrefixEntry(ByVal e As Object, ByVal f As System.Windows.Forms.KeyEventArgs) Handles txt_AuthNominalvalue.KeyUp, txt_AuthShareNum.KeyUp, txt_AuthTotalvalue.KeyUp, txt_IssuedNominalvalue.KeyUp, txt_IssuedShareNum.KeyUp, txt_IssuedTotalvalue.KeyUp, txt_SubscribedNominalvalue.KeyUp, txt_SubscribedShareNum.KeyUp, txt_SubscribedTotalvalue.KeyUp, txt_PaidupTotalvalue.KeyUp, txt_PaidupShareNum.KeyUp, txt_Forefeitedshare.KeyUp, txt_unpaidbydirector.KeyUp, txt_unpaidbyother.KeyUp, txt_Forefeitedreissuedshare.KeyUp, txt_sharereserved.KeyUp, txt_amtofshare.KeyUp, txt_despofshare.KeyUp, txt_aggnumoffullypaid.KeyUp, txt_aggnumofbonusshare.KeyUp, txt_aggrnumofsharebouhtup.KeyUp, txt_orgpaidup.KeyUp, txt_termsofsecurity.KeyUp, txt_rightprefandrestriction.KeyUp, txt_detailsofpref.KeyUp, txt_subpaidupShareNum.KeyUp, txt_subpaidupnominal.KeyUp, txt_subpaiduptotal.KeyUp, txt_subnotpaidupShareNum.KeyUp, txt_subnotpaidupnominal.KeyUp, txt_subnotpaiduptotal.KeyUp, txt_CallsUnpaidbyofficer.KeyUp, txt_paidupshares.KeyUp
        _currentKeyText = ""
        ' The sender is cast to TextBox, which every handled event source is. Its Tag holds the
        ' field suffix used in the key.
        Dim g As System.Windows.Forms.TextBox = CType(e, System.Windows.Forms.TextBox)
        ' _currentKeyText is left holding the trimmed Tag of the last field typed in.
        _currentKeyText = Trim(Convert.ToString(g.Tag))
        ' Example: share type Preference, member A1 and Tag issued_share_num give
        ' Preference_A1_issued_share_num_dm, the same key form RefreshShareDetails checks.
        Dim strKey As String = Trim(cmb_AuthShareType.Text) & "_" & lbl_memid.Text & "_" & Trim(Convert.ToString(g.Tag)) & "_dm"
        Dim yy As DataTable = _shareDataTable
        Dim clm As String = "rowname='" & strKey & "' and memcode=" & _currentYearCode
        If yy.Select(clm).Length > 0 Then
            ' The first matching row decides. A value made only of spaces counts as blank.
            If Len(Trim(CStr(_shareDataTable.Select("rowname='" & strKey & "' and memcode=" & _currentYearCode)(0).Item("value")))) > 0 Then
                g.ForeColor = Color.Blue
            Else
                g.ForeColor = Color.Black
            End If
        Else
            g.ForeColor = Color.Black
        End If
    End Sub
End Class
