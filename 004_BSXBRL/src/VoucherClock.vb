''' <summary>
''' The date Vouchers_BLL.deleteRecord stamps on a deleted voucher.
''' </summary>
Public Module VoucherClock
    Public ReadOnly Property CurrentDate As Date
        Get
            Return Date.Today
        End Get
    End Property
End Module
