Namespace Global.App
    Public NotInheritable Class RowFieldReader
        Public Shared Function GetColumnValue(row, column)
            ' Indexes the row by column through its default member. Whether column is a name or a
            ' position depends on the row's type.
            Return row(column)
        End Function
    End Class
End Namespace
