''' <summary>Frm_CompanyMas.8.vb: the tax-table option the company save opens its connections with; the code gives no other value.</summary>
Public NotInheritable Class Constant
    Public Const BsxBUltimate As Integer = 0
End Class
