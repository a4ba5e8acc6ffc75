Namespace Global.App
    Public NotInheritable Class RowCountProvider
        Public Shared Function GetRows(range)
            Return range.Rows
        End Function
        Public Shared Function GetRowCount(range)
            Return range.Rows
        End Function
    End Class
End Namespace
