Namespace Global.App
    ''' <summary>
    ''' Returns the spreadsheet's current Selection object, which is looked up at run time.
    ''' </summary>
    Public NotInheritable Class SpreadsheetSelectionReader
        Public Shared Function GetSelection(spreadsheet As Object) As Object
            Return spreadsheet.Selection
        End Function
    End Class
End Namespace
