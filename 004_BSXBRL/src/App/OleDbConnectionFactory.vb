Namespace Global.App
    Public NotInheritable Class OleDbConnectionFactory
        ''' <summary>
        ''' Returns an unopened connection; the caller must open and dispose it.
        ''' </summary>
        Public Shared Function Create(connectionString) As Global.OleDbConnection
            Return New Global.OleDbConnection(CStr(connectionString))
        End Function
    End Class
End Namespace
