Namespace Global.App
    Public NotInheritable Class RowCollectionProvider
        Public Shared Function GetRows(table)
            ' Returns the table's Rows collection as Object.
            Return table.Rows
        End Function
    End Class
End Namespace
