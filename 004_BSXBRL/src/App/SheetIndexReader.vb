Namespace Global.App
    Public NotInheritable Class SheetIndexReader
        ''' <summary>
        ''' Returns the Index of whichever worksheet is active in the workbook when the call is
        ''' made.
        ''' </summary>
        Public Shared Function GetActiveIndex(workbook As Object) As Integer
            Return workbook.Worksheets.ActiveWorksheet.Index
        End Function
        ''' <summary>
        ''' SheetIndexOf and GetIndex both read the Index of the sheet that is passed, whether or
        ''' not that sheet is active.
        ''' </summary>
        Public Shared Function SheetIndexOf(sheet As Object) As Integer
            Return sheet.Index
        End Function
        Public Shared Function GetIndex(sheet As Object) As Integer
            Return sheet.Index
        End Function
    End Class
End Namespace
