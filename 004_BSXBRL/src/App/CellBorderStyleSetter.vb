Namespace Global.App
    Public NotInheritable Class CellBorderStyleSetter
        ''' <summary>
        ''' Sets CellBorderStyle on the grid object, resolved through late binding.
        ''' </summary>
        Public Shared Sub Apply(grid, style)
            grid.CellBorderStyle = style
        End Sub
    End Class
End Namespace
