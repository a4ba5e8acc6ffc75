''' <summary>Frm_CompanyMas.6.vb: the folder the company databases' paths are given against (the program folder).</summary>
Public NotInheritable Class Cla_CompanyDetails
    Public Shared ReadOnly Property Companydbpath As String
        Get
            Return Application.StartupPath
        End Get
    End Property
End Class
