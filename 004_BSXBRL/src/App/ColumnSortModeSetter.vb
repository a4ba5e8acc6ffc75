Namespace Global.App
    Public NotInheritable Class ColumnSortModeSetter
        Public Shared Sub Apply(column, mode)
            ' Sets how the column sorts when its header is clicked.
            column.SortMode = mode
        End Sub
    End Class
End Namespace
