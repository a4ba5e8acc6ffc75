Namespace Global.App
    Public NotInheritable Class GridCurrentCellSetter
        ''' <summary>
        ''' All four methods set CurrentCell in the same way. On a DataGridView the target cell must
        ''' be visible, and Nothing clears the current cell.
        ''' </summary>
        Public Shared Sub SetCurrentCell(grid, cell)
            grid.CurrentCell = cell
        End Sub
        Public Shared Sub SetCurrent(grid, cell)
            grid.CurrentCell = cell
        End Sub
        Public Shared Sub SetValue(grid, cell)
            grid.CurrentCell = cell
        End Sub
        Public Shared Sub Apply(grid, cell)
            grid.CurrentCell = cell
        End Sub
    End Class
End Namespace
