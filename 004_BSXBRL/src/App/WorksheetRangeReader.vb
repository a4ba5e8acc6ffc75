Namespace Global.App
    Public NotInheritable Class WorksheetRangeReader
        ''' <summary>
        ''' Each method returns one property of worksheet, resolved at run time, so a missing member
        ''' throws only when that method is called.
        ''' </summary>
        Public Shared Function GetCells(worksheet As Object) As Object
            Return worksheet.Cells
        End Function
        ''' <summary>
        ''' GetItems, Invoke, Resolve and GetColumns all return the same Columns property. Only
        ''' GetRows reads Rows, and only GetCells reads Cells.
        ''' </summary>
        Public Shared Function GetItems(worksheet As Object) As Object
            Return worksheet.Columns
        End Function
        Public Shared Function Invoke(worksheet As Object) As Object
            Return worksheet.Columns
        End Function
        Public Shared Function GetRows(worksheet As Object) As Object
            Return worksheet.Rows
        End Function
        Public Shared Function Resolve(worksheet As Object) As Object
            Return worksheet.Columns
        End Function
        Public Shared Function GetColumns(worksheet As Object) As Object
            Return worksheet.Columns
        End Function
    End Class
End Namespace
