Namespace Global.App
    Public NotInheritable Class SingletonHolder2314
        Public Shared Sub Apply(grid As Object, value As Boolean)
            grid.AllowUserToAddRows = value
        End Sub
    End Class
End Namespace
