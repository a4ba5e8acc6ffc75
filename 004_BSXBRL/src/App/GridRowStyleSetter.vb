Namespace Global.App
    Public NotInheritable Class GridRowStyleSetter
        Public Shared Sub Apply(grid, style)
            ' Replaces the grid's DefaultCellStyle, the base style that cells inherit unless they
            ' override it.
            grid.DefaultCellStyle = style
        End Sub
    End Class
End Namespace
