Namespace Global.App
    Public NotInheritable Class SheetCellsGetter
        ''' <summary>
        ''' GetCells, Invoke and GetSheetCells each return the sheet's Cells; because no return type
        ''' is declared, callers receive an Object.
        ''' </summary>
        Public Shared Function GetCells(sheet)
            Return sheet.Cells
        End Function
        Public Shared Function Invoke(sheet)
            Return sheet.Cells
        End Function
        Public Shared Function GetSheetCells(sheet)
            Return sheet.Cells
        End Function
    End Class
End Namespace
