''' <summary>frm_Ledger.vb: a filter value as text, empty for Nothing or DBNull.</summary>
Public NotInheritable Class CollCN
    Public Shared Function cn(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value).Trim()
    End Function
End Class
