Namespace Global.App
    Public NotInheritable Class SingletonHolder278
        Public Shared Sub Apply(grid As Object, style As Object)
            grid.DefaultCellStyle = style
        End Sub
    End Class
End Namespace
