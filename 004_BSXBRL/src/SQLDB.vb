''' <summary>BalanceSheetForm.4.vb: the program folder that RemoteServer.InitialiseConn maps in connection strings.</summary>
Public NotInheritable Class SQLDB
    Public Shared ReadOnly Property DbName As String
        Get
            Return Application.StartupPath
        End Get
    End Property
End Class
