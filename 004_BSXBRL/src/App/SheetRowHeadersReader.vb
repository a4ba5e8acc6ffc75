Namespace Global.App
    Public NotInheritable Class SheetRowHeadersReader
        ''' <summary>
        ''' GetHeaders and GetRowHeaders both return the worksheet's RowHeaders member, so callers
        ''' get the same result from either.
        ''' </summary>
        Public Shared Function GetHeaders(worksheet As Object) As Object
            Return worksheet.RowHeaders
        End Function
        Public Shared Function GetRowHeaders(worksheet As Object) As Object
            Return worksheet.RowHeaders
        End Function
    End Class
End Namespace
