Namespace Global.App
    Public NotInheritable Class ColumnCountReader
        Public Shared Function GetColumnCount(worksheet As Object) As Integer
            ' Reads the worksheet's ColumnCount and converts it to Integer.
            Return worksheet.ColumnCount
        End Function
    End Class
End Namespace
