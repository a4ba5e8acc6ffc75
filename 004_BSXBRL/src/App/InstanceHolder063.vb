Namespace Global.App
    Public NotInheritable Class InstanceHolder063
        Public Shared Function GetCurrentWorksheet(grid)
            Return grid.CurrentWorksheet
        End Function
    End Class
End Namespace
