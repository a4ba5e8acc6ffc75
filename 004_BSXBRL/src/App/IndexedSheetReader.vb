Namespace Global.App
    ''' <summary>
    ''' All three methods read one sheet from a workbook's sheet collection by late binding.
    ''' </summary>
    Public NotInheritable Class IndexedSheetReader
        ''' <summary>
        ''' Excel sheet collections accept a 1-based position or a sheet name, so both 1 and
        ''' "Sheet1" can address the first sheet.
        ''' </summary>
        Public Shared Function GetItem(worksheets As Object, index As Object) As Object
            Return worksheets(index)
        End Function
        ''' <summary>
        ''' Same as GetItem. This is kept as a separately named entry point.
        ''' </summary>
        Public Shared Function GetWorksheet(worksheets As Object, index As Object) As Object
            Return worksheets(index)
        End Function
        ''' <summary>
        ''' Same as GetItem and GetWorksheet.
        ''' </summary>
        Public Shared Function GetSheet(worksheets As Object, index As Object) As Object
            Return worksheets(index)
        End Function
    End Class
End Namespace
