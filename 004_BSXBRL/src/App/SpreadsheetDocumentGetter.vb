Namespace Global.App
    ''' <summary>
    ''' GetDocument and GetWorkbook are the same: both return the spreadsheet's Document property,
    ''' resolved at run time.
    ''' </summary>
    Public NotInheritable Class SpreadsheetDocumentGetter
        Public Shared Function GetDocument(spreadsheet As Object) As Object
            Return spreadsheet.Document
        End Function
        Public Shared Function GetWorkbook(spreadsheet As Object) As Object
            Return spreadsheet.Document
        End Function
    End Class
End Namespace
