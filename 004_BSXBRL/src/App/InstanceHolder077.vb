Namespace Global.App
    Public NotInheritable Class InstanceHolder077
        Public Shared Function CreateAdapter(sql, connection) As OleDb.OleDbDataAdapter
            Return New OleDb.OleDbDataAdapter(CStr(sql), CType(connection, OleDb.OleDbConnection))
        End Function
    End Class
End Namespace
