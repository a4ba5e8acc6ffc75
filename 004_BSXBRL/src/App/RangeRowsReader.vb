Namespace Global.App
    Public NotInheritable Class RangeRowsReader
        Public Shared Function GetRows(range)
            ' No return type is declared, so the Rows collection comes back as Object.
            Return range.Rows
        End Function
    End Class
End Namespace
