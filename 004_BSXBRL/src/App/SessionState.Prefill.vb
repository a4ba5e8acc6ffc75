Namespace Global.App
Partial Module SessionState
    ''' <summary>Company master data for a CIN, as CompanyPrefill reads it.</summary>
    Public Function GetCompanyPrefill(ByVal cin As String) As Global.BSXBRL.Cls_ComPrefil
        Return New Global.BSXBRL.CompanyPrefill().GetComDetails(cin)
    End Function
    ''' <summary>The signatory whose DIN is given, as CompanyPrefill reads it.</summary>
    Public Function GetSignatory(ByVal din As String) As Global.BSXBRL.Cls_SignatoriesPrefil
        Return New Global.BSXBRL.CompanyPrefill().GetSignatoryByDINPrefil(din)
    End Function
End Module
End Namespace
