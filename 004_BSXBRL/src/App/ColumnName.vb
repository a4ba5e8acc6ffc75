Namespace Global.App
    Public NotInheritable Class ColumnName
        Public Shared Function GetName(column) As String
            ' Reads ColumnName, as a DataColumn has, converted to String.
            Return column.ColumnName
        End Function
    End Class
End Namespace
