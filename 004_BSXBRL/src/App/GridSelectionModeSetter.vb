Namespace Global.App
    Public NotInheritable Class GridSelectionModeSetter
        Public Shared Sub Apply(grid, mode)
            ' Assigns SelectionMode; the value is converted to the grid's enum type at run time.
            grid.SelectionMode = mode
        End Sub
    End Class
End Namespace
