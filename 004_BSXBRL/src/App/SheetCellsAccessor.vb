Namespace Global.App
    Public NotInheritable Class SheetCellsAccessor
        ''' <summary>
        ''' GetCells, GetRange and CellsOf all return the same Cells member of the worksheet;
        ''' GetRange does not narrow it to any smaller range.
        ''' </summary>
        Public Shared Function GetCells(worksheet As Object) As Object
            Return worksheet.Cells
        End Function
        Public Shared Function GetRange(worksheet As Object) As Object
            Return worksheet.Cells
        End Function
        Public Shared Function CellsOf(worksheet As Object) As Object
            Return worksheet.Cells
        End Function
    End Class
End Namespace
