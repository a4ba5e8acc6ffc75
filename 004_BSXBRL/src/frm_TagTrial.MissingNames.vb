''' <summary>
''' frm_TagTrial: the names its other pieces read and no file defined. Table, column and member names the code shows
''' no value for stand for themselves; message texts, whose table is not part of the source, are "".
''' </summary>
Partial Public Class frm_TagTrial
    ''' <summary>The connection's startup path and fetch kind, as InitialiseConn takes them.</summary>
    Private ReadOnly SysDB As String = Application.StartupPath
    Private Const AccFileName As Integer = 0
    Private Const appcode As Integer = 0
    ''' <summary>The year filter the import check writes as "Year1_Year2 = ".</summary>
    Private Const cnYearFilter As String = "Year1_Year2 = "
    ''' <summary>The current- and prior-year columns of the taxonomy grid (Year1, Year2).</summary>
    Private Const cnCYEnt As Integer = 2
    Private Const cnPYEnt As Integer = 3
    Private Const AmountFormat As String = "N2"
    Private Const DBCr As String = "DBCr"
    Private Const DC_null As String = "DC_null"
    Private Const Dimension_displaypicklist As String = "Dimension_displaypicklist"
    Private Const Not_AccountAmount As String = "Not_AccountAmount"
    Private Const Not_DimensionCostCentre As String = "Not_DimensionCostCentre"
    Private Const Not_Displaydimension As String = "Not_Displaydimension"
    Private Const Not_ltORPL_ClosingBalance As String = "Not_ltORPL_ClosingBalance"
    Private Const Not_subheadmember As String = "Not_subheadmember"
    Private Const Not_tmNodeReference As String = "Not_tmNodeReference"
    Private Const Not_tmVchNumber As String = "Not_tmVchNumber"
    Private Const T_Map_DayBook_09 As String = "T_Map_DayBook_09"
    Private Const cnCurrentYearColumn As String = "cnCurrentYearColumn"
    Private Const cnPriorYearColumn As String = "cnPriorYearColumn"
    Private Const content_id As String = "content_id"
    Private Const content_value As String = "content_value"
    Private Const sConceptID As String = "sConceptID"
    Private Const not_tmConceptName As String = "not_tmConceptName"
    Private Const cnst_tbl_pre As String = "cnst_tbl_pre"
    Private Const cnst_tbl_prelab As String = "cnst_tbl_prelab"
    Private Const cnst_tbl_Header_Account_Standards As String = "cnst_tbl_Header_Account_Standards"
    Private Const cnst_Cmb_LoadBSAccounting_Required As String = "cnst_Cmb_LoadBSAccounting_Required"
    Private Const cnst_Cmb_LoadBSAll_Required As String = "cnst_Cmb_LoadBSAll_Required"
    Private Const bs_oa_AsserttMember As String = "bs_oa_AsserttMember"
    Private Const bs_oa_LiabilityMember As String = "bs_oa_LiabilityMember"
    Private Const ei_deferredExpensesSubCategoryMember As String = "ei_deferredExpensesSubCategoryMember"
    Private Const ei_deferredIncomeSubCategoryMember As String = "ei_deferredIncomeSubCategoryMember"
    Private Const LastTrialBalanceSheetData As String = "LastTrialBalanceSheetData"
    Private Const DBRowState As String = "DBRowState"
    Private Const cnConCompanyMarker As String = "cnConCompanyMarker"
    Private Const BalanceSheetAlreadyImportMsg As String = ""
    Private Const PnLAlreadyImportMsg As String = ""
    Private Const YearOverwriteMsg As String = ""
    Private Const cnAutoTagFromBranchPrompt As String = ""
    Private Const cnAutoTagPrompt As String = ""
    Private Const cnNoVoucherAvailableForAutotagsProcess As String = ""
    Private Const cnVoucherExistsWithEntity As String = ""
    Private Const cnVoucherExistsWithOtherEntity As String = ""
    Private Const cnAppTitle As String = ""
    Private Const cnAutotags As String = ""

    ''' <summary>A value as text inside a quoted filter literal.</summary>
    Private Function C(ByVal value As Object) As String
        Return Replace(SessionState.ToStr(value), "'", "''")
    End Function
    ''' <summary>The user the stored trial-balance files are kept for.</summary>
    Private ReadOnly Property GetUserId As String
        Get
            Return AppSettings.UserName
        End Get
    End Property
    Private Function IsFormUIThreadCall() As Boolean
        Return Not InvokeRequired
    End Function
    ''' <summary>An empty table the caller fills and names.</summary>
    Private Function InitializeDataTable() As DataTable
        Return New DataTable
    End Function
    ''' <summary>The year the combo shows, as its text.</summary>
    Private Function GetDefaultYear(ByVal combo As ComboBox) As String
        Return combo.Text
    End Function
End Class
