Namespace Global.App
    Public NotInheritable Class RangeSelector
        Public Shared Sub SelectRange(sheet, range)
            ' Selects by assigning the range to the sheet's SelectionRange, not by calling a
            ' method on the range.
            sheet.SelectionRange = range
        End Sub
    End Class
End Namespace
