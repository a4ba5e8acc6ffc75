''' <summary>Frm_DelCompany.vb: the connection string of the application database.</summary>
Public NotInheritable Class ConStrClass
    Public Shared Function ApplicationConStr(ByVal provider As String, ByVal server As String) As String
        Return "Provider=" & provider & ";Data Source=" & server
    End Function
    ''' <summary>For an Access database the OLE DB string is used as it is.</summary>
    Public Shared Function ApplicationOdbcConStr(ByVal kind As Constr.DBConStr, ByVal conStr As String) As String
        Return conStr
    End Function
End Class
