Namespace Global.App
    Public NotInheritable Class RowHeadersSetter
        Public Shared Sub Apply(grid As Object, value As Boolean)
            ' True shows the grid's row headers and False hides them.
            grid.RowHeadersVisible = value
        End Sub
    End Class
End Namespace
