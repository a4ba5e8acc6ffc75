Namespace Global.App
    Public NotInheritable Class RowHeaderStyleSetter
        Public Shared Sub Apply(grid, style)
            ' Assigns the default cell style that the grid uses for its row headers.
            grid.RowHeadersDefaultCellStyle = style
        End Sub
    End Class
End Namespace
