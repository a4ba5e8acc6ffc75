Namespace Global.App
    Public NotInheritable Class TreeGridCellReader
        ''' <summary>
        ''' Returns Nothing when the grid has no current cell.
        ''' </summary>
        Public Shared Function GetCurrentCell(grid As Object) As Object
            Return grid.CurrentCell
        End Function
        ''' <summary>
        ''' SelectedRows lists only whole selected rows, not rows where just some cells are
        ''' selected.
        ''' </summary>
        Public Shared Function GetSelection(grid As Object) As Object
            Return grid.SelectedRows
        End Function
        Public Shared Function GetColumns(grid As Object) As Object
            Return grid.Columns
        End Function
    End Class
End Namespace
