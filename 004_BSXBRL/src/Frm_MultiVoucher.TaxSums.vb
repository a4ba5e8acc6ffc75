' Sums the amounts typed on the voucher form for one account, and looks up a GST rate for the
' journal date. The summing methods walk the numbered text boxes inside grp_Voucher. For each row
' whose account box matches the requested account id, they add the Val of the chosen amount box.
' HasTaxEntry decides, from the shared _voucherTable, whether the split debit/credit boxes or the
' single amount box are read. _voucherTable must be filled before any lookup, since each Select
' takes its first matching row and fails when none matches.
Imports Brasatia.CGST.DALC
Imports Brasatia.CGST.ENTITY
Partial Public Class Frm_MultiVoucher
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Account rows queried by Account_ID; read here but filled elsewhere.
    ''' </summary>
    Private _voucherTable As DataTable

    ''' <summary>
    ''' Strips the prefix and converts what is left, so txt_AccountName_3 gives 3 and a name with no
    ''' leading digits gives 0.
    ''' </summary>
    Private Function ReadControlNumber(ByVal ParaColumn As Control) As Integer
        Return Val(Val(Replace(ParaColumn.Name, "txt_AccountName_", "")))

    End Function

    ''' <summary>
    ''' Indexing the Select result with (0) throws when no row has this Account_ID.
    ''' </summary>
    Private Function GetVoucherText(ByVal paraID As Integer) As String

        Return _voucherTable.Select("Account_ID= " & paraID)(0).Item("Account_Name")

    End Function

    ''' <summary>
    ''' getgstdata runs outside the Try, so its errors reach the caller. The filter needs a 'High
    ''' Sea Sale' row whose Date and InvDate both equal the journal date as a number. A missing
    ''' table, no matching row or a failed conversion all give 0.0.
    ''' </summary>
    Public Function setgstrateoftax(ByVal idd As Integer) As Double
        Dim GstRate As Double = 0.0
        Dim dtGstDetails As DataSet = _voucherBll.getgstdata(idd, _deleteReason)
        Try
            Dim dtgstrate As DataTable = dtGstDetails.Tables(0)
            GstRate = dtgstrate.Select("Application = 'High Sea Sale' AND Date='" & CStr(WebControlCS.UtilHelper.DateToNumber(Me.dtp_JournalDate.Value)) & "' AND InvDate ='" & CStr(WebControlCS.UtilHelper.DateToNumber(Me.dtp_JournalDate.Value)) & "'")(0).Item("TODOGRATE")
        Catch ex As Exception
            GstRate = 0.0
        End Try
        Return GstRate
    End Function
    ''' <summary>
    ''' Rows StartColumn to Column_Count - 2 are scanned, so StartColumn 1 with Column_Count 4 reads
    ''' rows 1 and 2. The DebitCredit type and any exception reported by exShow end without a
    ''' Return, so the result is 0.
    ''' </summary>
    Private Function SumVouchersByKind(ByVal pen As Integer, ByVal Type As Integer, ByVal Column_Count As Integer, ByVal StartColumn As Integer) As Double

        Try
            Select Case Type
                Case VoucherAccountsTypeClass.DebitAccount
                    Dim DebitSum As Double = 0
                    For i = StartColumn To Column_Count - 2
                        If CType(grp_Voucher.Controls("txt_AccountName_" & i),
                                 Microsoft.Web.WebUtil.WebTextBox).GetValue(0).Item1 = pen Then
                            ' When HasTaxEntry is true, the split debit box is preferred and the
                            ' shared amount box is the fallback. Otherwise only the shared box
                            ' counts, and it is skipped if absent. Val turns blank text into 0.
                            If HasTaxEntry(pen, VoucherAccountsTypeClass.DebitAccount) Then
                                If grp_Voucher.Controls("txt_AmountDebit_" & i) IsNot Nothing Then
                                    DebitSum += val(grp_Voucher.Controls("txt_AmountDebit_" & i).Text)
                                Else
                                    DebitSum += val(grp_Voucher.Controls("txt_Amount_" & i).Text)
                                End If
                            Else
                                If grp_Voucher.Controls("txt_Amount_" & i) IsNot Nothing Then
                                    DebitSum += val(grp_Voucher.Controls("txt_Amount_" & i).Text)
                                End If
                            End If
                        End If

                    Next
                    Return DebitSum
                Case VoucherAccountsTypeClass.CreditAccount
                    Dim CreditSum As Double = 0
                    For i = StartColumn To Column_Count - 2
                        If CType(grp_Voucher.Controls("txt_AccountName_" & i),
                                 Microsoft.Web.WebUtil.WebTextBox).GetValue(0).Item1 = pen Then
                            ' Same rule as the debit branch, but the credit box is preferred.
                            If HasTaxEntry(pen, VoucherAccountsTypeClass.CreditAccount) Then
                                If grp_Voucher.Controls("txt_AmountCredit_" & i) IsNot Nothing Then
                                    CreditSum += val(grp_Voucher.Controls("txt_AmountCredit_" & i).Text)
                                Else
                                    CreditSum += val(grp_Voucher.Controls("txt_Amount_" & i).Text)
                                End If
                            Else
                                If grp_Voucher.Controls("txt_Amount_" & i) IsNot Nothing Then
                                    CreditSum += val(grp_Voucher.Controls("txt_Amount_" & i).Text)
                                End If
                            End If
                        End If
                    Next
                    Return CreditSum

                Case VoucherAccountsTypeClass.DebitCredit

            End Select

        Catch ex As Exception
            exShow()
        End Try
    End Function

    ''' <summary>
    ''' The sides are crossed. The debit type totals the credit boxes and the credit type totals the
    ''' debit boxes. There is no existence check, so a missing box raises an exception that exShow
    ''' reports, and the result is 0.
    ''' </summary>
    Private Function SumVouchersByCode(ByVal pen As Integer, ByVal Type As Integer, ByVal Column_Count As Integer, ByVal StartColumn As Integer) As Double

        Try
            Select Case Type
                Case VoucherAccountsTypeClass.DebitAccount
                    Dim DebitSum As Double = 0
                    For i = StartColumn To Column_Count - 2
                        If CType(grp_Voucher.Controls("txt_AccountName_" & i),
                                 Microsoft.Web.WebUtil.WebTextBox).GetValue(0).Item1 = pen Then

                            DebitSum += val(CType(grp_Voucher.Controls("txt_AmountCredit_" & i), Microsoft.Web.WebUtil.WebTextBox).Text)

                        End If

                    Next
                    Return DebitSum
                Case VoucherAccountsTypeClass.CreditAccount
                    Dim CreditSum As Double = 0
                    For i = StartColumn To Column_Count - 2
                        If CType(grp_Voucher.Controls("txt_AccountName_" & i),
                                 Microsoft.Web.WebUtil.WebTextBox).GetValue(0).Item1 = pen Then

                            CreditSum += val(CType(grp_Voucher.Controls("txt_AmountDebit_" & i), Microsoft.Web.WebUtil.WebTextBox).Text)

                        End If
                    Next
                    Return CreditSum

                Case VoucherAccountsTypeClass.DebitCredit

            End Select

        Catch ex As Exception
            exShow()
        End Try
    End Function

    ''' <summary>
    ''' Only cmb_Particular_1 and cmb_Particular_2 are examined. Missing combos and empty selections
    ''' are skipped, and true is returned on the first one whose value matches id.
    ''' </summary>
    Public Function CheckIfEntryExist(ByVal id As Integer) As Boolean

        For i = 1 To 2 Step 1
            If grp_Voucher.Controls("cmb_Particular_" & i) IsNot Nothing AndAlso
                    CType(grp_Voucher.Controls("cmb_Particular_" & i), Microsoft.Web.WebUtil.WebComboBox).GetValue(0) IsNot Nothing Then
                If CType(grp_Voucher.Controls("cmb_Particular_" & i), Microsoft.Web.WebUtil.WebComboBox) _
              .GetValue(0).Item1 = id Then

                    Return True

                End If
            End If

        Next
        Return False
    End Function



    ''' <summary>
    ''' Types 0 and 1 apply the same test. Any other type falls through and returns False.
    ''' </summary>
    Private Function HasTaxEntry(ByVal AccountId As Integer, ByVal EntryType As Integer) As Boolean

        If EntryType = 0 Then

            ' Looks at the second column of the first non-Firm row for the account. "We" returns
            ' 0, which converts to False, and anything else returns 1, which converts to True. An
            ' account with no such row throws.
            If (_voucherTable.Select("Account_Level NOT IN('Firm')  " & " AND Account_ID= " & AccountId)(0).Item(1)) = "We" Then
                Return 0
            Else
                Return 1
            End If

        ElseIf EntryType = 1 Then
            If (_voucherTable.Select("Account_Level NOT IN('Firm')   " & " AND Account_ID= " & AccountId)(0).Item(1)) = "We" Then
                Return 0
            Else
                Return 1
            End If
        End If

    End Function

End Class
