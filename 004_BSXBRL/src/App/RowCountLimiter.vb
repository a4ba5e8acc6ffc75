Namespace Global.App
    Public NotInheritable Class RowCountLimiter
        Public Shared Function GetRowCount(worksheet As Object, limit As Object) As Integer
            ' Caps the sheet's RowCount at the limit. A sheet of 500 rows with a limit of 200
            ' gives 200, and 150 rows gives 150.
            Return Math.Min(CInt(worksheet.RowCount), CInt(limit))
        End Function
    End Class
End Namespace
