Namespace Global.App
    Public NotInheritable Class RowCountProvider
        Public Shared Function GetRows(range)
            Return range.Rows
        End Function
    End Class
End Namespace
