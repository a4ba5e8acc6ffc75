Namespace Global.App
    Public NotInheritable Class SingletonHolder0993
        Public Shared Sub Apply(grid As Object, value As Boolean)
            grid.RowHeadersVisible = value
        End Sub
    End Class
End Namespace
