Namespace Global.App
    ''' <summary>
    ''' All four functions return the grid's CurrentWorksheet, the sheet that is active now. The
    ''' result therefore follows the user's sheet switches, and the untyped return makes it Object.
    ''' </summary>
    Public NotInheritable Class GridAccessor
        Public Shared Function GetWorksheet(grid)
            Return grid.CurrentWorksheet
        End Function
        Public Shared Function GetCurrentWorksheet(grid)
            Return grid.CurrentWorksheet
        End Function
        Public Shared Function GetSheet(grid)
            Return grid.CurrentWorksheet
        End Function
        Public Shared Function CurrentWorksheet(grid)
            Return grid.CurrentWorksheet
        End Function
    End Class
End Namespace
