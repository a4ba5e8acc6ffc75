''' <summary>Numeric values the voucher screens compare amounts against.</summary>
Public NotInheritable Class Va
    Public Const D0Val As Double = 0
End Class
