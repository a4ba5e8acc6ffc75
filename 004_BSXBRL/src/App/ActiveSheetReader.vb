Namespace Global.App
    Public NotInheritable Class ActiveSheetReader
        Public Shared Function GetSheet(spreadsheet As Object) As Object
            Return spreadsheet.ActiveSheet
        End Function
        ''' <summary>
        ''' Goes through ActiveSheet on every call, so switching sheets between calls changes which
        ''' Cells collection comes back.
        ''' </summary>
        Public Shared Function GetCells(spreadsheet As Object) As Object
            Return spreadsheet.ActiveSheet.Cells
        End Function
    End Class
End Namespace
