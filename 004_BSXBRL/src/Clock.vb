''' <summary>Frm_MultiVoucher.8.vb: the time a voucher is stamped with.</summary>
Public NotInheritable Class Clock
    Public Shared Function GetNow() As Date
        Return Now
    End Function
End Class
