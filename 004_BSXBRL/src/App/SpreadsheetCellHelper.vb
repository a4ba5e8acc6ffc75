Namespace Global.App
    ''' <summary>
    ''' SelectCell makes the cell the selected cell of its own worksheet, and Clear sets the cell's
    ''' value to Nothing.
    ''' </summary>
    Public NotInheritable Class SpreadsheetCellHelper
        Public Shared Sub SelectCell(cell As Object)
            cell.Worksheet.SelectedCell = cell
        End Sub
        Public Shared Sub Clear(cell As Object)
            cell.Value = Nothing
        End Sub
    End Class
End Namespace
