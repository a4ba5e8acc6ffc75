Namespace Global.App
    Public NotInheritable Class SelectedCellsReader
        ''' <summary>
        ''' Returns the grid's SelectedCells collection as it stands when the call is made.
        ''' </summary>
        Public Shared Function GetSelectedCells(grid As Object) As Object
            Return grid.SelectedCells
        End Function
    End Class
End Namespace
