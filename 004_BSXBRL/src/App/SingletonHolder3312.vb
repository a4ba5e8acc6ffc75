Namespace Global.App
    Public NotInheritable Class SingletonHolder3312
        Public Shared Sub SetSelectedCell(workbook As Object, cell As Object)
            workbook.Worksheets.ActiveWorksheet.SelectedCell = cell
        End Sub
        Public Shared Sub SelectCell(sheet As Object, cell As Object)
            sheet.SelectedCell = cell
        End Sub
    End Class
End Namespace
