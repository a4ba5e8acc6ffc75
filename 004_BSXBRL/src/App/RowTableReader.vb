Namespace Global.App
    Public NotInheritable Class RowTableReader
        ''' <summary>
        ''' GetOwnerTable and GetTable both return the Table member of the row, so callers get the
        ''' same table from either.
        ''' </summary>
        Public Shared Function GetOwnerTable(row) As DataTable
            Return row.Table
        End Function
        Public Shared Function GetTable(row) As DataTable
            Return row.Table
        End Function
    End Class
End Namespace
