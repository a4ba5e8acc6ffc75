''' <summary>frm_Particulars.vb, frm_NewTagging1.7.vb: a cell or field value as text, empty for Nothing or DBNull.</summary>
Public NotInheritable Class Common_Procedures
    Public Shared Function Rnd_Text(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value)
    End Function
End Class
