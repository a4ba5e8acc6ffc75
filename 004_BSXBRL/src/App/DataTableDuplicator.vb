Namespace Global.App
    Public NotInheritable Class DataTableDuplicator
        Public Shared Function Copy(table) As DataTable
            ' Schema and rows together in a new table. Later edits to either table do not reach
            ' the other.
            Return table.Copy()
        End Function
        Public Shared Function Collect(table) As DataTable
            ' Same as Copy.
            Return table.Copy()
        End Function
        Public Shared Function CopyTable(table) As DataTable
            ' Same as Copy.
            Return table.Copy()
        End Function
    End Class
End Namespace
