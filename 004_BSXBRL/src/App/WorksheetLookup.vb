Namespace Global.App
    Public NotInheritable Class WorksheetLookup
        ''' <summary>
        ''' Worksheets is resolved on workbook at run time, and name is passed to it as whatever key
        ''' that collection accepts.
        ''' </summary>
        Public Shared Function GetSheet(workbook As Object, name As Object) As Object
            Return workbook.Worksheets(name)
        End Function
        ''' <summary>
        ''' Indexes the given collection directly. GetItem makes the same call.
        ''' </summary>
        Public Shared Function GetWorksheet(worksheets As Object, name As Object) As Object
            Return worksheets(name)
        End Function
        ''' <summary>
        ''' Range is called late-bound, and reference is passed through unchanged.
        ''' </summary>
        Public Shared Function GetRange(worksheet As Object, reference As Object) As Object
            Return worksheet.Range(reference)
        End Function
        Public Shared Function GetItem(worksheets As Object, name As Object) As Object
            Return worksheets(name)
        End Function
    End Class
End Namespace
