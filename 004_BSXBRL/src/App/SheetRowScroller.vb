Namespace Global.App
    Public NotInheritable Class SheetRowScroller
        Public Shared Sub ScrollToRow(workbook As Object, row As Object)
            ' Scrolls the active worksheet to the given row, with the column fixed at 0.
            workbook.Worksheets.ActiveWorksheet.ScrollTo(row, 0)
        End Sub
    End Class
End Namespace
