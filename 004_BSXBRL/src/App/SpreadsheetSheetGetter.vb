Namespace Global.App
    ''' <summary>
    ''' GetActiveSheet returns ActiveSheet and GetSheets returns Worksheets. Both are read directly
    ''' on the given object rather than through a Document property.
    ''' </summary>
    Public NotInheritable Class SpreadsheetSheetGetter
        Public Shared Function GetActiveSheet(spreadsheet As Object) As Object
            Return spreadsheet.ActiveSheet
        End Function
        Public Shared Function GetSheets(spreadsheet As Object) As Object
            Return spreadsheet.Worksheets
        End Function
    End Class
End Namespace
