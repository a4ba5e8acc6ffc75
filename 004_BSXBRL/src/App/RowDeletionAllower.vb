Namespace Global.App
    Public NotInheritable Class RowDeletionAllower
        Public Shared Sub Apply(grid As Object, value As Boolean)
            ' True lets users delete rows from the grid, and False prevents it.
            grid.AllowUserToDeleteRows = value
        End Sub
    End Class
End Namespace
