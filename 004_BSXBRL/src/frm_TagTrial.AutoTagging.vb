' Adds the auto-tagging flow and a balance check to the trial-tagging form. RecalculateBalances
' reads the stored balance for the chosen year, adjusts it by the net of the debit and credit
' voucher sums, and writes a summary of voucher, account and difference amounts into lbl_Message.
' HandleActionClick shows a toast, then branches on AppSettings.CategoryName: it rebuilds the
' taxonomy tree, runs ProcessTrialTally, or imports a branch table that a selector dialog leaves
' in dt_AutTagFromBranch. ImportVouchers clears the target year column and writes one amount per
' distinct node reference into the tree, then saves and reprocesses. All three need cmb_Year to
' read "Prior Year" or "Current Year".
Imports AdvancedDataGridView
Imports App

Partial Public Class frm_TagTrial
    Inherits Form

    ''' <summary>
    ''' The whole body sits in a Try with an empty Catch, so any failure ends the method quietly and
    ''' lbl_Message keeps whatever text was last assigned.
    ''' </summary>
    Private Sub RecalculateBalances()
        Dim Balance As String
        Dim Credit As String
        Dim intPeriod As Integer
        Dim intCompare As Integer
        Dim firstrowofgalat As TreeGridNode = Nothing
        Dim lastrowofgalat As TreeGridNode = Nothing
        Dim pl1 As TreeGridNode = Nothing
        Dim pl2 As TreeGridNode = Nothing
        Dim accountNode As TreeGridNode = Nothing

        Try
            Balance = ""
            Credit = ""

            intPeriod = 0
            intCompare = 0

            ' intPeriod is the year key used in the table filters, and intCompare is the tree cell
            ' index the message amounts are read from; any other year selection leaves the label
            ' untouched.
            If cmb_Year.SelectedValue = "Prior Year" Then
                intPeriod = CInt(AppSettings.Original)
                intCompare = cnPYEnt
            ElseIf cmb_Year.SelectedValue = "Current Year" Then
                intPeriod = CInt(AppSettings.Current)
                intCompare = cnCYEnt
            Else
                Exit Sub
            End If

            '-----------------Seek Balance--------------
            Dim arrResult As DataRow() = mdl_ds.Tables(Not_Displaydimension).Select("LineItems+" & intPeriod)

            ' With no matching row, Balance and Credit stay "", so Val(Balance) is 0 in the
            ' difference lines and the else (add) branch is taken there.
            If arrResult.Length > 0 Then
                Balance = GetDisplayAmount(Clean(arrResult(0)(content_value)))
                Credit = Clean(arrResult(0)(DBCr))
                ' CR and DR become "Credit" and "Debit" so they can be compared with BalanceCrDr
                ' below; any other marker matches neither word and falls to the subtracting
                ' branch.
                If AsString(Normalize(Credit)) = "CR" Then
                    Credit = "Credit"
                ElseIf AsString(Normalize(Credit)) = "DR" Then
                    Credit = "Debit"
                End If

                Dim Amount1 As Double = 0
                Dim Amount2 As Double = 0
                Dim DiffAmt As Double = 0
                Dim BalanceCrDr As String = ""

                ' Both sums use operator code 100 for this period; any failure in the sum or the
                ' conversions leaves the amount at 0.
                Try
                    Amount1 = CDbl(GetDisplayAmount(CStr(Val(Clean(mdl_Voucher.Tables(Not_DimensionCostCentre).Compute(Not_AccountAmount, "OperatorCode = '100' and Balance = 'Debit' and CostCenterCode = " & intPeriod))))))
                Catch ex As Exception
                    Amount1 = 0
                End Try
                Try
                    Amount2 = CDbl(GetDisplayAmount(CStr(Val(Clean(mdl_Voucher.Tables(Not_DimensionCostCentre).Compute(Not_AccountAmount, "OperatorCode = '100' and Balance = 'Credit' and CostCenterCode = " & intPeriod))))))
                Catch ex As Exception
                    Amount2 = 0
                End Try

                ' Gives the net voucher side and size: a debit sum of 500 and a credit sum of 200
                ' yield Debit with DiffAmt 300. When the sums are equal, DiffAmt is 0, so the
                ' balance is left unchanged whichever side is chosen.
                If Amount1 > Amount2 Then
                    BalanceCrDr = "Debit"
                    DiffAmt = Amount1 - Amount2
                ElseIf Amount1 < Amount2 Then
                    BalanceCrDr = "Credit"
                    DiffAmt = Amount2 - Amount1
                Else
                    BalanceCrDr = "Debit"
                    DiffAmt = 0
                End If

                ' The net is added when it is on the balance's own side and subtracted otherwise.
                ' If the result goes negative, the side flips: a Credit balance of 200 against a
                ' Debit net of 300 gives -100, which becomes a Balance of 100 with Credit set to
                ' "Debit".
                If BalanceCrDr = Credit Then
                    Balance = CStr(CDbl(Balance) + DiffAmt)
                Else
                    Dim dblTemp As Double = 0
                    dblTemp = CDbl(Balance) - DiffAmt
                    If dblTemp >= 0 Then
                        Balance = CStr(dblTemp)
                    Else
                        Balance = CStr(Math.Abs(dblTemp))
                        Credit = BalanceCrDr
                    End If
                End If
            End If

            ' An empty selection is treated as Balance Sheet. The loop finds the nodes whose
            ' DC_null cell equals the normalized 1000 and 99999 keys; if the same key occurs more
            ' than once, the last match wins. Both nodes must be found, or the read below throws
            ' and the outer Catch ends the method.
            If Normalize(AsString(WebCombo1.SelectedValue)) = "Balance Sheet" Or Normalize(AsString(WebCombo1.SelectedValue)) = "" Then
                Dim galattard As DataRow() = mdl_ds.Tables(sConceptID).Select("LineItems")
                For Each drw As DataRow In galattard
                    Dim tgn As TreeGridNode = FindTaxonomyNodeByKey(CStr(drw(content_id)))
                    If AsString(Normalize(CStr(tgn.Cells(DC_null).Value))) = Normalize(AsText("1000")) Then
                        firstrowofgalat = tgn
                    ElseIf AsString(Normalize(CStr(tgn.Cells(DC_null).Value))) = AsString(NormalizeKey("99999")) Then
                        lastrowofgalat = tgn
                    End If
                Next
                ' The voucher figure is the 1000 node's amount minus the 99999 node's amount, both
                ' read from the intCompare column.
                lbl_Message.Text = "Debit (Voucher) = " & FormatDisplayAmount(Val(Clean(firstrowofgalat.Cells(intCompare).Value)) - Val(Clean(lastrowofgalat.Cells(intCompare).Value)), AmountFormat)
                firstrowofgalat = Nothing

                ' The second argument of Select is a sort expression, so only the node of the
                ' first row in that order is used; Exit For stops after one row.
                For Each drw As DataRow In mdl_ds.Tables(sConceptID).Select("LineItems", DBRowState)
                    firstrowofgalat = FindTaxonomyNodeByKey(CStr(drw(content_id)))
                    Exit For
                Next
                lbl_Message.Text = lbl_Message.Text & " Debit (Account) =" & FormatDisplayAmount(Val(Clean(firstrowofgalat.Cells(intCompare).Value)), AmountFormat)
                ' A credit balance is subtracted from the account cell and any other balance is
                ' added: an account of 1,000 with a Credit balance of 100 shows 900, and with a
                ' Debit balance shows 1,100.
                If Credit = "Credit" Then
                    lbl_Message.Text = lbl_Message.Text & " Diff Value = " & FormatDisplayAmount(Val(Val(Clean(firstrowofgalat.Cells(intCompare).Value)) - Val(Balance)), AmountFormat)
                Else
                    lbl_Message.Text = lbl_Message.Text & " Diff Value = " & FormatDisplayAmount(Val(Val(Clean(firstrowofgalat.Cells(intCompare).Value)) + Val(Balance)), AmountFormat)
                End If
            ElseIf Normalize(AsString(WebCombo1.SelectedValue)) = "Profit And Loss" Then
                ' For Profit And Loss, only the voucher line is written, computed from the same
                ' 1000 and 99999 marker nodes.
                For Each drw As DataRow In mdl_ds.Tables(sConceptID).Select("LineItems")
                    Dim tgn As TreeGridNode = FindTaxonomyNodeByKey(CStr(drw(content_id)))
                    If AsString(Normalize(CStr(tgn.Cells(DC_null).Value))) = Normalize(AsText("1000")) Then
                        pl1 = tgn
                    ElseIf AsString(Normalize(CStr(tgn.Cells(DC_null).Value))) = AsString(NormalizeKey("99999")) Then
                        pl2 = tgn
                    End If
                Next

                lbl_Message.Text = "Debit (Voucher) = " & FormatDisplayAmount(Val(Clean(pl1.Cells(intCompare).Value)) - Val(Clean(pl2.Cells(intCompare).Value)), AmountFormat)
            Else
                ' Any other statement type writes only the account and difference figures, using
                ' the first row of the sorted selection as in the balance-sheet branch.
                For Each drw As DataRow In mdl_ds.Tables(sConceptID).Select("LineItems", DBRowState)
                    accountNode = FindTaxonomyNodeByKey(CStr(drw(content_id)))
                    Exit For
                Next
                lbl_Message.Text = " Debit (Account) =" & FormatDisplayAmount(Val(Clean(accountNode.Cells(intCompare).Value)), AmountFormat)
                If Credit = "Credit" Then
                    lbl_Message.Text = lbl_Message.Text & " Diff Value = " & FormatDisplayAmount(Val(Val(Clean(accountNode.Cells(intCompare).Value)) - Val(Balance)), AmountFormat)
                Else
                    lbl_Message.Text = lbl_Message.Text & " Diff Value = " & FormatDisplayAmount(Val(Val(Clean(accountNode.Cells(intCompare).Value)) + Val(Balance)), AmountFormat)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The toast gets the two year values and cnDialogOkCancel, and the branch taken depends on
    ''' which of them CategoryName holds afterwards. The mapping is mirrored between years: choosing
    ''' the selected year rebuilds the tree, and choosing the other year runs ProcessTrialTally.
    ''' </summary>
    Private Sub HandleActionClick(sender As Object, e As EventArgs) Handles btn_AutoTag.Click
        If cmb_Year.SelectedValue = "Prior Year" Then
            ShowToast(cnToastInfo, cnAutoTagPrompt, "Autotags", AppSettings.Original, AppSettings.Current, cnDialogOkCancel)

            If AppSettings.CategoryName = AppSettings.Original Then
                RebuildTaxonomyTree(True)
                Exit Sub
            End If
            If AppSettings.CategoryName = AppSettings.Current Then
                ProcessTrialTally()
                Exit Sub
            End If
            ' Reaching this branch requires a Yes answer. dt_AutTagFromBranch is cleared before
            ' the dialog opens, so only a table set during this dialog is imported; the dialog's
            ' own result is not checked.
            If AppSettings.CategoryName = cnDialogOkCancel Then
                Dim Response As DialogResult = MessageBox.Show(cnAutoTagFromBranchPrompt, cnAppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Response = DialogResult.Yes Then
                    dt_AutTagFromBranch = Nothing
                    Dim frmSelector As New Frm_ConCompSelector2()
                    frmSelector.SendOption()
                    Dim dlgResult As DialogResult = frmSelector.ShowDialog()
                    frmSelector.Dispose()
                    If dt_AutTagFromBranch IsNot Nothing Then
                        ImportVouchers(dt_AutTagFromBranch)
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
        ElseIf cmb_Year.SelectedValue = "Current Year" Then
            ShowToast(cnToastInfo, cnAutoTagPrompt, "Autotags", AppSettings.Original, AppSettings.Current, cnDialogOkCancel)

            If AppSettings.CategoryName = AppSettings.Current Then
                RebuildTaxonomyTree(True)
                Exit Sub
            End If
            If AppSettings.CategoryName = AppSettings.Original Then
                ProcessTrialTally()
                Exit Sub
            End If
            ' In the current-year path, a No answer falls through to the end of the handler with
            ' nothing done.
            If AppSettings.CategoryName = cnDialogOkCancel Then
                Dim Response As DialogResult = MessageBox.Show(cnAutoTagFromBranchPrompt, cnAppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Response = DialogResult.Yes Then
                    dt_AutTagFromBranch = Nothing
                    Dim frmSelector As New Frm_ConCompSelector2()
                    frmSelector.SendOption()
                    Dim dlgResult As DialogResult = frmSelector.ShowDialog()
                    frmSelector.Dispose()
                    If dt_AutTagFromBranch IsNot Nothing Then
                        ImportVouchers(dt_AutTagFromBranch)
                        Exit Sub
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Imports tagged amounts from dtt into the year column chosen by cmb_Year. Every failure
    ''' outside the per-reference Try closes the progress display and shows the exception message.
    ''' </summary>
    Private Sub ImportVouchers(ByVal dtt As DataTable)
        Try
            Dim y1 As Integer = 0
            Dim targetOption As Integer = 0

            ' y1 filters the rows and schedule lookups by year, and targetOption is the tree
            ' column index that receives the amounts.
            If cmb_Year.SelectedValue = "Prior Year" Then
                y1 = CInt(AppSettings.Original)
                Dim intOtherYear As Integer = CInt(AppSettings.Current)
                targetOption = tgv_Taxonomy.Columns(cnPriorYearColumn).Index
            ElseIf cmb_Year.SelectedValue = "Current Year" Then
                y1 = CInt(AppSettings.Current)
                Dim intOtherYear As Integer = CInt(AppSettings.Original)
                targetOption = tgv_Taxonomy.Columns(cnCurrentYearColumn).Index
            Else
                Exit Sub
            End If

            ' At least one row must match the Not_tmVchNumber filter; otherwise the user is told
            ' there is nothing to tag and nothing is changed.
            If dtt.Select(Not_tmVchNumber).Length > 0 Then

                ' Each year checks for concept rows whose ConceptModuleList differs from a year
                ' value. Only the first true condition in the chain shows a prompt, and No aborts
                ' before ResetYearValues clears anything.
                If cmb_Year.SelectedValue = "Prior Year" Then
                    If mdl_ds.Tables(not_tmConceptName).Select("ConceptModuleList <> " & AppSettings.Original).Length > 0 Then
                        If MessageBox.Show(cnVoucherExistsWithEntity, cnAutotags, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                            Exit Sub
                        End If
                    ElseIf mdl_ds.Tables(not_tmConceptName).Select("ConceptModuleList <> " & AppSettings.Current).Length > 0 Then
                        If MessageBox.Show(cnVoucherExistsWithEntity, cnAutotags, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                            Exit Sub
                        End If
                    End If
                ElseIf mdl_ds.Tables(not_tmConceptName).Select("ConceptModuleList <> " & AppSettings.Current).Length > 0 Then
                    If MessageBox.Show(cnVoucherExistsWithOtherEntity, cnAutotags, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                        Exit Sub
                    End If
                ElseIf mdl_ds.Tables(not_tmConceptName).Select("ConceptModuleList <> " & AppSettings.Original).Length > 0 Then
                    If MessageBox.Show(cnVoucherExistsWithOtherEntity, cnAutotags, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                        Exit Sub
                    End If
                End If

                ResetYearValues(y1, True)
            Else
                MessageBox.Show(cnNoVoucherAvailableForAutotagsProcess)
                Exit Sub
            End If

            ' The progress maximum is the number of rows for this year plus tagOption.Option1.
            InitProgress(cnColumnWidthOfRow, dtt.Select(cnYearFilter & y1).Length + tagOption.Option1)

            ToStr("Auto Tagging...", tagOption.Option1, cnInsertRows)

            ' The dictionary is keyed by the cleaned node reference, so repeated references in dtt
            ' are handled only once per run.
            Dim dictionary As Hashtable = New Hashtable()

            ' The target column is cleared from the first root node; Nothing is passed when the
            ' tree is empty.
            ClearCellValues(CType(IIf(tgv_Taxonomy.Nodes.Count > 0, tgv_Taxonomy.Nodes(0), Nothing), TreeGridNode), targetOption)

            For Each drw As DataRow In dtt.Select(cnYearFilter & y1)
                ToStr(CStr(cnTaggingPrefix & drw(Not_tmNodeReference) & cnTaggingSuffix), tagOption.checkedchanged, cnInsertRows)

                If dictionary(Clean(CStr(drw(Not_tmNodeReference)))) Is Nothing Then

                    dictionary.Add(Clean(drw(Not_tmNodeReference)), Clean(drw(Not_tmNodeReference)))

                    ' A reference without a closing-balance schedule row for this year is skipped,
                    ' although it has already been recorded in the dictionary.
                    If ScheduleTable.Select(Dimension_displaypicklist & ToStr(drw(Not_tmNodeReference)) & Not_ltORPL_ClosingBalance & y1).Length > 0 Then

                        ' A failure while handling one reference is swallowed, and the loop
                        ' continues with the next row.
                        Try

                            Dim drShortCode As DataRow = ScheduleTable.Select(Dimension_displaypicklist & ToStr(drw(Not_tmNodeReference)) & Not_ltORPL_ClosingBalance & y1)(0)

                            Dim tgn As TreeGridNode = FindTaxonomyNodeByKey(CStr(drw(Not_subheadmember)))

                            If tgn IsNot Nothing Then

                                ' In VB, And binds tighter than Or, so this reads: liability with
                                ' deferred income, or asset with deferred expenses, or a level
                                ' code that is empty or "Unknown".
                                If Normalize(AsString(IsBsOrPl(tgn))) = bs_oa_LiabilityMember And AsString(Normalize(Clean(drShortCode("LevelCode")))) = ei_deferredIncomeSubCategoryMember Or Normalize(AsString(IsBsOrPl(tgn))) = bs_oa_AsserttMember And AsString(Normalize(Clean(drShortCode("LevelCode")))) = ei_deferredExpensesSubCategoryMember Or (AsString(Normalize(Clean(drShortCode("LevelCode")))) = "" Or AsString(Normalize(Clean(drShortCode("LevelCode")))) = "Unknown") Then

                                    Dim tempDub As Double
                                    Dim tgnn As TreeGridNode

                                    Try
                                        ' The amount is the tally-table sum for the sub-head
                                        ' member and year; a failed Compute or conversion gives 0.
                                        tempDub = Val(Clean(_tallyTable.Compute(Not_AccountAmount, "VoucherNumber_picklist" & ToStr(drw(Not_subheadmember)) & Not_ltORPL_ClosingBalance & y1)))
                                    Catch ex As Exception
                                        tempDub = 0
                                    End Try

                                    tgnn = FindTallyNode(CStr(drw(Not_tmNodeReference)))

                                    ' A node is written only when a tally node also exists for the
                                    ' reference. Totals are accumulated before the cell is set,
                                    ' and IsCredit is set for the later key and amount calls.
                                    If tgnn IsNot Nothing Then
                                        AccumulateNodeTotals(tgnn, y1, tgn, tempDub)
                                        tgn.Cells(targetOption).Value = tempDub
                                        If IsRowIncluded(CInt(tgn.Tag(TagCodeIndex))) Then
                                            IsCredit = True
                                        Else
                                            IsCredit = False
                                        End If
                                        ' Nodes carrying the company marker first roll the target
                                        ' column up into their parent; after that, both paths
                                        ' process the node in the same way.
                                        If Normalize(CStr(tgn.Tag(TagTypeIndex))).Contains(cnConCompanyMarker) Then
                                            RollUpColumn(tgn.Parent, y1, targetOption)

                                            ' A node whose key has a suffix is handled by
                                            ' ProcessTaxonomyKey, and any other node by
                                            ' LoadAccountByAmount using the amount stored in its
                                            ' tag.
                                            If GetNodeSuffix(CStr(tgn.Tag(TagKeyIndex))) <> "" Then
                                                ProcessTaxonomyKey(CStr(tgn.Tag(TagKeyIndex)), targetOption, y1, 0)
                                            Else
                                                LoadAccountByAmount(CDbl(tgn.Tag(TagAmountIndex)), 0)
                                            End If
                                        Else
                                            If GetNodeSuffix(CStr(tgn.Tag(TagKeyIndex))) <> "" Then
                                                ProcessTaxonomyKey(CStr(tgn.Tag(TagKeyIndex)), targetOption, y1, 0)
                                            Else
                                                LoadAccountByAmount(CDbl(tgn.Tag(TagAmountIndex)), 0)
                                            End If
                                        End If

                                    End If
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    End If

                End If
            Next

            ' After the loop, the progress text is finalized, changes are saved, and ProcessNodes
            ' runs for the year before the progress display closes.
            ToStr("", tagOption.Option2, cnInsertRows)

            SaveTagChanges()

            ProcessNodes(y1, Nothing)
            CloseProgress()

        Catch ex As Exception
            CloseProgress()
            MessageBox.Show(ex.Message, cnAutotags, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class
