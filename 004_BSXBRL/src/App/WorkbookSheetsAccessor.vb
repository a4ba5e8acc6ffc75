Namespace Global.App
    Public NotInheritable Class WorkbookSheetsAccessor
        ''' <summary>
        ''' Reads the workbook's Worksheets collection late-bound and returns it as Object.
        ''' </summary>
        Public Shared Function GetWorksheets(workbook As Object) As Object
            Return workbook.Worksheets
        End Function
    End Class
End Namespace
