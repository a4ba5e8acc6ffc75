' Shifts the rows of a numbered voucher grid inside grp_Voucher by one position, either opening a
' slot or closing one, by copying each row's control state onto its neighbour. A row is the set of
' same-numbered cmb_GLCode, txt_GLCode, txt_GLBal, txtNarration, txt_DBAmt_GL and txt_CRAmt_GL
' controls, found by joining a prefix and the row number. ReadControlNumber on the passed text box
' gives the pivot row, and the direction flag chooses a descending or an ascending copy loop. No
' controls are created or removed; only Visible, Enabled, Tag, Text and the combo's SelectedIndex
' move.
Partial Class Frm_MultiVoucher
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' FwdOrBcwd = 1 pushes the rows after the pivot up by one; any other value pulls them down by
    ''' one. Every name used must exist for each row number from TotalCalculated + 1 through 800,
    ''' because Controls(name) yields Nothing for an unknown name and the property reads would then
    ''' throw.
    ''' </summary>
    Public Sub ReArrangeControls(ByVal txt As Microsoft.Web.WebUtil.WebTextBox, ByVal FwdOrBcwd As Integer)

        ' Rows at or below this pivot are never copied by either loop, apart from the combo
        ' selection set after the forward loop.
        Dim TotalCalculated As Integer = ReadControlNumber(txt)
        If FwdOrBcwd = 1 Then
            ' Runs from the top down so each row is copied upward before it is itself overwritten.
            ' For example, with TotalCalculated = 3, row 799 goes to 800 first, then 798 to 799,
            ' down to row 4 going to 5. If TotalCalculated is 799 or more, the loop runs zero
            ' times.
            For i As Integer = 799 To TotalCalculated + 1 Step -1
                ' Only rows whose GL code box is visible and has no Tag are moved; for any other
                ' row, the row above it keeps its old state. And evaluates both sides, so a
                ' missing txt_GLCode control throws.
                If grp_Voucher.Controls("txt_GLCode" & CStr(i)).Visible = True And grp_Voucher.Controls("txt_GLCode" & CStr(i)).Tag Is Nothing = True Then

                    '*************GL Code Rearrangement***************
                    grp_Voucher.Controls("cmb_GLCode" & CStr(i + 1)).Visible = grp_Voucher.Controls("cmb_GLCode" & CStr(i)).Visible
                    grp_Voucher.Controls("cmb_GLCode" & CStr(i + 1)).Enabled = grp_Voucher.Controls("cmb_GLCode" & CStr(i)).Enabled
                    grp_Voucher.Controls("cmb_GLCode" & CStr(i + 1)).Tag = grp_Voucher.Controls("cmb_GLCode" & CStr(i)).Tag
                    ' The selection is copied by index, so it carries the same item only if both
                    ' combos list the same items in the same order.
                    CType(grp_Voucher.Controls("cmb_GLCode" & CStr(i + 1)), WebControl.WebCombo).SelectedIndex = CType(grp_Voucher.Controls("cmb_GLCode" & CStr(i)), WebControl.WebCombo).SelectedIndex
                    grp_Voucher.Controls("txt_GLCode" & CStr(i + 1)).Visible = grp_Voucher.Controls("txt_GLCode" & CStr(i)).Visible
                    grp_Voucher.Controls("txt_GLCode" & CStr(i + 1)).Enabled = grp_Voucher.Controls("txt_GLCode" & CStr(i)).Enabled
                    grp_Voucher.Controls("txt_GLCode" & CStr(i + 1)).Tag = grp_Voucher.Controls("txt_GLCode" & CStr(i)).Tag
                    grp_Voucher.Controls("txt_GLCode" & CStr(i + 1)).Text = grp_Voucher.Controls("txt_GLCode" & CStr(i)).Text
                    '*************************************************
                    '*************GL BAL Rearrangement***************

                    grp_Voucher.Controls("txt_GLBal" & CStr(i + 1)).Visible = grp_Voucher.Controls("txt_GLBal" & CStr(i)).Visible
                    grp_Voucher.Controls("txt_GLBal" & CStr(i + 1)).Enabled = grp_Voucher.Controls("txt_GLBal" & CStr(i)).Enabled
                    grp_Voucher.Controls("txt_GLBal" & CStr(i + 1)).Tag = grp_Voucher.Controls("txt_GLBal" & CStr(i)).Tag
                    grp_Voucher.Controls("txt_GLBal" & CStr(i + 1)).Text = grp_Voucher.Controls("txt_GLBal" & CStr(i)).Text
                    '*************************************************
                    '*************GL Narration Rearrangement***************

                    grp_Voucher.Controls("txtNarration" & CStr(i + 1)).Visible = grp_Voucher.Controls("txtNarration" & CStr(i)).Visible
                    grp_Voucher.Controls("txtNarration" & CStr(i + 1)).Enabled = grp_Voucher.Controls("txtNarration" & CStr(i)).Enabled
                    grp_Voucher.Controls("txtNarration" & CStr(i + 1)).Tag = grp_Voucher.Controls("txtNarration" & CStr(i)).Tag
                    grp_Voucher.Controls("txtNarration" & CStr(i + 1)).Text = grp_Voucher.Controls("txtNarration" & CStr(i)).Text

                    '*************************************************
                    '*************GL DBAmount Rearrangement***************
                    grp_Voucher.Controls("txt_DBAmt_GL" & CStr(i + 1)).Visible = grp_Voucher.Controls("txt_DBAmt_GL" & CStr(i)).Visible
                    grp_Voucher.Controls("txt_DBAmt_GL" & CStr(i + 1)).Enabled = grp_Voucher.Controls("txt_DBAmt_GL" & CStr(i)).Enabled
                    grp_Voucher.Controls("txt_DBAmt_GL" & CStr(i + 1)).Tag = grp_Voucher.Controls("txt_DBAmt_GL" & CStr(i)).Tag
                    grp_Voucher.Controls("txt_DBAmt_GL" & CStr(i + 1)).Text = grp_Voucher.Controls("txt_DBAmt_GL" & CStr(i)).Text
                    '*************************************************
                    '*************GL CRAmount Rearrangement***************

                    grp_Voucher.Controls("txt_CRAmt_GL" & CStr(i + 1)).Visible = grp_Voucher.Controls("txt_CRAmt_GL" & CStr(i)).Visible
                    grp_Voucher.Controls("txt_CRAmt_GL" & CStr(i + 1)).Enabled = grp_Voucher.Controls("txt_CRAmt_GL" & CStr(i)).Enabled
                    grp_Voucher.Controls("txt_CRAmt_GL" & CStr(i + 1)).Tag = grp_Voucher.Controls("txt_CRAmt_GL" & CStr(i)).Tag
                    grp_Voucher.Controls("txt_CRAmt_GL" & CStr(i + 1)).Text = grp_Voucher.Controls("txt_CRAmt_GL" & CStr(i)).Text

                    If i = TotalCalculated + 1 Then
                        grp_Voucher.Controls("txtNarration" & CStr(i + 1)).Text = grp_Voucher.Controls("txtNarration" & CStr(i)).Text
                        grp_Voucher.Controls("txt_GLBal" & CStr(i + 1)).Text = grp_Voucher.Controls("txt_GLBal" & CStr(i)).Text
                    End If

                    '*************************************************

                End If
            Next


            ' After the loop, row TotalCalculated + 1 still holds its old values, now duplicated
            ' in the row above it; only its combo selection changes, taken from row
            ' TotalCalculated. The guard covers a missing combo for the new row, but row
            ' TotalCalculated's combo must exist or the read throws.
            If grp_Voucher.Controls("cmb_GLCode" & CStr(TotalCalculated + 1)) IsNot Nothing Then
                CType(grp_Voucher.Controls("cmb_GLCode" & CStr(TotalCalculated + 1)), WebControl.WebCombo).SelectedIndex = CType(grp_Voucher.Controls("cmb_GLCode" & CStr(TotalCalculated)), WebControl.WebCombo).SelectedIndex
            End If

        Else
            ' Ascends so each row reads its upper neighbour before that neighbour is overwritten.
            ' With TotalCalculated = 3, row 5 goes into 4, then 6 into 5, through row 800 into
            ' 799, while row 800 keeps its own state.
            For i As Integer = TotalCalculated + 1 To 799

                ' The test is made on the row being overwritten, before the copy. So whether row i
                ' receives row i + 1 depends on row i's current visibility and Tag, not on the
                ' incoming row's.
                If grp_Voucher.Controls("txt_GLCode" & CStr(i)).Visible = True And grp_Voucher.Controls("txt_GLCode" & CStr(i)).Tag Is Nothing = True Then

                    ' Focus is set on the combo of each row that gets rewritten, so after the loop
                    ' the active control is the combo of the last qualifying row.
                    Me.ActiveControl = grp_Voucher.Controls("cmb_GLCode" & CStr(i))

                    '*************GL Code Rearrangement***************
                    grp_Voucher.Controls("cmb_GLCode" & CStr(i)).Visible = grp_Voucher.Controls("cmb_GLCode" & CStr(i + 1)).Visible
                    grp_Voucher.Controls("cmb_GLCode" & CStr(i)).Enabled = grp_Voucher.Controls("cmb_GLCode" & CStr(i + 1)).Enabled
                    grp_Voucher.Controls("cmb_GLCode" & CStr(i)).Tag = grp_Voucher.Controls("cmb_GLCode" & CStr(i + 1)).Tag
                    CType(grp_Voucher.Controls("cmb_GLCode" & CStr(i)), WebControl.WebCombo).SelectedIndex = CType(grp_Voucher.Controls("cmb_GLCode" & CStr(i + 1)), WebControl.WebCombo).SelectedIndex
                    grp_Voucher.Controls("txt_GLCode" & CStr(i)).Visible = grp_Voucher.Controls("txt_GLCode" & CStr(i + 1)).Visible
                    grp_Voucher.Controls("txt_GLCode" & CStr(i)).Enabled = grp_Voucher.Controls("txt_GLCode" & CStr(i + 1)).Enabled
                    grp_Voucher.Controls("txt_GLCode" & CStr(i)).Tag = grp_Voucher.Controls("txt_GLCode" & CStr(i + 1)).Tag
                    grp_Voucher.Controls("txt_GLCode" & CStr(i)).Text = grp_Voucher.Controls("txt_GLCode" & CStr(i + 1)).Text
                    '*************************************************
                    '*************GL BAL Rearrangement***************

                    grp_Voucher.Controls("txt_GLBal" & CStr(i)).Visible = grp_Voucher.Controls("txt_GLBal" & CStr(i + 1)).Visible
                    grp_Voucher.Controls("txt_GLBal" & CStr(i)).Enabled = grp_Voucher.Controls("txt_GLBal" & CStr(i + 1)).Enabled
                    grp_Voucher.Controls("txt_GLBal" & CStr(i)).Tag = grp_Voucher.Controls("txt_GLBal" & CStr(i + 1)).Tag
                    grp_Voucher.Controls("txt_GLBal" & CStr(i)).Text = grp_Voucher.Controls("txt_GLBal" & CStr(i + 1)).Text
                    '*************************************************
                    '*************GL Narration Rearrangement***************

                    grp_Voucher.Controls("txtNarration" & CStr(i)).Visible = grp_Voucher.Controls("txtNarration" & CStr(i + 1)).Visible
                    grp_Voucher.Controls("txtNarration" & CStr(i)).Enabled = grp_Voucher.Controls("txtNarration" & CStr(i + 1)).Enabled
                    grp_Voucher.Controls("txtNarration" & CStr(i)).Tag = grp_Voucher.Controls("txtNarration" & CStr(i + 1)).Tag
                    grp_Voucher.Controls("txtNarration" & CStr(i)).Text = grp_Voucher.Controls("txtNarration" & CStr(i + 1)).Text

                    '*************************************************
                    '*************GL DBAmount Rearrangement***************
                    grp_Voucher.Controls("txt_DBAmt_GL" & CStr(i)).Visible = grp_Voucher.Controls("txt_DBAmt_GL" & CStr(i + 1)).Visible
                    grp_Voucher.Controls("txt_DBAmt_GL" & CStr(i)).Enabled = grp_Voucher.Controls("txt_DBAmt_GL" & CStr(i + 1)).Enabled
                    grp_Voucher.Controls("txt_DBAmt_GL" & CStr(i)).Tag = grp_Voucher.Controls("txt_DBAmt_GL" & CStr(i + 1)).Tag
                    grp_Voucher.Controls("txt_DBAmt_GL" & CStr(i)).Text = grp_Voucher.Controls("txt_DBAmt_GL" & CStr(i + 1)).Text
                    '*************************************************
                    '*************GL CRAmount Rearrangement***************

                    grp_Voucher.Controls("txt_CRAmt_GL" & CStr(i)).Visible = grp_Voucher.Controls("txt_CRAmt_GL" & CStr(i + 1)).Visible
                    grp_Voucher.Controls("txt_CRAmt_GL" & CStr(i)).Enabled = grp_Voucher.Controls("txt_CRAmt_GL" & CStr(i + 1)).Enabled
                    grp_Voucher.Controls("txt_CRAmt_GL" & CStr(i)).Tag = grp_Voucher.Controls("txt_CRAmt_GL" & CStr(i + 1)).Tag
                    grp_Voucher.Controls("txt_CRAmt_GL" & CStr(i)).Text = grp_Voucher.Controls("txt_CRAmt_GL" & CStr(i + 1)).Text
                    '*************************************************

                End If
            Next

        End If


    End Sub

End Class
