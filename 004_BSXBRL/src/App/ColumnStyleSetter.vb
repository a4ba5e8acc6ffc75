Namespace Global.App
    Public NotInheritable Class ColumnStyleSetter
        Public Shared Sub Apply(column, style)
            ' Replaces the column's DefaultCellStyle with the given style.
            column.DefaultCellStyle = style
        End Sub
    End Class
End Namespace
