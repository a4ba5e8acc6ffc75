Namespace Global.App
    Public NotInheritable Class RowValueWriter
        ''' <summary>
        ''' Writes through the row's default indexer, so column is whatever that indexer accepts: a
        ''' name, an index or a column.
        ''' </summary>
        Public Shared Sub SetRowValue(row, column, value)
            row(column) = value
        End Sub
    End Class
End Namespace
