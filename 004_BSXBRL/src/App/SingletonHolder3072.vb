Namespace Global.App
    Public NotInheritable Class SingletonHolder3072
        Public Shared Sub Apply(grid As Object, value As Boolean)
            grid.AllowUserToDeleteRows = value
        End Sub
    End Class
End Namespace
