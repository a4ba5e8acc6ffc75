Namespace Global.Web.Ziper
    ''' <summary>
    ''' The names Frm_CompanyMas.4.vb (UpdateCompany, SaveNewCompany) takes from the imported Web.Ziper.
    ''' The source gives only their names: where a name tells the value (the Yes/No texts,
    ''' a Jet connection prefix, parameter names) it is that value; the statements and file names
    ''' the source does not give stay empty, so those routines report a failed save.
    ''' </summary>
    Public Module ZiperConstants
        ''' <summary>
        ''' ReadOnly rather than Const because the startup folder is known only at run time. The
        ''' trailing backslash lets a file name be appended directly: a startup folder X gives "X\".
        ''' </summary>
        Public ReadOnly _dbpath As String = Application.StartupPath & "\"
        ''' <summary>
        ''' OLE DB connection text that stops at "Data Source=", so a database file path must be
        ''' appended to make it complete.
        ''' </summary>
        Public Const ESS_Company As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
        Public Const CompMasterDB As String = ""
        Public Const CompDBFolder As String = ""
        Public Const CompSQLPath As String = ""
        Public Const SDS_Company As String = ""
        ''' <summary>
        ''' Type code 0 selects the Access database.
        ''' </summary>
        Public Const DBType_Access As Integer = 0
        ''' <summary>
        ''' The default country text.
        ''' </summary>
        Public Const ControlCountryValue As String = "India"
        ''' <summary>
        ''' Yes/No answer texts, kept as plain strings.
        ''' </summary>
        Public Const NA_No As String = "No"
        Public Const NAYes As String = "Yes"
        ''' <summary>
        ''' Reporting-mode texts: "Single" and "Dual", which is the value this constant holds.
        ''' </summary>
        Public Const NA_Single As String = "Single"
        Public Const NA_Duel As String = "Dual"

        Public Const SqlStr_Insert_Company As String = ""
        Public Const SqlStr_Update_Company2 As String = ""
        Public Const SqlStr_UpdateDisplayName As String = ""
        Public Const SqlStr_UpdateLogin As String = ""
        Public Const SqlStr_UpdateLoginCrp2 As String = ""

        ''' <summary>
        ''' Prefix and extension used to form a company database file name.
        ''' </summary>
        Public Const AST_CRP_RPS_DBPrefix As String = "Comp"
        Public Const AST_CRP_RPS_DBExt As String = ".mdb"
        ''' <summary>
        ''' Parameter names, each with its @ prefix, that the company insert and update statements
        ''' bind.
        ''' </summary>
        Public Const AST_CRP_RPS_MDN As String = "@MDN"
        Public Const AST_CRP_RPS_CompanyID As String = "@CompanyID"
        Public Const AST_CRP_RPS_AddLine1 As String = "@AddLine1"
        Public Const AST_CRP_RPS_AddLine2 As String = "@AddLine2"
        Public Const AST_CRP_RPS_City As String = "@City"
        Public Const AST_CRP_RPS_District As String = "@District"
        Public Const AST_CRP_RPS_State As String = "@State"
        Public Const AST_CRP_RPS_StateType As String = "@StateType"
        Public Const AST_CRP_RPS_Country As String = "@Country"
        Public Const AST_CRP_RPS_CountryType As String = "@CountryType"
        Public Const AST_CRP_RPS_TypeOfLevel As String = "@TypeOfLevel"
        Public Const AST_CRP_RPS_CompanyType As String = "@CompanyType"
        Public Const AST_CRP_RPS_CompanyPAN As String = "@CompanyPAN"
        Public Const AST_CRP_RPS_Revenue As String = "@Revenue"
        Public Const AST_CRP_RPS_NatureOfReport As String = "@NatureOfReport"
        Public Const AST_CRP_RPS_TypeOfIncomeStatement As String = "@TypeOfIncomeStatement"
        Public Const AST_CRP_RPS_TypeOfBalanceSheet As String = "@TypeOfBalanceSheet"
        Public Const AST_CRP_RPS_TypeOfCashFlow As String = "@TypeOfCashFlow"
        Public Const AST_CRP_Depository As String = "@Depository"
        Public Const ESS_CompanyName As String = "@CompanyName"
        Public Const ESS_CIN As String = "@CIN"
        Public Const ESS_Pincode As String = "@Pincode"
        Public Const ESS_PrefNominal As String = "@PrefNominal"
        Public Const ESS_SubsidaryAvail As String = "@SubsidaryAvail"
        Public Const ESS_Listed As String = "@Listed"
        Public Const ESS_Name As String = "@Name"
        Public Const CML_prn_AddinID As String = "@Login"
        Public Const CML_prn_AddinSettings As String = "@Password"
        ''' <summary>
        ''' The year-of-operation flag is bound as the text "True" or "False" below, not as a
        ''' Boolean.
        ''' </summary>
        Public Const CML_PermRec_Booleanfld As String = "@YrOfOp"
        Public Const CML_PermRec_True As String = "True"
        Public Const CML_PermRec_False As String = "False"
        ''' <summary>
        ''' Parameter name for the company bitmap.
        ''' </summary>
        Public Const CML_PermRec_Bitmapfld As String = "@Bitmap"
        Public Const CML_PermRec_BitmapVal As String = ""
    End Module
End Namespace
