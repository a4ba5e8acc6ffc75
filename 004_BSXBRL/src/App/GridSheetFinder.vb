Namespace Global.App
    Public NotInheritable Class GridSheetFinder
        Public Shared Function GetSheet(grid, name)
            ' If evaluates only one branch, so Nothing returns the active sheet without any name
            ' lookup.
            Return If(name Is Nothing, grid.CurrentWorksheet, grid.Worksheets(name))
        End Function
    End Class
End Namespace
