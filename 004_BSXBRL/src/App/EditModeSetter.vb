Namespace Global.App
    Public NotInheritable Class EditModeSetter
        ''' <summary>
        ''' Sets the grid's EditMode late-bound; mode must fit the grid's property type.
        ''' </summary>
        Public Shared Sub Apply(grid, mode)
            grid.EditMode = mode
        End Sub
    End Class
End Namespace
