Namespace Global.App
    Public NotInheritable Class CurrentRowIndexReader
        Public Shared Function GetRowIndex(grid As Object) As Integer
            ' Throws a NullReferenceException when the grid has no current cell, because
            ' CurrentCell is then Nothing.
            Return grid.CurrentCell.RowIndex
        End Function
    End Class
End Namespace
