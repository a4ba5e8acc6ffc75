Imports System.Data.SqlClient

Imports WebControl
Imports WebControlCS

Partial Public Class Frm_MultiVoucher
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the entry form from the header row _currentDataRow and from the rows in _tempList and
    ''' _pendingItems. e is passed only to BuildVoucherList. A voucher type matching neither list
    ''' below leaves the form untouched.
    ''' </summary>
    Private Sub PopulateVoucherGrid(e As DataSet)
        ' CStr throws InvalidCastException when Voucher_Type is DBNull, so the header row must
        ' carry a type.
        Dim V$ = CStr(_currentDataRow.Item(Cv.O_Voucher.Voucher_Type))

        ' InStr returns the 1-based position of V$ within the list, or 0 when absent. If treats
        ' any non-zero position as True, so a match anywhere in the list enters this branch.
        If InStr(":CN:BCN:", V$) Then
            ' ptr is set to Br.E_ADD_EDIT.E_EDIT for every open mode in this branch, including
            ' approval, before any field is filled.
            ptr = Br.E_ADD_EDIT.E_EDIT
            ' Both header fields are read by column name from _currentDataRow. DataRow.Item throws
            ' ArgumentException when the row's table has no column of that name, so the header row
            ' needs LSC_ID and Posting Date columns even in open modes that fill nothing else.
            With Me
                ' _accountId and _creationDate are taken from the header row even when openfile
                ' matches none of the branches below.
                ._accountId = _currentDataRow.Item(Cv.O_Ledger_Supplier_Customer.LSC_ID)
                ' Cv.PP_WOFor returns its caption unchanged, so this reads the column literally
                ' named Posting Date. The journal date further down comes the same way from the
                ' column named Date.
                ._creationDate = _currentDataRow.Item(Cv.PP_WOFor("Posting Date"))
            End With
            ' The Br codes decide the fill. Code 1 enters this branch, and 8, 7, 3 and 2 enter the
            ' ElseIf below. Codes 4, 5 and 6 (new copy, duplicate, edit copy) match neither, so a
            ' CN or BCN voucher opened in those modes gets only ptr, the two header fields and the
            ' closing ConfigureVoucherControls call.
            If openfile = Br.Main_Form_Approve_Voucher Then
                ' The test and each split convert Compo_Name with CStr again, so a DBNull name
                ' throws InvalidCastException here before any box is written. A name that begins
                ' with dlt gives an empty description, and one that ends with it gives an empty
                ' transaction number: "Return~" gives "Return" and nothing after it.
                If CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name)).Contains(dlt) Then
                    ' Only the first dlt splits the name. Text before it becomes the description,
                    ' and everything after it becomes the transaction number, including any later
                    ' dlt. Example: "Return" & dlt & "R-17" gives "Return" and "R-17".
                    txt_Description.Text = CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name)).Substring(0, CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name)).IndexOf(dlt))
                    ' The +1 steps over exactly one character, so this split fits a dlt that is
                    ' one character long.
                    txt_TranNo.Text = CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name)).Substring(CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name)).IndexOf(dlt) + 1)
                Else
                    ' With no dlt present, txt_TranNo is not written and keeps whatever text it
                    ' already held.
                    txt_Description.Text = CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name))
                End If

                ' DateTimePicker.Value throws if the date is DBNull or outside the picker's
                ' MinDate to MaxDate range.
                dtp_JournalDate.Value = _currentDataRow.Item(Cv.PP_WOFor("Date"))
                ' _tempList rows are written before _pendingItems rows. Two rows with the same
                ' Flag address the same controls, so the later row's values stand. An empty list
                ' runs no iterations.
                For i As Integer = 0 To _tempList.Count - 1 Step 1
                    ' The loop bound _tempList.Count - 1 is read once, on entry. Each item is
                    ' assigned straight to a DataRow variable, so the list must hold DataRows.
                    Dim DR1 As DataRow = _tempList(i)

                    ' Val returns a Double, or 0 for text with no leading number, and CInt rounds
                    ' it before it is appended to the control name. Flag 3 selects the controls
                    ' named AA.LA_No & "3", AA.Sub_Ledger & "3" and AA.A_No & "3".
                    Dim flg = Val(DR1.Item(Cv.O_Voucher.Flag))
                    ' Controls(name) returns Nothing when no control has that name, and the later
                    ' txt.Text assignment then throws NullReferenceException. A control of another
                    ' type fails the conversion instead.
                    Dim cmb As WebControl.WebCombo = grp_Voucher.Controls(AA.LA_No & CInt(flg))
                    ' grp_Voucher.Controls(name) searches only the group box's direct children and
                    ' ignores case. Each row's combo, sub-ledger box and amount box must therefore
                    ' sit directly in grp_Voucher, not in a nested container.
                    Dim txt As Microsoft.Web.WebUtil.WebTextBox = grp_Voucher.Controls(AA.Sub_Ledger & CInt(flg))
                    ' txtacc is the row's amount box: its Text gets Amount and its Tag gets the
                    ' list BuildVoucherList returns. txt, the sub-ledger box, carries the
                    ' per-Booktp ArrayList in its Tag.
                    Dim txtacc As Microsoft.Web.WebUtil.WebTextBox = grp_Voucher.Controls(AA.A_No & CInt(flg))
                    ' In every row loop of this method, the combo goes through
                    ' EnableDisableControls with True first, before its choice is cleared or set
                    ' and before any ComboMode call on it.
                    Call EnableDisableControls(cmb, True)
                    ' setComboComID runs before setComboValue on every row unless _deleteMode is
                    ' 1.
                    If _deleteMode <> 1 Then setComboComID(cmb)
                    ' Val hands setComboValue a Double, for example 12 for an LA_No of "12".
                    ' setComboValue looks for that boxed Double in ItemData first. When IndexOf
                    ' finds nothing, it searches the item texts for CStr of the Double, "12", and
                    ' writes whatever index it got to SelectedIndex.
                    Call setComboValue(cmb, Val(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))
                    ' Approval and the rework modes leave the combo in ComboMode True after
                    ' loading it, while the _PRC and copy paths further down leave it in ComboMode
                    ' False.
                    Call ComboMode(cmb, True)
                    ' Rows whose Amount is not above Va.D0Val skip the Booktp branches and take
                    ' the plain ledger text below.
                    If Val(DR1.Item(Cv.O_Voucher.Amount)) > Va.D0Val Then
                        ' A positive-amount row whose Booktp matches none of the three branches
                        ' leaves its sub-ledger and amount boxes as they were, with no text, tag
                        ' or amount set.
                        If Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.No Then
                            ' Booktp 1 (Ty.No) enters here. Val turns "1" into 1.0, which compares
                            ' equal to the Integer constant.
                            Dim LSC As New ArrayList
                            ' Tag order differs per branch. Here it is LSC_ID then No, and LSC_ID
                            ' also leads the displayed text, so code reading txt.Tag must index it
                            ' by the same Booktp. Both entries are Doubles from Val.
                            LSC.AddRange({Val(DR1.Item(Cv.O_Voucher.LSC_ID)), Val(DR1.Item(Cv.O_Voucher.No))})
                            ' The text is built from these pieces in order, with AA.As2 between
                            ' them: LSC_ID (the Double at LSC(0), made text by &), NumberText of
                            ' No, NumberText of setgstrateoftax applied to HSN_ID, and Src.nll.
                            ' For LSC_ID 40, No 17 and HSN_ID 5, the pieces are 40, NumberText(17)
                            ' and NumberText(setgstrateoftax(5)).
                            txt.Text = LSC(0) & AA.As2 & NumberText(Val(DR1.Item(Cv.O_Voucher.No))) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll

                            ' The tag holds the two-entry list object itself, with LSC_ID at index
                            ' 0 and No at index 1. ListView_ItemChecked likewise keeps a box's
                            ' choice as an ArrayList in its Tag.
                            txt.Tag = LSC
                            Call EnableDisableControls(txt, True)
                            ' The sub-ledger box is enabled and set to ComboMode True in all three
                            ' Booktp branches and in the plain-ledger branch, whatever mode the
                            ' combo was left in.
                            Call ComboMode(txt, True)
                            ' LA_No reaches BuildVoucherList through CStr, Val and CInt. "12"
                            ' gives 12, "12.5" rounds to 12 and "13.5" to 14 under CInt's
                            ' round-half-to-even, and CStr throws on a DBNull LA_No. e is the
                            ' DataSet this method received.
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            ' CDbl throws on DBNull, and the Double is then converted to text with
                            ' the current culture's number formatting.
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                        ElseIf Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Sl Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Pr Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Sr Then
                            ' The ElseIf test uses Or, not OrElse, so Val(Booktp) is evaluated for
                            ' all three comparisons even when the first one already matches; the
                            ' branch taken is the same either way.
                            Dim GT As New ArrayList
                            ' This branch stores No first and LSC_ID second, the reverse of the
                            ' Ty.No branch.
                            GT.AddRange({Val(DR1.Item(Cv.O_Voucher.No)), Val(DR1.Item(Cv.O_Voucher.LSC_ID))})
                            ' Booktp 2, 3 or 4 (Ty.Sl, Ty.Pr, Ty.Sr) lands here. Unlike the Ty.No
                            ' branch, the shown text starts with No and leaves LSC_ID out,
                            ' although the tag keeps LSC_ID at index 1.
                            txt.Text = NumberText(Val(DR1.Item(Cv.O_Voucher.No))) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll
                            txt.Tag = GT

                            Call EnableDisableControls(txt, True)

                            Call ComboMode(txt, True)
                            ' For a given LA_No, txtacc gets the same BuildVoucherList result
                            ' whichever Booktp branch runs, so only txt's text and tag depend on
                            ' Booktp.
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))

                        ElseIf Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.spl Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Pyt Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Crc Then
                            ' Booktp 5, 6 or 7 (Ty.spl, Ty.Pyt, Ty.Crc) comes here. Any other
                            ' Booktp, such as 0 or 8, fails all three tests on a row whose amount
                            ' is above Va.D0Val.
                            Dim RT As New ArrayList
                            ' This branch stores No and name_no, so no LSC_ID is kept in the tag.
                            RT.AddRange({Val(DR1.Item(Cv.O_Voucher.No)), Val(DR1.Item(Cv.O_Voucher.name_no))})
                            ' Here No is joined as the raw Double from Val rather than through
                            ' NumberText as in the other two branches. It therefore shows in the
                            ' default Double-to-text form: 17 as "17", and 17.5 as "17.5" under a
                            ' culture that uses a decimal point.
                            txt.Text = Val(DR1.Item(Cv.O_Voucher.No)) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll

                            ' Index 1 of this tag is name_no, where the Ty.No branch keeps No and
                            ' the Sl/Pr/Sr branch keeps LSC_ID, so the meaning of index 1 changes
                            ' with the Booktp group.
                            txt.Tag = RT
                            Call EnableDisableControls(txt, True)
                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                        End If
                    Else
                        ' Val reads bracketed text such as "(12.50)" as 0, not as -12.5 the way
                        ' CNegative does. An Amount held in that form is therefore compared as 0
                        ' against Va.D0Val, and such a row also lands in this branch.
                        Dim RDR As New ArrayList
                        ' Here the first tag entry is the LA_No column as a String, not a Double
                        ' as in the branches above, and the second entry is Src.nll.
                        RDR.Add(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))
                        ' Src.nll fills the second slot, so this list has two entries like the
                        ' Booktp tags and index 1 exists on every row's tag.
                        RDR.Add(Src.nll)
                        ' GetVoucherText receives LA_No as an Integer through Val and CInt, with
                        ' no CStr step. For "12", both this call and the BuildVoucherList call
                        ' below get 12.
                        txt.Text = GetVoucherText(CInt(Val(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No))))
                        ' On plain-ledger rows, index 0 of the tag is a String, so code reading
                        ' txt.Tag cannot count on a Double there as it can for the Booktp rows.
                        txt.Tag = RDR
                        Call EnableDisableControls(txt, True)
                        Call ComboMode(txt, True)
                        txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                        txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                    End If
                Next
                ' This is the same per-row fill as the _tempList loop above, applied to
                ' _pendingItems afterwards.
                For i As Integer = 0 To _pendingItems.Count - 1 Step 1
                    ' _pendingItems rows are written after every _tempList row, into controls
                    ' addressed by their own Flag. A pending row whose Flag matches no _tempList
                    ' row fills a row of controls the first loop left untouched.
                    Dim DR1 As DataRow = _pendingItems(i)

                    ' A Flag of "0", or one with no leading digits, gives Val 0, and the names
                    ' become LA_No0, Sub_Ledger0 and A_No0. The row number is appended unpadded,
                    ' so Flag 7 gives LA_No7, not a two-digit 07 like the names GetNextAccControl
                    ' builds.
                    Dim flg = Val(DR1.Item(Cv.O_Voucher.Flag))
                    Dim cmb As WebControl.WebCombo = grp_Voucher.Controls(AA.LA_No & CInt(flg))
                    Dim txt As Microsoft.Web.WebUtil.WebTextBox = grp_Voucher.Controls(AA.Sub_Ledger & CInt(flg))
                    Dim txtacc As Microsoft.Web.WebUtil.WebTextBox = grp_Voucher.Controls(AA.A_No & CInt(flg))
                    Call EnableDisableControls(cmb, True)
                    ' setComboValue writes SelectedIndex in every case, so the combo's final
                    ' choice comes from that call whether or not the clear runs. A _deleteMode of
                    ' 1 only drops the step that first sets the index to -1.
                    If _deleteMode <> 1 Then setComboComID(cmb)
                    Call setComboValue(cmb, Val(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))
                    Call ComboMode(cmb, True)
                    If Val(DR1.Item(Cv.O_Voucher.Amount)) > Va.D0Val Then
                        ' Booktp is read again with Val for each comparison in the chain. A Booktp
                        ' of 6 fails the Ty.No test and the Sl/Pr/Sr test, then matches Ty.Pyt in
                        ' the third.
                        If Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.No Then
                            Dim LSC As New ArrayList
                            LSC.AddRange({Val(DR1.Item(Cv.O_Voucher.LSC_ID)), Val(DR1.Item(Cv.O_Voucher.No))})
                            txt.Text = LSC(0) & AA.As2 & NumberText(Val(DR1.Item(Cv.O_Voucher.No))) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll

                            txt.Tag = LSC
                            Call EnableDisableControls(txt, True)
                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                        ElseIf Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Sl Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Pr Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Sr Then
                            Dim GT As New ArrayList
                            GT.AddRange({Val(DR1.Item(Cv.O_Voucher.No)), Val(DR1.Item(Cv.O_Voucher.LSC_ID))})
                            txt.Text = NumberText(Val(DR1.Item(Cv.O_Voucher.No))) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll
                            txt.Tag = GT

                            Call EnableDisableControls(txt, True)

                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))

                        ElseIf Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.spl Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Pyt Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Crc Then
                            Dim RT As New ArrayList
                            RT.AddRange({Val(DR1.Item(Cv.O_Voucher.No)), Val(DR1.Item(Cv.O_Voucher.name_no))})
                            txt.Text = Val(DR1.Item(Cv.O_Voucher.No)) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll

                            txt.Tag = RT
                            Call EnableDisableControls(txt, True)
                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                        End If
                    Else
                        Dim RDR As New ArrayList
                        RDR.Add(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))
                        RDR.Add(Src.nll)
                        txt.Text = GetVoucherText(CInt(Val(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No))))
                        txt.Tag = RDR
                        Call EnableDisableControls(txt, True)
                        Call ComboMode(txt, True)
                        txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                        txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                    End If
                Next
            ElseIf openfile = Br.Main_Form_Rejected_To_Edit_Voucher Or openfile = Br.Main_Form_Edit_Voucher Or openfile = Br.Main_Form_Completed_Rejected_Voucher Or openfile = Br.Main_Form_Approved_Rejected_Voucher Then

                ' Rejected, edit, completed-rejected and approved-rejected opens fill the same
                ' fields as approval. The row loops differ only in the extra ComboMode(cmb, False)
                ' before the combo is loaded, and in the amount-box call in the second loop.
                If CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name)).Contains(dlt) Then
                    ' The split follows the same first-dlt rule as the approval branch, so "A~B~C"
                    ' puts "A" in the description and "B~C" in the transaction number.
                    txt_Description.Text = CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name)).Substring(0, CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name)).IndexOf(dlt))
                    txt_TranNo.Text = CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name)).Substring(CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name)).IndexOf(dlt) + 1)
                Else
                    txt_Description.Text = CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name))
                End If

                ' The date is assigned before any row is loaded. If the picker rejects the Date
                ' column, the method stops with the description and number already written and
                ' every row still unset.
                dtp_JournalDate.Value = _currentDataRow.Item(Cv.PP_WOFor("Date"))

                For i As Integer = 0 To _tempList.Count - 1 Step 1
                    Dim DR1 As DataRow = _tempList(i)

                    Dim flg = Val(DR1.Item(Cv.O_Voucher.Flag))
                    Dim cmb As WebControl.WebCombo = grp_Voucher.Controls(AA.LA_No & CInt(flg))
                    Dim txt As Microsoft.Web.WebUtil.WebTextBox = grp_Voucher.Controls(AA.Sub_Ledger & CInt(flg))
                    Dim txtacc As Microsoft.Web.WebUtil.WebTextBox = grp_Voucher.Controls(AA.A_No & CInt(flg))

                    Call EnableDisableControls(cmb, True)
                    ' In this mode, ComboMode(cmb, False) comes before setComboComID and
                    ' setComboValue and ComboMode(cmb, True) comes after, bracketing the loading
                    ' of the combo.
                    Call ComboMode(cmb, False)
                    If _deleteMode <> 1 Then setComboComID(cmb)
                    Call setComboValue(cmb, Val(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))
                    Call ComboMode(cmb, True)
                    If Val(DR1.Item(Cv.O_Voucher.Amount)) > Va.D0Val Then
                        If Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.No Then
                            Dim LSC As New ArrayList
                            LSC.AddRange({Val(DR1.Item(Cv.O_Voucher.LSC_ID)), Val(DR1.Item(Cv.O_Voucher.No))})
                            txt.Text = LSC(0) & AA.As2 & NumberText(Val(DR1.Item(Cv.O_Voucher.No))) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll
                            txt.Tag = LSC
                            Call EnableDisableControls(txt, True)
                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                        ElseIf Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Sl Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Pr Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Sr Then
                            Dim GT As New ArrayList
                            GT.AddRange({Val(DR1.Item(Cv.O_Voucher.No)), Val(DR1.Item(Cv.O_Voucher.LSC_ID))})
                            txt.Text = NumberText(Val(DR1.Item(Cv.O_Voucher.No))) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll
                            txt.Tag = GT
                            Call EnableDisableControls(txt, True)
                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))

                        ElseIf Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.spl Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Pyt Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Crc Then
                            Dim RT As New ArrayList
                            RT.AddRange({Val(DR1.Item(Cv.O_Voucher.No)), Val(DR1.Item(Cv.O_Voucher.name_no))})
                            txt.Text = Val(DR1.Item(Cv.O_Voucher.No)) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll
                            txt.Tag = RT
                            Call EnableDisableControls(txt, True)
                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                        End If
                    Else
                        Dim RDR As New ArrayList
                        RDR.Add(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))
                        RDR.Add(Src.nll)
                        txt.Text = GetVoucherText(CInt(Val(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No))))
                        txt.Tag = RDR
                        Call EnableDisableControls(txt, True)
                        Call ComboMode(txt, True)
                        txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                        txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                    End If
                Next
                For i As Integer = 0 To _pendingItems.Count - 1 Step 1
                    Dim DR1 As DataRow = _pendingItems(i)

                    Dim flg = Val(DR1.Item(Cv.O_Voucher.Flag))
                    Dim cmb As WebControl.WebCombo = grp_Voucher.Controls(AA.LA_No & CInt(flg))
                    Dim txt As Microsoft.Web.WebUtil.WebTextBox = grp_Voucher.Controls(AA.Sub_Ledger & CInt(flg))
                    Dim txtacc As Microsoft.Web.WebUtil.WebTextBox = grp_Voucher.Controls(AA.A_No & CInt(flg))

                    Call EnableDisableControls(cmb, True)
                    Call ComboMode(cmb, False)
                    If _deleteMode <> 1 Then setComboComID(cmb)
                    Call setComboValue(cmb, Val(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))
                    Call ComboMode(cmb, True)
                    If Val(DR1.Item(Cv.O_Voucher.Amount)) > Va.D0Val Then
                        If Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.No Then
                            Dim LSC As New ArrayList
                            LSC.AddRange({Val(DR1.Item(Cv.O_Voucher.LSC_ID)), Val(DR1.Item(Cv.O_Voucher.No))})
                            txt.Text = LSC(0) & AA.As2 & NumberText(Val(DR1.Item(Cv.O_Voucher.No))) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll
                            txt.Tag = LSC
                            Call EnableDisableControls(txt, True)
                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                        ElseIf Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Sl Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Pr Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Sr Then
                            Dim GT As New ArrayList
                            GT.AddRange({Val(DR1.Item(Cv.O_Voucher.No)), Val(DR1.Item(Cv.O_Voucher.LSC_ID))})
                            txt.Text = NumberText(Val(DR1.Item(Cv.O_Voucher.No))) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll
                            txt.Tag = GT
                            Call EnableDisableControls(txt, True)
                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))

                        ElseIf Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.spl Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Pyt Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Crc Then
                            Dim RT As New ArrayList
                            RT.AddRange({Val(DR1.Item(Cv.O_Voucher.No)), Val(DR1.Item(Cv.O_Voucher.name_no))})
                            txt.Text = Val(DR1.Item(Cv.O_Voucher.No)) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll
                            txt.Tag = RT
                            Call EnableDisableControls(txt, True)
                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                        End If
                    Else
                        Dim RDR As New ArrayList
                        RDR.Add(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))
                        RDR.Add(Src.nll)
                        txt.Text = GetVoucherText(CInt(Val(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No))))
                        txt.Tag = RDR
                        Call EnableDisableControls(txt, True)
                        Call ComboMode(txt, True)
                        ' Only this branch, in the _pendingItems loop, also passes the amount box
                        ' to EnableDisableControls. The matching branch of the _tempList loop
                        ' above does not.
                        Call EnableDisableControls(txtacc, True)
                        ' EnableDisableControls runs on the amount box before its tag and text are
                        ' set, so the box is already enabled when BuildVoucherList's result and
                        ' the amount are written into it.
                        txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                        txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                    End If
                Next

            End If
            ' Runs after every row is filled, and also when openfile matched no branch above, in
            ' which case the description, date and rows are left unset.
            ConfigureVoucherControls()
            ' SetMaskXValue sets the picker to DateTimePickerFormat.Short and returns True on
            ' every call, so decimalplcase is True after this line. The call also runs when no
            ' open mode matched and the picker kept its earlier date.
            Dim decimalplcase As Boolean = WV.SetMaskXValue(dtp_JournalDate)

        ElseIf InStr(":_PRC:", V$) Then

            ' The _PRC branch sets ptr and the header values the same way as the CN/BCN branch.
            ptr = Br.E_ADD_EDIT.E_EDIT
            ' A voucher type reaches this branch only when InStr finds it in ":_PRC:" and not in
            ' ":CN:BCN:", which is tested first. Both "_PRC" and "PRC" arrive here.
            With Me
                ._accountId = _currentDataRow.Item(Cv.O_Ledger_Supplier_Customer.LSC_ID)
                ' Of the codes the CN/BCN branch fills, 2, 3 and 8 match neither test below. For a
                ' _PRC voucher opened in those modes, only ptr, these two header fields and the
                ' closing steps take effect.
                ._creationDate = _currentDataRow.Item(Cv.PP_WOFor("Posting Date"))
            End With
            ' Approval, edit and edit-copy opens take this path for _PRC. Open modes other than
            ' these and the copy modes further down leave the description, date and rows unset.
            If openfile = Br.Main_Form_Approve_Voucher Or openfile = Br.Main_Form_Edit_Voucher Or openfile = Br.Main_Form_Edit_Copy_Voucher Then
                ' Compo_Name is split at its first dlt exactly as for CN and BCN vouchers, so a
                ' given header row yields the same description and number in either branch.
                If CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name)).Contains(dlt) Then
                    txt_Description.Text = CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name)).Substring(0, CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name)).IndexOf(dlt))
                    txt_TranNo.Text = CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name)).Substring(CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name)).IndexOf(dlt) + 1)
                Else
                    txt_Description.Text = CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name))
                End If

                dtp_JournalDate.Value = _currentDataRow.Item(Cv.PP_WOFor("Date"))
                ' A row that throws, for example when no control carries its Flag's name, stops
                ' the method at that row. Rows before it stay written, while later rows,
                ' ConfigureVoucherControls and the picker format step do not run.
                For i As Integer = 0 To _tempList.Count - 1 Step 1
                    Dim DR1 As DataRow = _tempList(i)

                    Dim flg = Val(DR1.Item(Cv.O_Voucher.Flag))
                    Dim cmb As WebControl.WebCombo = grp_Voucher.Controls(AA.LA_No & CInt(flg))
                    Dim txt As Microsoft.Web.WebUtil.WebTextBox = grp_Voucher.Controls(AA.Sub_Ledger & CInt(flg))
                    Dim txtacc As Microsoft.Web.WebUtil.WebTextBox = grp_Voucher.Controls(AA.A_No & CInt(flg))
                    Call EnableDisableControls(cmb, True)
                    If _deleteMode <> 1 Then setComboComID(cmb)
                    Call setComboValue(cmb, Val(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))
                    ' In this branch the combo is left with ComboMode False after its value is
                    ' set, whereas the CN/BCN approval path ends with True.
                    Call ComboMode(cmb, False)
                    ' The combo is left in ComboMode False here, but the row's sub-ledger box
                    ' still gets ComboMode True in every branch below, so on _PRC vouchers the
                    ' combo and the box end in different modes.
                    If Val(DR1.Item(Cv.O_Voucher.Amount)) > Va.D0Val Then
                        If Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.No Then
                            Dim LSC As New ArrayList
                            LSC.AddRange({Val(DR1.Item(Cv.O_Voucher.LSC_ID)), Val(DR1.Item(Cv.O_Voucher.No))})
                            txt.Text = LSC(0) & AA.As2 & NumberText(Val(DR1.Item(Cv.O_Voucher.No))) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll

                            txt.Tag = LSC
                            Call EnableDisableControls(txt, True)
                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                        ElseIf Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Sl Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Pr Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Sr Then
                            Dim GT As New ArrayList
                            GT.AddRange({Val(DR1.Item(Cv.O_Voucher.No)), Val(DR1.Item(Cv.O_Voucher.LSC_ID))})
                            txt.Text = NumberText(Val(DR1.Item(Cv.O_Voucher.No))) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll
                            txt.Tag = GT

                            Call EnableDisableControls(txt, True)

                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))

                        ElseIf Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.spl Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Pyt Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Crc Then
                            Dim RT As New ArrayList
                            RT.AddRange({Val(DR1.Item(Cv.O_Voucher.No)), Val(DR1.Item(Cv.O_Voucher.name_no))})
                            txt.Text = Val(DR1.Item(Cv.O_Voucher.No)) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll

                            txt.Tag = RT
                            Call EnableDisableControls(txt, True)
                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                        End If
                    Else
                        Dim RDR As New ArrayList
                        RDR.Add(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))
                        RDR.Add(Src.nll)
                        txt.Text = GetVoucherText(CInt(Val(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No))))
                        txt.Tag = RDR
                        Call EnableDisableControls(txt, True)
                        Call ComboMode(txt, True)
                        txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                        txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                    End If
                Next
                ' This is the same per-row fill as the _tempList loop above, applied to
                ' _pendingItems afterwards, so a shared Flag keeps the pending row's values.
                For i As Integer = 0 To _pendingItems.Count - 1 Step 1
                    ' Pending rows in this branch also leave their combos in ComboMode False.
                    ' Unlike the CN/BCN rework loop, the plain-ledger branch here does not pass
                    ' the amount box to EnableDisableControls.
                    Dim DR1 As DataRow = _pendingItems(i)

                    Dim flg = Val(DR1.Item(Cv.O_Voucher.Flag))
                    Dim cmb As WebControl.WebCombo = grp_Voucher.Controls(AA.LA_No & CInt(flg))
                    Dim txt As Microsoft.Web.WebUtil.WebTextBox = grp_Voucher.Controls(AA.Sub_Ledger & CInt(flg))
                    Dim txtacc As Microsoft.Web.WebUtil.WebTextBox = grp_Voucher.Controls(AA.A_No & CInt(flg))
                    Call EnableDisableControls(cmb, True)
                    If _deleteMode <> 1 Then setComboComID(cmb)
                    Call setComboValue(cmb, Val(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))
                    Call ComboMode(cmb, False)
                    If Val(DR1.Item(Cv.O_Voucher.Amount)) > Va.D0Val Then
                        If Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.No Then
                            Dim LSC As New ArrayList
                            LSC.AddRange({Val(DR1.Item(Cv.O_Voucher.LSC_ID)), Val(DR1.Item(Cv.O_Voucher.No))})
                            txt.Text = LSC(0) & AA.As2 & NumberText(Val(DR1.Item(Cv.O_Voucher.No))) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll

                            txt.Tag = LSC
                            Call EnableDisableControls(txt, True)
                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                        ElseIf Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Sl Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Pr Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Sr Then
                            Dim GT As New ArrayList
                            GT.AddRange({Val(DR1.Item(Cv.O_Voucher.No)), Val(DR1.Item(Cv.O_Voucher.LSC_ID))})
                            txt.Text = NumberText(Val(DR1.Item(Cv.O_Voucher.No))) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll
                            txt.Tag = GT

                            Call EnableDisableControls(txt, True)

                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))

                        ElseIf Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.spl Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Pyt Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Crc Then
                            Dim RT As New ArrayList
                            RT.AddRange({Val(DR1.Item(Cv.O_Voucher.No)), Val(DR1.Item(Cv.O_Voucher.name_no))})
                            txt.Text = Val(DR1.Item(Cv.O_Voucher.No)) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll

                            txt.Tag = RT
                            Call EnableDisableControls(txt, True)
                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                        End If
                    Else
                        Dim RDR As New ArrayList
                        RDR.Add(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))
                        RDR.Add(Src.nll)
                        txt.Text = GetVoucherText(CInt(Val(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No))))
                        txt.Tag = RDR
                        Call EnableDisableControls(txt, True)
                        Call ComboMode(txt, True)
                        txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                        ' In every branch of every loop, the amount box's Tag is set before its
                        ' Text, so a TextChanged handler on the box would already see the new tag.
                        txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                    End If
                Next
            ElseIf openfile = Br.Main_Form_Create_New_Copy_Of_Voucher Or openfile = Br.Main_Form_Duplicate_Active_Voucher Then
                ' New-copy and duplicate opens load the same description, number, date and rows as
                ' the saved voucher.
                If CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name)).Contains(dlt) Then
                    ' New-copy (4) and duplicate (5) opens fill the description, number and date
                    ' here, even though ptr was set to E_EDIT for them as for every _PRC open.
                    txt_Description.Text = CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name)).Substring(0, CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name)).IndexOf(dlt))
                    txt_TranNo.Text = CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name)).Substring(CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name)).IndexOf(dlt) + 1)
                Else
                    txt_Description.Text = CStr(_currentDataRow.Item(Cv.O_Voucher.Compo_Name))
                End If

                dtp_JournalDate.Value = _currentDataRow.Item(Cv.PP_WOFor("Date"))
                For i As Integer = 0 To _tempList.Count - 1 Step 1
                    Dim DR1 As DataRow = _tempList(i)

                    Dim flg = Val(DR1.Item(Cv.O_Voucher.Flag))
                    Dim cmb As WebControl.WebCombo = grp_Voucher.Controls(AA.LA_No & CInt(flg))
                    Dim txt As Microsoft.Web.WebUtil.WebTextBox = grp_Voucher.Controls(AA.Sub_Ledger & CInt(flg))
                    Dim txtacc As Microsoft.Web.WebUtil.WebTextBox = grp_Voucher.Controls(AA.A_No & CInt(flg))
                    Call EnableDisableControls(cmb, True)
                    ' For copies, ComboMode False is applied both before and after the value is
                    ' loaded, so the combo ends in the False mode.
                    Call ComboMode(cmb, False)
                    If _deleteMode <> 1 Then setComboComID(cmb)
                    Call setComboValue(cmb, Val(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))

                    Call ComboMode(cmb, False)
                    ' From here each copy row is filled as in the _PRC edit loop: the per-Booktp
                    ' tag order, the plain-ledger text from GetVoucherText and the amount from
                    ' CDbl all match.
                    If Val(DR1.Item(Cv.O_Voucher.Amount)) > Va.D0Val Then
                        If Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.No Then
                            Dim LSC As New ArrayList
                            LSC.AddRange({Val(DR1.Item(Cv.O_Voucher.LSC_ID)), Val(DR1.Item(Cv.O_Voucher.No))})
                            txt.Text = LSC(0) & AA.As2 & NumberText(Val(DR1.Item(Cv.O_Voucher.No))) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll

                            txt.Tag = LSC
                            Call EnableDisableControls(txt, True)
                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                        ElseIf Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Sl Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Pr Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Sr Then
                            Dim GT As New ArrayList
                            GT.AddRange({Val(DR1.Item(Cv.O_Voucher.No)), Val(DR1.Item(Cv.O_Voucher.LSC_ID))})
                            txt.Text = NumberText(Val(DR1.Item(Cv.O_Voucher.No))) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll
                            txt.Tag = GT

                            Call EnableDisableControls(txt, True)

                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))

                        ElseIf Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.spl Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Pyt Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Crc Then
                            Dim RT As New ArrayList
                            RT.AddRange({Val(DR1.Item(Cv.O_Voucher.No)), Val(DR1.Item(Cv.O_Voucher.name_no))})
                            txt.Text = Val(DR1.Item(Cv.O_Voucher.No)) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll

                            txt.Tag = RT
                            Call EnableDisableControls(txt, True)
                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                        End If
                    Else
                        Dim RDR As New ArrayList
                        RDR.Add(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))
                        RDR.Add(Src.nll)
                        txt.Text = GetVoucherText(CInt(Val(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No))))
                        txt.Tag = RDR
                        Call EnableDisableControls(txt, True)
                        Call ComboMode(txt, True)
                        txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                        txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                    End If

                Next
                ' The pending rows of a copy get the same combo handling as its _tempList rows,
                ' with ComboMode False applied both before and after the row's LA_No is set.
                For i As Integer = 0 To _pendingItems.Count - 1 Step 1
                    Dim DR1 As DataRow = _pendingItems(i)

                    Dim flg = Val(DR1.Item(Cv.O_Voucher.Flag))
                    Dim cmb As WebControl.WebCombo = grp_Voucher.Controls(AA.LA_No & CInt(flg))
                    Dim txt As Microsoft.Web.WebUtil.WebTextBox = grp_Voucher.Controls(AA.Sub_Ledger & CInt(flg))
                    Dim txtacc As Microsoft.Web.WebUtil.WebTextBox = grp_Voucher.Controls(AA.A_No & CInt(flg))
                    Call EnableDisableControls(cmb, True)
                    Call ComboMode(cmb, False)
                    If _deleteMode <> 1 Then setComboComID(cmb)
                    Call setComboValue(cmb, Val(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))

                    Call ComboMode(cmb, False)
                    If Val(DR1.Item(Cv.O_Voucher.Amount)) > Va.D0Val Then
                        If Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.No Then
                            Dim LSC As New ArrayList
                            LSC.AddRange({Val(DR1.Item(Cv.O_Voucher.LSC_ID)), Val(DR1.Item(Cv.O_Voucher.No))})
                            txt.Text = LSC(0) & AA.As2 & NumberText(Val(DR1.Item(Cv.O_Voucher.No))) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll

                            txt.Tag = LSC
                            Call EnableDisableControls(txt, True)
                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                        ElseIf Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Sl Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Pr Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Sr Then
                            Dim GT As New ArrayList
                            GT.AddRange({Val(DR1.Item(Cv.O_Voucher.No)), Val(DR1.Item(Cv.O_Voucher.LSC_ID))})
                            txt.Text = NumberText(Val(DR1.Item(Cv.O_Voucher.No))) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll
                            txt.Tag = GT

                            Call EnableDisableControls(txt, True)

                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))

                        ElseIf Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.spl Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Pyt Or Val(DR1.Item(Cv.O_Voucher.Booktp)) = Ty.Crc Then
                            Dim RT As New ArrayList
                            RT.AddRange({Val(DR1.Item(Cv.O_Voucher.No)), Val(DR1.Item(Cv.O_Voucher.name_no))})
                            txt.Text = Val(DR1.Item(Cv.O_Voucher.No)) & AA.As2 & NumberText(setgstrateoftax(Val(DR1.Item(Cv.O_Voucher.HSN_ID)))) & AA.As2 & Src.nll

                            txt.Tag = RT
                            Call EnableDisableControls(txt, True)
                            Call ComboMode(txt, True)
                            txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                            txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                        End If
                    Else
                        Dim RDR As New ArrayList
                        RDR.Add(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))
                        RDR.Add(Src.nll)
                        txt.Text = GetVoucherText(CInt(Val(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No))))
                        txt.Tag = RDR
                        Call EnableDisableControls(txt, True)
                        Call ComboMode(txt, True)
                        ' As in the CN/BCN rework path, only the plain-ledger branch of the
                        ' _pendingItems loop passes the amount box to EnableDisableControls.
                        Call EnableDisableControls(txtacc, True)
                        txtacc.Tag = BuildVoucherList(CInt(Val(CStr(DR1.Item(Cv.I_Debit_Ledger_Accounts.LA_No)))), e)
                        ' Even on this branch, where Amount was not above Va.D0Val, the amount box
                        ' receives the row's Amount through CDbl, so an amount at or below that
                        ' bound is still shown in the box.
                        txtacc.Text = CDbl(DR1.Item(Cv.O_Voucher.Amount))
                    End If

                Next

            End If
            ' This is the same post-fill step as in the CN/BCN branch, and it runs even when
            ' openfile matched none of the modes above.
            ConfigureVoucherControls()
            ' The picker is switched to the short date pattern only after ConfigureVoucherControls
            ' has run, so whatever date it now holds, loaded above or left from before, is shown
            ' in that pattern.
            Dim decimalplcase As Boolean = WV.SetMaskXValue(dtp_JournalDate)

        End If

    End Sub

End Class
