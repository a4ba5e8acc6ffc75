Namespace Global.App
    ''' <summary>
    ''' ActiveCellOf and GetActiveCell both return ActiveCell, and GetActiveWorksheet returns
    ''' ActiveWorksheet. GetSelection and GetSelectedValue both return Selection, so
    ''' GetSelectedValue yields the selection object itself and not a value inside it. Every member
    ''' is resolved at run time.
    ''' </summary>
    Public NotInheritable Class SpreadsheetStateReader
        Public Shared Function ActiveCellOf(spreadsheet As Object) As Object
            Return spreadsheet.ActiveCell
        End Function
        Public Shared Function GetActiveWorksheet(spreadsheet As Object) As Object
            Return spreadsheet.ActiveWorksheet
        End Function
        Public Shared Function GetSelection(spreadsheet As Object) As Object
            Return spreadsheet.Selection
        End Function
        Public Shared Function GetSelectedValue(spreadsheet As Object) As Object
            Return spreadsheet.Selection
        End Function
        Public Shared Function GetActiveCell(spreadsheet As Object) As Object
            Return spreadsheet.ActiveCell
        End Function
    End Class
End Namespace
