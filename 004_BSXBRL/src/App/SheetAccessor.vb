Namespace Global.App
    Public NotInheritable Class SheetAccessor
        ''' <summary>
        ''' Returns the spreadsheet's ActiveSheet, that is, whichever sheet is active when the call
        ''' is made.
        ''' </summary>
        Public Shared Function GetWorksheet(spreadsheet As Object) As Object
            Return spreadsheet.ActiveSheet
        End Function
    End Class
End Namespace
