Namespace Global.App
    Public NotInheritable Class AllowAddRowsSetter
        Public Shared Sub Apply(grid As Object, value As Boolean)
            ' False removes the grid's blank new-row line; True lets users append rows.
            grid.AllowUserToAddRows = value
        End Sub
    End Class
End Namespace
