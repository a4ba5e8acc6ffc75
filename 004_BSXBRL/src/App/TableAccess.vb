Namespace Global.App
    ''' <summary>
    ''' GetTable, GetItem, GetTableAt, Fetch and TableAt are identical: each indexes the tables
    ''' collection and converts the result to DataTable. Because index is late-bound, it may be a
    ''' position or a name. On a DataTableCollection, a missing name gives Nothing while a position
    ''' out of range throws.
    ''' </summary>
    Public NotInheritable Class TableAccess
        Public Shared Function GetTable(tables, index) As DataTable
            Return tables(index)
        End Function
        Public Shared Function GetItem(tables, index) As DataTable
            Return tables(index)
        End Function
        Public Shared Function GetTableAt(tables, index) As DataTable
            Return tables(index)
        End Function
        Public Shared Function Fetch(tables, index) As DataTable
            Return tables(index)
        End Function
        Public Shared Function TableAt(tables, index) As DataTable
            Return tables(index)
        End Function
    End Class
End Namespace
