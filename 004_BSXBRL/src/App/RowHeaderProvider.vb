Namespace Global.App
    Public NotInheritable Class RowHeaderProvider
        ''' <summary>
        ''' GetHeaders and GetRowHeaders both return RowHeaders.
        ''' </summary>
        Public Shared Function GetHeaders(sheet)
            Return sheet.RowHeaders
        End Function
        Public Shared Function GetRowHeaders(sheet)
            Return sheet.RowHeaders
        End Function
        Public Shared Function GetColumnHeaders(sheet)
            ' This is the only method here that returns ColumnHeaders.
            Return sheet.ColumnHeaders
        End Function
    End Class
End Namespace
