Namespace Global.App
    Public NotInheritable Class DataRowAccessor
        Public Shared Function GetRow(rows, index) As DataRow
            ' Late-bound index into the collection. An index outside 0 to Count-1 throws.
            Return rows(index)
        End Function
        Public Shared Function GetItem(rows, index) As DataRow
            ' Same as GetRow.
            Return rows(index)
        End Function
        Public Shared Function RowAt(rows, index) As DataRow
            ' Same as GetRow.
            Return rows(index)
        End Function
    End Class
End Namespace
