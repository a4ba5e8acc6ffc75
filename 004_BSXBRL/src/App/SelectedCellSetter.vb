Namespace Global.App
    Public NotInheritable Class SelectedCellSetter
        ''' <summary>
        ''' Selects the cell on the workbook's active worksheet; SelectCell does the same on a sheet
        ''' given directly.
        ''' </summary>
        Public Shared Sub SetSelectedCell(workbook As Object, cell As Object)
            workbook.Worksheets.ActiveWorksheet.SelectedCell = cell
        End Sub
        Public Shared Sub SelectCell(sheet As Object, cell As Object)
            sheet.SelectedCell = cell
        End Sub
    End Class
End Namespace
