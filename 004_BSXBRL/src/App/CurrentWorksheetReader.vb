Namespace Global.App
    Public NotInheritable Class CurrentWorksheetReader
        Public Shared Function GetCurrentWorksheet(grid)
            ' Late-bound read of the grid's active worksheet, returned as Object.
            Return grid.CurrentWorksheet
        End Function
    End Class
End Namespace
