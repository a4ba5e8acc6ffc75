Namespace Global.App
    Public NotInheritable Class TreeGridCellReader
        Public Shared Function GetMode(grid As Object) As Object
            Return grid.CurrentCell
        End Function
        Public Shared Function GetElementType(grid As Object) As Object
            Return grid.CurrentCell
        End Function
        Public Shared Function GetCurrentCell(grid As Object) As Object
            Return grid.CurrentCell
        End Function
        Public Shared Function GetTag(grid As Object) As Object
            Return grid.CurrentCell
        End Function
        Public Shared Function GetValue(grid As Object) As Object
            Return grid.CurrentCell
        End Function
        Public Shared Function GetSelection(grid As Object) As Object
            Return grid.SelectedRows
        End Function
        Public Shared Function GetColumns(grid As Object) As Object
            Return grid.Columns
        End Function
    End Class
End Namespace
