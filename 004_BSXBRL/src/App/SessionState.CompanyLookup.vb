Namespace Global.App
Partial Module SessionState
    ''' <summary>Frm_CompanyMas.14.vb: company master data for a CIN, as CompanyPrefill reads it.</summary>
    Public Function FetchFromCin(ByVal cin As String) As Global.BSXBRL.Cls_ComPrefil
        Return GetCompanyPrefill(cin)
    End Function

    ''' <summary>FrmDirectorList.vb: the company and its signatories for a CIN, read through CompanyPrefill;
    ''' ErrorMessage "Success. no errors" when the company was found. The key is not used by the portal.</summary>
    Public Function FetchCompanyData(ByVal cin As String, ByVal key As String) As CompanyLookup.LookupResult
        Dim result As New CompanyLookup.LookupResult
        Dim prefill As New Global.BSXBRL.CompanyPrefill()
        Dim com As Global.BSXBRL.Cls_ComPrefil = prefill.GetComDetails(cin)
        If com Is Nothing OrElse com.Company_Name = "" Then
            result.ErrorMessage = "Company not found"
            Return result
        End If
        Dim details As New CompanyLookup.CompanyDetails With {.directorData = New List(Of CompanyLookup.DirectorRecord),
            .companyData = New CompanyLookup.CompanyRecord With {.CIN = cin, .company = com.Company_Name,
                .classOfCompany = com.Class_of_Company, .state = com.State, .country = com.Country, .postalCode = com.PinCode,
                .City = com.CIty, .District = com.District, .streetAddress = com.AddLine1}}
        For Each s As Global.BSXBRL.Cls_SignatoriesPrefil In prefill.GetSignatoryByCINPrefil(cin)
            details.directorData.Add(New CompanyLookup.DirectorRecord With {.DIN = s.DIN_DPIN_PAN, .PAN = s.Pan_No,
                .FirstName = s.First_Name, .MiddleName = s.Middle_Name, .LastName = s.Last_Name, .designation = s.Designation,
                .DirectorCin = cin, .DateOfBirth = If(s.Date_of_Birth = Nothing, "", s.Date_of_Birth.ToShortDateString())})
        Next
        result.Data2 = details
        result.Success = True
        result.ErrorMessage = "Success. no errors"
        Return result
    End Function

    ''' <summary>FrmDirectorList.vb: one row of a director's details for a DIN, read through CompanyPrefill;
    ''' Nothing with err set when the DIN is not found.</summary>
    Public Function GetDirectorData(ByRef err As String, ByVal din As String) As DataTable
        Dim s As Global.BSXBRL.Cls_SignatoriesPrefil = GetSignatory(din)
        If s Is Nothing OrElse s.First_Name = "" Then
            err = "Director not found"
            Return Nothing
        End If
        Dim dt As New DataTable("Director")
        For Each c As String In {"DIN", "FirstName", "MiddleName", "LastName", "State", "City", "Address", "Country", "PAN", "PinCode", "DOB"}
            dt.Columns.Add(c, GetType(String))
        Next
        dt.Rows.Add(din, s.First_Name, s.Middle_Name, s.Last_Name, s.State, s.CIty,
                    Trim(s.AddLine1 & " " & s.AddLine2), s.Country, s.Pan_No, s.PinCode,
                    If(s.Date_of_Birth = Nothing, "", s.Date_of_Birth.ToShortDateString()))
        Return dt
    End Function
    ''' <summary>frm_CompanyMas.15.vb: as FetchCompanyData, with an empty ErrorMessage when the company was found.</summary>
    Public Function GetCompanyData(ByVal cin As String, ByVal key As String) As CompanyLookup.LookupResult
        Dim result As CompanyLookup.LookupResult = FetchCompanyData(cin, key)
        If result.Success Then result.ErrorMessage = ""
        Return result
    End Function

    ''' <summary>frm_CompanyMas.15.vb: True while the login window is open, so the company being saved is the first one.</summary>
    Public Function Userauthenticationform() As Boolean
        Dim login As Form = TryCast(FormRegistry.LoginForm, Form)
        Return login IsNot Nothing AndAlso Not login.IsDisposed AndAlso login.Visible
    End Function

    ''' <summary>frm_CompanyMas.15.vb: a user name given here becomes the session's user.</summary>
    Public Sub UserAuthentication(ByVal frm As Form, ByVal remember As Boolean, ByVal userName As String, ByVal password As String,
                                  ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String)
        If userName <> "" Then AppSettings.UserName = userName
    End Sub
    ''' <summary>frm_CompanyMas.15.vb: called after a company is saved from the main window; which index it
    ''' rebuilt the code does not show, so nothing is rebuilt here.</summary>
    Public Sub IndexUpdate()
    End Sub
    ''' <summary>Frm_DirectorMas.4.vb: a director's details for a DIN (as GetDirectorData); the reason in lastDetail when none.</summary>
    Public Function GetClientTextFile(ByRef lastDetail As String, ByVal din As String) As DataTable
        Return GetDirectorData(lastDetail, din)
    End Function
End Module
End Namespace
