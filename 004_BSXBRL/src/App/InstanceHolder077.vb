Namespace Global.App
    Public NotInheritable Class InstanceHolder077
        Public Shared Function CreateAdapter(sql, connection) As Global.OleDbDataAdapter
            Return New Global.OleDbDataAdapter(CStr(sql), CType(connection, Global.OleDbConnection))
        End Function
    End Class
End Namespace
