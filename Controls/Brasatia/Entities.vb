Namespace Brasatia.CGST.ENTITY
    ''' <summary>The kinds of voucher account a row holds.</summary>
    Public Enum VoucherAccountsTypeClass
        DebitAccount = 1
        CreditAccount = 2
        DebitCredit = 3
    End Enum

    ''' <summary>A voucher's head row. Dates are yyyyMMdd numbers (UtilHelper.DateToNumber).</summary>
    <Serializable()> Public Class Vouchers
        Public Property ID As Integer
        Public Property VoucherType As String = ""
        Public Property VoucherDate As Integer
        Public Property Description As String = ""
        Public Property CreatedbyUserID As Integer
        Public Property CreationDate As Integer
        Public Property LastModifiedUserID As Integer
        Public Property LastModifieddate As Integer
        Public Property Flag_C1 As String = ""
        Public Property Flag_C2 As String = ""
    End Class

    ''' <summary>One debit line of a voucher.</summary>
    <Serializable()> Public Class DBLedgerEntry
        Public Property VoucherID As Integer
        Public Property LedgerID As Integer
        Public Property amount As Double
        Public Property Flag_N1 As Integer
        Public Property Flag_C2 As String = ""
    End Class

    ''' <summary>One credit line of a voucher.</summary>
    <Serializable()> Public Class CrLedgerEntry
        Public Property VoucherID As Integer
        Public Property LedgerID As Integer
        Public Property amount As Double
        Public Property Flag_N1 As Integer
        Public Property Flag_C2 As String = ""
    End Class
End Namespace
