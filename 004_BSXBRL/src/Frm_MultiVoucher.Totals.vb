' Keeps the voucher's debit and credit totals in step with the numbered amount boxes in
' grp_Voucher, and handles entry, combo and ledger-list events on the form. SumDebitColumn and
' SumCreditColumn scan the numbered boxes for RecalculateTotals and FillTot. HandleAmountEntry,
' GetDebitCreditDifference and the two copy handlers then read the resulting total text back.
' Shared fields openfile, _entryMode, _activeSection, _keyStateFlag and _isEditMode pick each
' handler's branch; SetOpenFileMode1 to 5 change openfile and ApplyAutoFillSetting changes
' _isEditMode, each then rerunning InitialFormSetting. HandleEntryEnter records the focused box in
' _activeControl, which the ledger-list handlers later fill and pass to an editor routine.
Option Strict Off
Imports App
Partial Public Class Frm_MultiVoucher
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the box that last raised HandleEntryEnter while _activeSection was 0.
    ''' OnLedgerSelectionChanged and OnLedgerKeyDown dereference it directly, so it must be set
    ''' before those handlers run.
    ''' </summary>
    Dim _activeControl As Control

    ''' <summary>
    ''' Recomputes totals after an amount change. When the Decimal.Compare result (always -1, 0 or
    ''' 1) passes the test, both totals are rebuilt from every numbered box. Otherwise only the
    ''' edited box's column is re-summed, and that row's account balance is adjusted by the entered
    ''' amount. Every exception is swallowed, so a missing control or non-numeric Tag leaves totals
    ''' or balance as they were.
    ''' </summary>
    Private Sub RecalculateTotals(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Decimal.Compare(_debitTotalAmount, Decimal.Zero) > ManifestKeyHolder.GetInt(532484) Then
                ' Both accumulators start from stored seed values, and Val adds only the leading
                ' number of each box, so "" adds 0 and "12abc" adds 12.
                Dim MaxCreTot As Double = ManifestKeyHolder.GetConstant(532488)
                Dim MaxDebTot As Double = ManifestKeyHolder.GetConstant(532496)
                Dim CreditNos As Int32
                For CreditNos = ManifestKeyHolder.GetInt(532504) To ManifestKeyHolder.GetInt(532512) Step ManifestKeyHolder.GetInt(532508)
                    ' ControlCollection's string indexer returns Nothing for a name it lacks, so
                    ' gaps in the numbered boxes are skipped. Each index adds its credit box and
                    ' its debit box, when present, to their own totals.
                    If Not IsNothing(grp_Voucher.Controls(ManifestDataHolder.GetString2(601047) & Format(CreditNos, ManifestDataHolder.GetString2(150242)))) Then
                        MaxCreTot = MaxCreTot + Val(grp_Voucher.Controls(ManifestDataHolder.GetString2(601047) & Format(CreditNos, ManifestDataHolder.GetString2(150242))).Text)
                    End If
                    If Not IsNothing(grp_Voucher.Controls(ManifestDataHolder.GetString2(601068) & Format(CreditNos, ManifestDataHolder.GetString2(150242)))) Then
                        MaxDebTot = MaxDebTot + Val(grp_Voucher.Controls(ManifestDataHolder.GetString2(601068) & Format(CreditNos, ManifestDataHolder.GetString2(150242))).Text)
                    End If
                Next
                ' Under Option Strict Off the Double converts to Text implicitly, so this path
                ' writes the totals unformatted, unlike FillTot and the other branch, which use
                ' Format.
                txt_DebTotal.Text = MaxDebTot
                txt_CreTotal.Text = MaxCreTot
            Else
                Try
                    ' The implicit cast needs a WebTextBox sender; any other sender throws here
                    ' and the inner Catch ends the handler.
                    Dim txt_Dr As Microsoft.Web.WebUtil.WebTextBox = sender
                    ' Takes a fixed-length piece from the end of the sender's name. Appended to
                    ' other prefixes below, it addresses the same row's sibling controls, so every
                    ' control of a row must share that name ending.
                    Dim accLstname As String = Mid(txt_Dr.Name, Len(txt_Dr.Name) - ManifestKeyHolder.GetInt(532516), ManifestKeyHolder.GetInt(532520))

                    ' Only the column the sender belongs to is re-summed. A name with neither
                    ' marker leaves both totals alone but still runs the balance update below.
                    If txt_Dr.Name.Contains(ManifestDataHolder.GetString2(266866)) Then
                        txt_DebTotal.Text = Format(SumDebitColumn(), ManifestDataHolder.GetString2(58274))
                    ElseIf txt_Dr.Name.Contains(ManifestDataHolder.GetString2(266877)) Then
                        txt_CreTotal.Text = Format(SumCreditColumn(), ManifestDataHolder.GetString2(58274))
                    End If
                    ' A missing account control yields Nothing, and the .Text access then throws
                    ' into the Catch, skipping the balance update.
                    Dim credit_AccName As String = grp_Voucher.Controls(ManifestDataHolder.GetString2(600999) & accLstname).Text
                    Dim DrCrType As String = ""
                    ' The Tag is read as text here to choose the label and as a number by CDbl
                    ' below, so it must satisfy both reads for the update to finish.
                    If CStr(grp_Voucher.Controls(ManifestDataHolder.GetString2(601575) & accLstname).Tag).Contains(ManifestDataHolder.GetString2(218210)) Then
                        DrCrType = ManifestDataHolder.GetString2(598933)
                    Else
                        DrCrType = ManifestDataHolder.GetString2(598952)
                    End If
                    ' If the row's account text matches the chosen label, the entered amount is
                    ' added to the Tag balance; otherwise it is subtracted. The label also picks
                    ' which of two suffixes is appended. With Tag 500 and entry 200 the result is
                    ' 700 on a match and 300 otherwise, before formatting. Tag is never written,
                    ' so each edit recomputes from the same base instead of compounding.
                    If App.StringComparer.CompareString(credit_AccName, DrCrType, ManifestKeyHolder.GetInt(532524) <> 0) = 0 Then
                        If App.StringComparer.CompareString(DrCrType, ManifestDataHolder.GetString2(598933), ManifestKeyHolder.GetInt(532528) <> 0) = 0 Then
                            Dim credit_AmntLst As Control = grp_Voucher.Controls(ManifestDataHolder.GetString2(601575) & accLstname)
                            credit_AmntLst.AccessibleName = Format(CDbl(grp_Voucher.Controls(ManifestDataHolder.GetString2(601575) & accLstname).Tag) + Val(txt_Dr.Text), ManifestDataHolder.GetString2(58274)) & ManifestDataHolder.GetString2(604248)
                        Else
                            Dim credit_AmntLst As Control = grp_Voucher.Controls(ManifestDataHolder.GetString2(601575) & accLstname)
                            credit_AmntLst.AccessibleName = Format(CDbl(grp_Voucher.Controls(ManifestDataHolder.GetString2(601575) & accLstname).Tag) + Val(txt_Dr.Text), ManifestDataHolder.GetString2(58274)) & ManifestDataHolder.GetString2(604255)
                        End If
                    ElseIf App.StringComparer.CompareString(DrCrType, ManifestDataHolder.GetString2(598933), ManifestKeyHolder.GetInt(532532) <> 0) = 0 Then
                        Dim credit_AmntLst As Control = grp_Voucher.Controls(ManifestDataHolder.GetString2(601575) & accLstname)
                        credit_AmntLst.AccessibleName = Format(CDbl(grp_Voucher.Controls(ManifestDataHolder.GetString2(601575) & accLstname).Tag) - Val(txt_Dr.Text), ManifestDataHolder.GetString2(58274)) & ManifestDataHolder.GetString2(604248)
                    Else
                        Dim credit_AmntLst As Control = grp_Voucher.Controls(ManifestDataHolder.GetString2(601575) & accLstname)
                        credit_AmntLst.AccessibleName = Format(CDbl(grp_Voucher.Controls(ManifestDataHolder.GetString2(601575) & accLstname).Tag) - Val(txt_Dr.Text), ManifestDataHolder.GetString2(58274)) & ManifestDataHolder.GetString2(604255)
                    End If
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Adds Val of every existing debit box in the index range to a seed value, using the function
    ''' name as the accumulator. For example, boxes holding "100", "" and "25.5x" add 125.5 to the
    ''' seed.
    ''' </summary>
    Private Function SumDebitColumn() As Double
        SumDebitColumn = ManifestKeyHolder.GetConstant(532604)
        For CreditNos As Int32 = ManifestKeyHolder.GetInt(532612) To ManifestKeyHolder.GetInt(532620) Step ManifestKeyHolder.GetInt(532616)
            Dim txt_Dr As Microsoft.Web.WebUtil.WebTextBox = grp_Voucher.Controls(ManifestDataHolder.GetString2(601068) & Format(CDbl(CreditNos), ManifestDataHolder.GetString2(150242)))
            ' Absent indexes are skipped by this check; the Try guards only the addition.
            If Not txt_Dr Is Nothing Then
                Try
                    SumDebitColumn = SumDebitColumn + Val(txt_Dr.Text)
                Catch ex As Exception
                End Try
            End If
        Next
    End Function
    ''' <summary>
    ''' Mirrors SumDebitColumn over the credit-prefixed boxes with its own seed and range. Its
    ''' prefix must match the one RecalculateTotals and HandleAmountEntry use for the credit column.
    ''' </summary>
    Private Function SumCreditColumn() As Double
        SumCreditColumn = ManifestKeyHolder.GetConstant(532624)
        For CreditNos As Int32 = ManifestKeyHolder.GetInt(532632) To ManifestKeyHolder.GetInt(532640) Step ManifestKeyHolder.GetInt(532636)
            Dim txt_Dr As Microsoft.Web.WebUtil.WebTextBox = grp_Voucher.Controls(ManifestDataHolder.GetString2(601047) & Format(CDbl(CreditNos), ManifestDataHolder.GetString2(150242)))
            If Not txt_Dr Is Nothing Then
                Try
                    SumCreditColumn = SumCreditColumn + Val(txt_Dr.Text)
                Catch ex As Exception
                End Try
            End If
        Next
    End Function
    ''' <summary>
    ''' Runs when an amount box is entered. Two branches, chosen by _activeSection, _entryMode and
    ''' _keyStateFlag together, do the same steps. Each finds the row's paired box, may fill the
    ''' sender with the balancing amount, and may then derive the sender's value from the paired
    ''' box's Tag and text. Any failure, including a name with neither marker that leaves AmtControl
    ''' as Nothing, ends the branch silently.
    ''' </summary>
    Private Sub HandleAmountEntry(ByVal sender As Object, ByVal e As System.EventArgs)
        ' All three comparisons must match for this branch. A state matching neither branch does
        ' nothing.
        If _activeSection = ManifestKeyHolder.GetInt(532644) And _entryMode = ManifestKeyHolder.GetInt(532648) And _keyStateFlag = ManifestKeyHolder.GetInt(532652) Then
            Try
                Dim textBox As Microsoft.Web.WebUtil.WebTextBox = sender
                ' The control is looked up again by the sender's own name for ReadControlNumber.
                ' The row number it returns, minus a fixed offset, addresses the paired box under
                ' the matching column prefix.
                Dim number As Integer = ReadControlNumber(grp_Voucher.Controls(textBox.Name))
                Dim AmtControl As Microsoft.Web.WebUtil.WebTextBox = Nothing

                If textBox.Name.Contains(ManifestDataHolder.GetString2(266866)) Then
                    AmtControl = grp_Voucher.Controls(ManifestDataHolder.GetString2(601068) & Format(CDbl(number - ManifestKeyHolder.GetInt(532656)), ManifestDataHolder.GetString2(150242)))
                ElseIf textBox.Name.Contains(ManifestDataHolder.GetString2(266877)) Then
                    AmtControl = grp_Voucher.Controls(ManifestDataHolder.GetString2(601047) & Format(CDbl(number - ManifestKeyHolder.GetInt(532660)), ManifestDataHolder.GetString2(150242)))
                End If

                ' Balancing fill: for a box passing the trimmed-text test while openfile matches,
                ' a debit box gets credit minus debit only when debits are smaller, and a credit
                ' box gets the reverse. With debit 300 and credit 500, a debit box gets 200 and a
                ' credit box is left alone. The result goes to Text unformatted.
                If openfile = ManifestKeyHolder.GetInt(532664) And App.StringComparer.CompareString(Trim(textBox.Text), "", ManifestKeyHolder.GetInt(532668) <> 0) = ManifestKeyHolder.GetInt(532672) Then
                    If textBox.Name.Contains(ManifestDataHolder.GetString2(266866)) And Val(txt_DebTotal.Text) < Val(txt_CreTotal.Text) Then
                        textBox.Text = (Val(txt_CreTotal.Text) - Val(txt_DebTotal.Text))
                    ElseIf textBox.Name.Contains(ManifestDataHolder.GetString2(266877)) And Val(txt_DebTotal.Text) > Val(txt_CreTotal.Text) Then
                        textBox.Text = (Val(txt_DebTotal.Text) - Val(txt_CreTotal.Text))
                    End If
                End If

                ' Tag is indexed late-bound, so the paired box's Tag must hold an indexable
                ' collection. One element of it decides whether the derived-amount step runs.
                If CDbl(AmtControl.Tag(ManifestKeyHolder.GetInt(532684))) = ManifestKeyHolder.GetConstant(532688) Then
                    Dim fields6 As New ArrayList
                    ' ArrayList.Add returns the index where the item was stored, so these
                    ' variables hold 0 and 1, not the added values; only the list is passed on.
                    Dim accountamtcaption As Integer = fields6.Add(ManifestKeyHolder.GetInt(532696))
                    Dim AccountType As Integer = fields6.Add(ManifestKeyHolder.GetInt(532700))

                    ListView_ItemChecked(textBox, fields6)

                    ' And binds tighter than Or, so this reads as (edit mode and the trimmed-text
                    ' test) or (edit mode, turned into 1 or 0 by If, equal to a fixed value).
                    If _isEditMode And App.StringComparer.CompareString(Trim(textBox.Text), "", ManifestKeyHolder.GetInt(532704) <> 0) = ManifestKeyHolder.GetInt(532708) Or If(_isEditMode, 1, 0) = ManifestKeyHolder.GetInt(532712) Then
                        ' The derived amount is one Tag element times Val of the paired box,
                        ' divided by a fixed divisor. A Tag element of 12 and paired text "5" give
                        ' 60 before that division and formatting.
                        textBox.Text = Format(CDbl(AmtControl.Tag(ManifestKeyHolder.GetInt(532724))) * Val(AmtControl.Text) / ManifestKeyHolder.GetConstant(532728), ManifestDataHolder.GetString2(58274))
                    End If
                End If
            Catch ex As Exception
            End Try
        ElseIf _activeSection = ManifestKeyHolder.GetInt(532736) And _entryMode = ManifestKeyHolder.GetInt(532740) And _keyStateFlag = ManifestKeyHolder.GetInt(532744) Then

            ' Repeats the branch above step for step, so a change to one usually belongs in both.
            Try
                Dim textBox As Microsoft.Web.WebUtil.WebTextBox = sender
                Dim number As Integer = ReadControlNumber(grp_Voucher.Controls(textBox.Name))
                Dim AmtControl As Microsoft.Web.WebUtil.WebTextBox = Nothing

                If textBox.Name.Contains(ManifestDataHolder.GetString2(266866)) Then
                    AmtControl = grp_Voucher.Controls(ManifestDataHolder.GetString2(601068) & Format(CDbl(number - ManifestKeyHolder.GetInt(532748)), ManifestDataHolder.GetString2(150242)))
                ElseIf textBox.Name.Contains(ManifestDataHolder.GetString2(266877)) Then
                    AmtControl = grp_Voucher.Controls(ManifestDataHolder.GetString2(601047) & Format(CDbl(number - ManifestKeyHolder.GetInt(532752)), ManifestDataHolder.GetString2(150242)))
                End If

                ' The openfile comparisons are grouped, so the trimmed-text test qualifies all
                ' three openfile values before the balancing fill. VB And/Or also evaluate every
                ' operand.
                If (openfile = ManifestKeyHolder.GetInt(532756) Or openfile = ManifestKeyHolder.GetInt(532760) Or openfile = ManifestKeyHolder.GetInt(532764)) And App.StringComparer.CompareString(Trim(textBox.Text), "", ManifestKeyHolder.GetInt(532768) <> 0) = ManifestKeyHolder.GetInt(532772) Then
                    If textBox.Name.Contains(ManifestDataHolder.GetString2(266866)) And Val(txt_DebTotal.Text) < Val(txt_CreTotal.Text) Then
                        textBox.Text = (Val(txt_CreTotal.Text) - Val(txt_DebTotal.Text))
                    ElseIf textBox.Name.Contains(ManifestDataHolder.GetString2(266877)) And Val(txt_DebTotal.Text) > Val(txt_CreTotal.Text) Then
                        textBox.Text = (Val(txt_DebTotal.Text) - Val(txt_CreTotal.Text))
                    End If
                End If

                If CDbl(AmtControl.Tag(ManifestKeyHolder.GetInt(532784))) = ManifestKeyHolder.GetConstant(532788) Then
                    Dim fields6 As New ArrayList
                    Dim accountamtcaption As Integer = fields6.Add(ManifestKeyHolder.GetInt(532796))
                    Dim AccountType As Integer = fields6.Add(ManifestKeyHolder.GetInt(532800))

                    ListView_ItemChecked(textBox, fields6)

                    If _isEditMode And App.StringComparer.CompareString(Trim(textBox.Text), "", ManifestKeyHolder.GetInt(532804) <> 0) = ManifestKeyHolder.GetInt(532808) Or If(_isEditMode, 1, 0) = ManifestKeyHolder.GetInt(532812) Then
                        textBox.Text = Format(CDbl(AmtControl.Tag(ManifestKeyHolder.GetInt(532824))) * Val(AmtControl.Text) / ManifestKeyHolder.GetConstant(532828), ManifestDataHolder.GetString2(58274))
                    End If
                End If

            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Sets a combo's Balance and IsDrCr from openfile, in one of two branches chosen by
    ''' _activeSection and _entryMode. Within each branch, the combo whose name matches the first
    ''' comparison is set from openfile alone. Other combos either get a Balance chosen by the
    ''' totals difference, OrNothing and SelectedIndex, or fall back to openfile-only settings. An
    ''' openfile value listed in no test leaves the combo unchanged.
    ''' </summary>
    Private Sub ConfigureComboState(ByVal sender As Object, ByVal e As System.EventArgs)
        If _activeSection = ManifestKeyHolder.GetInt(532836) And _entryMode = ManifestKeyHolder.GetInt(532840) Then
            ' The implicit cast means only WebCombo senders can be wired to this handler.
            Dim iscombo As WebControl.WebCombo = sender
            If App.StringComparer.CompareString(iscombo.Name, ManifestDataHolder.GetString2(599607), ManifestKeyHolder.GetInt(532844) <> 0) = 0 Then
                If openfile = ManifestKeyHolder.GetInt(532848) Then
                    iscombo.Balance = ManifestKeyHolder.GetInt(532852)
                    iscombo.IsDrCr = ManifestKeyHolder.GetInt(532856) <> 0
                ElseIf openfile = ManifestKeyHolder.GetInt(532860) Or openfile = ManifestKeyHolder.GetInt(532864) Then
                    iscombo.Balance = ManifestKeyHolder.GetInt(532868)
                    iscombo.IsDrCr = ManifestKeyHolder.GetInt(532872) <> 0
                ElseIf openfile = ManifestKeyHolder.GetInt(532876) Or openfile = ManifestKeyHolder.GetInt(532880) Then
                    iscombo.Balance = ManifestKeyHolder.GetInt(532884)
                    iscombo.IsDrCr = ManifestKeyHolder.GetInt(532888) <> 0
                End If
            ElseIf openfile = ManifestKeyHolder.GetInt(532892) Then
                ' This path sets only Balance and leaves IsDrCr as it was. The difference is debit
                ' minus credit, so totals 500 and 300 give 200 here. If the first test fails, the
                ' second can still set Balance on OrNothing and the index alone.
                If GetDebitCreditDifference() > ManifestKeyHolder.GetConstant(532896) And iscombo.OrNothing And iscombo.SelectedIndex = ManifestKeyHolder.GetInt(532904) Then
                    iscombo.Balance = ManifestKeyHolder.GetInt(532908)
                ElseIf iscombo.OrNothing And iscombo.SelectedIndex = ManifestKeyHolder.GetInt(532912) Then
                    iscombo.Balance = ManifestKeyHolder.GetInt(532916)
                End If
            Else
                If openfile = ManifestKeyHolder.GetInt(532920) Or openfile = ManifestKeyHolder.GetInt(532924) Then
                    iscombo.Balance = ManifestKeyHolder.GetInt(532928)
                    iscombo.IsDrCr = ManifestKeyHolder.GetInt(532932) <> 0
                ElseIf openfile = ManifestKeyHolder.GetInt(532936) Or openfile = ManifestKeyHolder.GetInt(532940) Then
                    iscombo.Balance = ManifestKeyHolder.GetInt(532944)
                    iscombo.IsDrCr = ManifestKeyHolder.GetInt(532948) <> 0
                End If
            End If
        ElseIf _activeSection = ManifestKeyHolder.GetInt(532952) And _entryMode = ManifestKeyHolder.GetInt(532956) Then
            Dim iscombo As WebControl.WebCombo = sender
            If App.StringComparer.CompareString(iscombo.Name, ManifestDataHolder.GetString2(599607), ManifestKeyHolder.GetInt(532960) <> 0) = 0 Then
                If openfile = ManifestKeyHolder.GetInt(532964) Then
                    iscombo.Balance = ManifestKeyHolder.GetInt(532968)
                    iscombo.IsDrCr = ManifestKeyHolder.GetInt(532972) <> 0
                ElseIf openfile = ManifestKeyHolder.GetInt(532976) Or openfile = ManifestKeyHolder.GetInt(532980) Then
                    iscombo.Balance = ManifestKeyHolder.GetInt(532984)
                    iscombo.IsDrCr = ManifestKeyHolder.GetInt(532988) <> 0
                ElseIf openfile = ManifestKeyHolder.GetInt(532992) Or openfile = ManifestKeyHolder.GetInt(532996) Then
                    iscombo.Balance = ManifestKeyHolder.GetInt(533000)
                    iscombo.IsDrCr = ManifestKeyHolder.GetInt(533004) <> 0
                End If
            ElseIf openfile = ManifestKeyHolder.GetInt(533008) Or openfile = ManifestKeyHolder.GetInt(533012) Or openfile = ManifestKeyHolder.GetInt(533016) Then
                ' Same as the middle path of the first branch, but three openfile values are
                ' admitted instead of one.
                If GetDebitCreditDifference() > ManifestKeyHolder.GetConstant(533020) And iscombo.OrNothing And iscombo.SelectedIndex = ManifestKeyHolder.GetInt(533028) Then
                    iscombo.Balance = ManifestKeyHolder.GetInt(533032)
                ElseIf iscombo.OrNothing And iscombo.SelectedIndex = ManifestKeyHolder.GetInt(533036) Then
                    iscombo.Balance = ManifestKeyHolder.GetInt(533040)
                End If
            Else
                If openfile = ManifestKeyHolder.GetInt(533044) Or openfile = ManifestKeyHolder.GetInt(533048) Then
                    iscombo.Balance = ManifestKeyHolder.GetInt(533052)
                    iscombo.IsDrCr = ManifestKeyHolder.GetInt(533056) <> 0
                ElseIf openfile = ManifestKeyHolder.GetInt(533060) Or openfile = ManifestKeyHolder.GetInt(533064) Then
                    iscombo.Balance = ManifestKeyHolder.GetInt(533068)
                    iscombo.IsDrCr = ManifestKeyHolder.GetInt(533072) <> 0
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Debit total minus credit total as Val reads the boxes, so a positive result means debits
    ''' exceed credits. Val stops at the first character it cannot read, so a grouped figure such as
    ''' "1,200.00" reads as 1. If anything throws, the function returns its default, 0.
    ''' </summary>
    Private Function GetDebitCreditDifference() As Double
        Try
            GetDebitCreditDifference = Val(txt_DebTotal.Text) - Val(txt_CreTotal.Text)
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Public entry point that recomputes both totals from the numbered boxes, formatted the same
    ''' way as RecalculateTotals' per-column update.
    ''' </summary>
    Public Sub FillTot()
        txt_DebTotal.Text = Format(SumDebitColumn(), ManifestDataHolder.GetString2(58274))
        txt_CreTotal.Text = Format(SumCreditColumn(), ManifestDataHolder.GetString2(58274))
    End Sub
    ''' <summary>
    ''' Copies the credit total text, unchanged, into txt_Debit01. In mode 0 one openfile test gates
    ''' the copy; in the other mode three openfile tests must all pass, each turned into 1 or 0 by
    ''' If and compared with a fixed value. Any other _entryMode does nothing, and the IsNothing
    ''' guard skips forms without that box.
    ''' </summary>
    Private Sub CopyCreditTotalToDebit(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If _entryMode = 0 Then
            If If(openfile = ManifestKeyHolder.GetInt(533076), 1, 0) = ManifestKeyHolder.GetInt(533080) And Not IsNothing(txt_Debit01) Then
                txt_Debit01.Text = txt_CreTotal.Text
            End If
        ElseIf _entryMode = ManifestKeyHolder.GetInt(533084) Then
            If If(openfile = ManifestKeyHolder.GetInt(533088), 1, 0) = ManifestKeyHolder.GetInt(533092) And If(openfile = ManifestKeyHolder.GetInt(533096), 1, 0) = ManifestKeyHolder.GetInt(533100) And If(openfile = ManifestKeyHolder.GetInt(533104), 1, 0) = ManifestKeyHolder.GetInt(533108) And Not IsNothing(txt_Debit01) Then
                txt_Debit01.Text = txt_CreTotal.Text
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirrors CopyCreditTotalToDebit: the debit total text goes into txt_Credit01 under the same
    ''' mode and openfile pattern, using its own stored values.
    ''' </summary>
    Private Sub CopyDebitTotalToCredit(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If _entryMode = 0 Then
            If If(openfile = ManifestKeyHolder.GetInt(533112), 1, 0) = ManifestKeyHolder.GetInt(533116) And Not IsNothing(txt_Credit01) Then
                txt_Credit01.Text = txt_DebTotal.Text
            End If
        ElseIf _entryMode = ManifestKeyHolder.GetInt(533120) Then
            If If(openfile = ManifestKeyHolder.GetInt(533124), 1, 0) = ManifestKeyHolder.GetInt(533128) And If(openfile = ManifestKeyHolder.GetInt(533132), 1, 0) = ManifestKeyHolder.GetInt(533136) And If(openfile = ManifestKeyHolder.GetInt(533140), 1, 0) = ManifestKeyHolder.GetInt(533144) And Not IsNothing(txt_Credit01) Then
                txt_Credit01.Text = txt_DebTotal.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' When _activeSection is 0, clears the message and records the box in _activeControl for the
    ''' ledger handlers. It then sets the box's ListView visibility only if the list is currently
    ''' hidden, and calls SaveText for the one box whose name matches. A sender that is not a
    ''' WebTextBox is still recorded, but the cast then throws into the Catch.
    ''' </summary>
    Private Sub HandleEntryEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If _activeSection = 0 Then
                lblmessage.Text = ""
                _activeControl = sender
                If Not CType(sender, Microsoft.Web.WebUtil.WebTextBox).ListView.Visible Then
                    CType(sender, Microsoft.Web.WebUtil.WebTextBox).ListView.Visible = ManifestKeyHolder.GetInt(533148) <> 0
                End If
                If App.StringComparer.CompareString(CType(sender, Microsoft.Web.WebUtil.WebTextBox).Name, ManifestDataHolder.GetString2(597196), ManifestKeyHolder.GetInt(533152) <> 0) = 0 Then
                    SaveText()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' When _activeSection is 0, points the search at the chosen combo and stores GetPrevLetion's
    ''' result in _focusedControlName. It then adjusts the controls returned by GetNextAAmntControl.
    ''' One control's visibility is always set; SelectedIndex picks which others are shown or hidden
    ''' and whose AccessibleName is cleared. An index matching none of the three tests gets only
    ''' that first update.
    ''' </summary>
    Private Sub OnComboSelected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If _activeSection = 0 Then
            Dim AccControl As WebControl.WebCombo = CType(sender, WebControl.WebCombo)
            SetSearchFrom(Me, AccControl)
            _focusedControlName = GetPrevLetion(AccControl)
            Dim ColCtrl() As Control = GetNextAAmntControl(Me, grp_Voucher)

            ColCtrl(ManifestKeyHolder.GetInt(533156)).Visible = ManifestKeyHolder.GetInt(533160) <> 0
            If AccControl.SelectedIndex = 0 Then
                ColCtrl(ManifestKeyHolder.GetInt(533164)).Visible = ManifestKeyHolder.GetInt(533168) <> 0
                ColCtrl(ManifestKeyHolder.GetInt(533172)).Visible = ManifestKeyHolder.GetInt(533176) <> 0
                ColCtrl(ManifestKeyHolder.GetInt(533180)).AccessibleName = ""
            ElseIf AccControl.SelectedIndex = ManifestKeyHolder.GetInt(533184) Then
                ColCtrl(ManifestKeyHolder.GetInt(533188)).Visible = ManifestKeyHolder.GetInt(533192) <> 0
                ColCtrl(ManifestKeyHolder.GetInt(533196)).Visible = ManifestKeyHolder.GetInt(533200) <> 0
                ColCtrl(ManifestKeyHolder.GetInt(533204)).AccessibleName = ""
            ElseIf AccControl.SelectedIndex = ManifestKeyHolder.GetInt(533208) Then
                ColCtrl(ManifestKeyHolder.GetInt(533212)).Visible = ManifestKeyHolder.GetInt(533216) <> 0
                ColCtrl(ManifestKeyHolder.GetInt(533220)).Visible = ManifestKeyHolder.GetInt(533224) <> 0
                ColCtrl(ManifestKeyHolder.GetInt(533228)).AccessibleName = ""
                ColCtrl(ManifestKeyHolder.GetInt(533232)).AccessibleName = ""
            End If
        End If
    End Sub
    Private Sub HandleCloseClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' _isEditMode is changed first, and InitialFormSetting then reruns for the current openfile.
    ''' </summary>
    Private Sub ApplyAutoFillSetting(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _isEditMode = ManifestKeyHolder.GetInt(533236) <> 0
        InitialFormSetting(openfile)
    End Sub
    ''' <summary>
    ''' Sets _keyStateFlag, which HandleAmountEntry tests, then checks the list's name against six
    ''' names in order. The first match with enough items copies a subitem Tag or the item Text into
    ''' _activeControl.AccessibleName and passes that control to PrepareVoucherEditor or
    ''' LoadVoucherEditor. A list matching no name, or with too few items, skips this step.
    ''' </summary>
    Private Sub OnLedgerSelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' CType throws for any sender that is not a ListView.
        Dim ledgerList As ListView = CType(sender, ListView)
        _keyStateFlag = ManifestKeyHolder.GetInt(533240)
        If App.StringComparer.CompareString(ledgerList.Name, ManifestDataHolder.GetString2(600666), ManifestKeyHolder.GetInt(533244) <> 0) = ManifestKeyHolder.GetInt(533248) And ledgerList.Items.Count > ManifestKeyHolder.GetInt(533252) Then
            ' Only this branch reads a subitem Tag; the others read the item's own Text.
            _activeControl.AccessibleName = CStr(ledgerList.Items(ManifestKeyHolder.GetInt(533256)).SubItems(ManifestKeyHolder.GetInt(533260)).Tag)
            PrepareVoucherEditor(CType(_activeControl, Microsoft.Web.WebUtil.WebTextBox))
        ElseIf App.StringComparer.CompareString(ledgerList.Name, ManifestDataHolder.GetString2(600712), ManifestKeyHolder.GetInt(533264) <> 0) = ManifestKeyHolder.GetInt(533268) And ledgerList.Items.Count > ManifestKeyHolder.GetInt(533272) Then
            _activeControl.AccessibleName = ledgerList.Items(ManifestKeyHolder.GetInt(533276)).Text
            LoadVoucherEditor(CType(_activeControl, Microsoft.Web.WebUtil.WebTextBox))
        ElseIf App.StringComparer.CompareString(ledgerList.Name, ManifestDataHolder.GetString2(600643), ManifestKeyHolder.GetInt(533280) <> 0) = ManifestKeyHolder.GetInt(533284) And ledgerList.Items.Count > ManifestKeyHolder.GetInt(533288) Then
            _activeControl.AccessibleName = ledgerList.Items(ManifestKeyHolder.GetInt(533292)).Text
            LoadVoucherEditor(CType(_activeControl, Microsoft.Web.WebUtil.WebTextBox))
        ElseIf App.StringComparer.CompareString(ledgerList.Name, ManifestDataHolder.GetString2(600689), ManifestKeyHolder.GetInt(533296) <> 0) = ManifestKeyHolder.GetInt(533300) And ledgerList.Items.Count > ManifestKeyHolder.GetInt(533304) Then
            _activeControl.AccessibleName = ledgerList.Items(ManifestKeyHolder.GetInt(533308)).Text
            LoadVoucherEditor(CType(_activeControl, Microsoft.Web.WebUtil.WebTextBox))
        ElseIf App.StringComparer.CompareString(ledgerList.Name, ManifestDataHolder.GetString2(600620), ManifestKeyHolder.GetInt(533312) <> 0) = ManifestKeyHolder.GetInt(533316) And ledgerList.Items.Count > ManifestKeyHolder.GetInt(533320) Then
            _activeControl.AccessibleName = ledgerList.Items(ManifestKeyHolder.GetInt(533324)).Text
            PrepareVoucherEditor(CType(_activeControl, Microsoft.Web.WebUtil.WebTextBox))
        ElseIf App.StringComparer.CompareString(ledgerList.Name, ManifestDataHolder.GetString2(600543), ManifestKeyHolder.GetInt(533328) <> 0) = ManifestKeyHolder.GetInt(533332) And ledgerList.Items.Count > ManifestKeyHolder.GetInt(533336) Then
            _activeControl.AccessibleName = ledgerList.Items(ManifestKeyHolder.GetInt(533340)).Text
            PrepareVoucherEditor(CType(_activeControl, Microsoft.Web.WebUtil.WebTextBox))
        End If
        ' _activeSection is updated whichever branch ran, which changes the branch
        ' HandleEntryEnter, OnComboSelected and the other section-gated handlers take next.
        _activeSection = ManifestKeyHolder.GetInt(533344)
        ' Applies HandleEntryEnter's SaveText rule to the recorded box rather than the sender.
        If App.StringComparer.CompareString(_activeControl.Name, ManifestDataHolder.GetString2(597196), ManifestKeyHolder.GetInt(533348) <> 0) = 0 Then
            SaveText()
        End If
    End Sub
    ''' <summary>
    ''' Runs on every key press, whatever the key. It copies a fixed subitem Tag of a fixed
    ''' lst_Ledger1 item into the active control and passes that control to PrepareVoucherEditor.
    ''' </summary>
    Private Sub OnLedgerKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        _activeControl.AccessibleName = CStr(lst_Ledger1.Items(ManifestKeyHolder.GetInt(533352)).SubItems(ManifestKeyHolder.GetInt(533356)).Tag)
        PrepareVoucherEditor(CType(_activeControl, Microsoft.Web.WebUtil.WebTextBox))
    End Sub
    ''' <summary>
    ''' Sets the sender list's Visible to one stored value every time, so repeated calls do not
    ''' alternate.
    ''' </summary>
    Private Sub ToggleLedgerList(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CType(sender, ListView).Visible = ManifestKeyHolder.GetInt(533360) <> 0
    End Sub
    ''' <summary>
    ''' Each SetOpenFileMode handler stores its own openfile value and reruns InitialFormSetting
    ''' with it. openfile then steers HandleAmountEntry, ConfigureComboState and both copy handlers.
    ''' </summary>
    Private Sub SetOpenFileMode1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        openfile = ManifestKeyHolder.GetInt(533364)
        InitialFormSetting(openfile)
    End Sub
    Private Sub SetOpenFileMode2(ByVal sender As System.Object, ByVal e As System.EventArgs)
        openfile = ManifestKeyHolder.GetInt(533368)
        InitialFormSetting(openfile)
    End Sub
    Private Sub SetOpenFileMode3(ByVal sender As System.Object, ByVal e As System.EventArgs)
        openfile = ManifestKeyHolder.GetInt(533372)
        InitialFormSetting(openfile)
    End Sub
    Private Sub SetOpenFileMode4(ByVal sender As System.Object, ByVal e As System.EventArgs)
        openfile = ManifestKeyHolder.GetInt(533376)
        InitialFormSetting(openfile)
    End Sub
    Private Sub SetOpenFileMode5(ByVal sender As System.Object, ByVal e As System.EventArgs)
        openfile = ManifestKeyHolder.GetInt(533380)
        InitialFormSetting(openfile)
    End Sub
End Class
