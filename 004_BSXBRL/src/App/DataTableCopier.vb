Namespace Global.App
    Public NotInheritable Class DataTableCopier
        Public Shared Function AsTable(table As DataTable) As DataTable
            ' Copy brings both the schema and every row into an independent table.
            Return table.Copy()
        End Function
        Public Shared Function CloneTable(table As DataTable) As DataTable
            ' Clone copies the columns and constraints only; the new table has no rows.
            Return table.Clone()
        End Function
    End Class
End Namespace
