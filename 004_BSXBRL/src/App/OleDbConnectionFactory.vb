Namespace Global.App
    Public NotInheritable Class OleDbConnectionFactory
        Public Shared Function Create(connectionString) As OleDb.OleDbConnection
            Return New OleDb.OleDbConnection(CStr(connectionString))
        End Function
    End Class
End Namespace
