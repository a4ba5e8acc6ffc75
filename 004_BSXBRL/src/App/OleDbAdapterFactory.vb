Namespace Global.App
    Public NotInheritable Class OleDbAdapterFactory
        Public Shared Function CreateAdapter(sql, connection) As Global.OleDbDataAdapter
            ' CType throws unless connection is an OleDbConnection. The SQL text becomes the
            ' adapter's select command.
            Return New Global.OleDbDataAdapter(CStr(sql), CType(connection, Global.OleDbConnection))
        End Function
    End Class
End Namespace
