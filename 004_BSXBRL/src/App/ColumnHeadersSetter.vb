Namespace Global.App
    Public NotInheritable Class ColumnHeadersSetter
        Public Shared Sub Apply(grid, value)
            ' Shows or hides the grid's column header row.
            grid.ColumnHeadersVisible = value
        End Sub
    End Class
End Namespace
