Namespace Global.App
    Public NotInheritable Class SingletonHolder010
        Public Shared Function GetSelectedCells(grid As Object) As Object
            Return grid.SelectedCells
        End Function
    End Class
End Namespace
