Namespace Global.App
    Public NotInheritable Class ColumnFactory
        Public Shared Function AddColumn(columns, name, type) As DataColumn
            ' Adds a typed column and returns it; DataColumnCollection.Add throws if the name
            ' already exists. Add is the same call.
            Return columns.Add(name, type)
        End Function
        Public Shared Function Add(columns, name, type) As DataColumn
            Return columns.Add(name, type)
        End Function
    End Class
End Namespace
