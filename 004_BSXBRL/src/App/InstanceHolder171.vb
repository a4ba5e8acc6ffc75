Namespace Global.App
    Public NotInheritable Class InstanceHolder171
        Public Shared Function GetSheet(grid, name)
            Return If(name Is Nothing, grid.CurrentWorksheet, grid.Worksheets(name))
        End Function
    End Class
End Namespace
