Namespace Global.App
    Public NotInheritable Class SingletonHolder1012
        Public Shared Sub Apply(grid As Object, value As Boolean)
            grid.MultiSelect = value
        End Sub
    End Class
End Namespace
