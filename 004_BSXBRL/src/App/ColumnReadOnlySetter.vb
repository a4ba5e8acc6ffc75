Namespace Global.App
    Public NotInheritable Class ColumnReadOnlySetter
        Public Shared Sub SetReadOnly(column, value)
            ' SetReadOnly and Apply both write the column's ReadOnly flag.
            column.ReadOnly = value
        End Sub
        Public Shared Sub Apply(column, value)
            column.ReadOnly = value
        End Sub
    End Class
End Namespace
