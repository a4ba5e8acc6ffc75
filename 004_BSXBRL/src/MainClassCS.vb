''' <summary>Frm_SelectComp.vb: the startup path RemoteServer.InitialiseConn maps in connection strings.</summary>
Public NotInheritable Class MainClassCS
    Public Shared ReadOnly Property key2 As String
        Get
            Return Application.StartupPath
        End Get
    End Property
End Class
