''' <summary>CompanyPrefill.vb: text compared without regard to case; Nothing gives "".</summary>
Public NotInheritable Class ClsStringExtension
    Public Shared Function ToLower(ByVal value As String) As String
        Return If(value, "").ToLower()
    End Function
End Class
