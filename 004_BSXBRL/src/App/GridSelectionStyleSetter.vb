Namespace Global.App
    Public NotInheritable Class GridSelectionStyleSetter
        Public Shared Sub Apply(grid, style)
            grid.RowHeadersDefaultCellStyle = style
        End Sub
    End Class
End Namespace
