Namespace Global.App
    Public NotInheritable Class ColumnSumCalculator
        Public Shared Function ComputeSum(table, column, filter)
            ' DataTable.Compute evaluates e.g. Sum(Amount) over rows matching filter; no matching
            ' rows gives DBNull.
            Return table.Compute("Sum(" & column & ")", filter)
        End Function
    End Class
End Namespace
