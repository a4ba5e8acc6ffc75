Namespace Global.App
    Public NotInheritable Class DecimalCompare
        Public Shared Function Compare(a, b) As Integer
            ' Returns -1, 0 or 1. Trailing zeros do not count, so 1.50 against 1.5 gives 0.
            Return Decimal.Compare(CDec(a), CDec(b))
        End Function
    End Class
End Namespace
