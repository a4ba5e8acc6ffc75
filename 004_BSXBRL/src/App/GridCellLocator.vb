Namespace Global.App
    ''' <summary>
    ''' Both functions call the grid's Item indexer with the column first and the row second, which
    ''' is the reverse of GridCellSelector's row-then-column arguments.
    ''' </summary>
    Public NotInheritable Class GridCellLocator
        Public Shared Function GetGridCell(grid As Object, column As Object, row As Object) As Object
            Return grid.Item(column, row)
        End Function
        Public Shared Function GetItem(grid As Object, column As Object, row As Object) As Object
            Return grid.Item(column, row)
        End Function
    End Class
End Namespace
