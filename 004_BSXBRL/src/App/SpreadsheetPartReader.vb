Namespace Global.App
    ''' <summary>
    ''' Reads parts of a spreadsheet object through late binding. GetWorkbook returns Document, and
    ''' GetActiveSheet, ActiveSheetOf and GetActiveWorksheet all return ActiveWorksheet. GetSheets
    ''' goes through Document to Worksheets. SpreadsheetSheetGetter instead reads ActiveSheet and
    ''' Worksheets directly on the object, so use the reader whose members the target has, or a
    ''' MissingMemberException follows.
    ''' </summary>
    Public NotInheritable Class SpreadsheetPartReader
        Public Shared Function GetWorkbook(spreadsheet As Object) As Object
            Return spreadsheet.Document
        End Function
        Public Shared Function GetActiveSheet(spreadsheet As Object) As Object
            Return spreadsheet.ActiveWorksheet
        End Function
        Public Shared Function ActiveSheetOf(spreadsheet As Object) As Object
            Return spreadsheet.ActiveWorksheet
        End Function
        Public Shared Function GetActiveWorksheet(spreadsheet As Object) As Object
            Return spreadsheet.ActiveWorksheet
        End Function
        Public Shared Function GetSheets(spreadsheet As Object) As Object
            Return spreadsheet.Document.Worksheets
        End Function
        Public Shared Function GetCell(spreadsheet As Object) As Object
            Return spreadsheet.ActiveCell
        End Function
        Public Shared Function GetSelection(spreadsheet As Object) As Object
            Return spreadsheet.Selection
        End Function
    End Class
End Namespace
