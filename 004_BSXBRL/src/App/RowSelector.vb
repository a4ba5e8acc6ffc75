Namespace Global.App
    Public NotInheritable Class RowSelector
        ''' <summary>
        ''' DataTable.Select with a filter expression and a sort such as "Name ASC"; no match gives
        ''' an empty array.
        ''' </summary>
        Public Shared Function SelectRows(table, filter, sort) As DataRow()
            Return table.Select(filter, sort)
        End Function
    End Class
End Namespace
