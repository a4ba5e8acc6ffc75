''' <summary>Frm_CompanyMas.8.vb: the answer of a save that wrote its one row.</summary>
Public NotInheritable Class ResponseCode
    Public Const _46f As Integer = 1
End Class
