Namespace Global.App
    Public NotInheritable Class OdbcSchemaReader
        Public Shared Function GetSchemaTable(connectionString As Object, collectionName As Object) As DataTable
            ' Opens a new connection per call and returns the named schema collection, such as
            ' "Tables". The Using block closes the connection even if GetSchema throws.
            Using connection As New Odbc.OdbcConnection(CStr(connectionString))
                connection.Open()
                Return connection.GetSchema(CStr(collectionName))
            End Using
        End Function
    End Class
End Namespace
