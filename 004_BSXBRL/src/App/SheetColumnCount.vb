Namespace Global.App
    Public NotInheritable Class SheetColumnCount
        Public Shared Function GetCount(worksheet As Object) As Integer
            ' Counts only the columns of the used range, not every column of the sheet.
            Return worksheet.UsedRange.Columns.Count
        End Function
        Public Shared Function GetIndex(worksheet As Object) As Integer
            ' Reads the worksheet's own Index.
            Return worksheet.Index
        End Function
    End Class
End Namespace
