''' <summary>
''' Names the company and master forms use bare that no file of the source declares. Where a name
''' says its value (a token, a file layout the server code also uses, this program's folder) it has
''' that value; a name that only tells which option it is carries its own name as its value, so it
''' never matches an empty setting by chance; values the source does not give at all stay empty.
''' </summary>
Public Module MasterConstants
    ' frm_CompanyMas.15.vb: the save routine picked by AppSettings.DefaultDateFormat.
    Public Const frmautofill As String = "frmautofill"
    Public Const frmdirector As String = "frmdirector"
    Public Const frmauditreport As String = "frmauditreport"
    Public Const frmbs As String = "frmbs"
    Public Const frmdepratio As String = "frmdepratio"
    Public Const frmss As String = "frmss"
    Public Const frmreservesandsurplus As String = "frmreservesandsurplus"
    Public Const frmpl As String = "frmpl"
    Public Const frmcostofmaterial As String = "frmcostofmaterial"
    Public Const frmchangeininvent As String = "frmchangeininvent"
    Public Const frmemployeecost As String = "frmemployeecost"
    Public Const frmfinancialcost As String = "frmfinancialcost"
    Public Const frmSegmentwise As String = "frmSegmentwise"
    Public Const frmothexp As String = "frmothexp"
    Public Const frmreqdisclosure As String = "frmreqdisclosure"
    Public Const frmothers As String = "frmothers"
    Public Const headerName As String = ""

    ' Frm_CompanyMas.7.vb, .8.vb
    Public ReadOnly pub_ConApp As String = Application.StartupPath & "\"
    Public ReadOnly myDBPath As String = Application.StartupPath & "\"
    Public ReadOnly DependancyList As New List(Of String)()

    ' Frm_DelCompany.vb, Frm_DirectorMas.2.vb, Frm_AutoFilDetaill.vb: the connection's provider, the
    ' application folder the server resolves paths against, and the server's flag (0 = Jet).
    Public Const gs_sql2oledbstr As String = "Provider=Microsoft.Jet.OLEDB.4.0;"
    Public ReadOnly gs_server As String = Application.StartupPath
    Public ReadOnly b_integrated As String = Application.StartupPath
    Public Const b_USELOGIN As Integer = 0
    Public Const b_Close As Boolean = True
    Public ReadOnly SvrLctn As String = Application.StartupPath
    Public Const gTimeOut As Integer = 0

    ' Frm_UnitMaster.vb: a unit's database is Database(<year>)\Unit<company>_<n>.mdb, as the server's backup code lays it out.
    Public Const ReplicateFolder As String = "\Database("
    Public Const tbname As String = ")\Unit"
    Public Const EXTABSE As String = ".mdb"

    ' frm_NarrationMaster.vb
    Public Const TABLE_MMACRO_NAME As String = "NarrationMaster"
    Public Const GEN_TABLE As String = "NarrationMaster"
    Public Const GENO As String = "GENO"
    Public Const GEN_DESCRIPTION As String = "GEN_DESCRIPTION"
    Public Const GEN_MACRO807 As String = "807"
    Public Const GEN_MACRO808 As String = "808"
    Public Const GEN_MACRO809 As String = "809"
    Public Const GEN_MACRO834 As String = "834"
    Public Const BEGIN_INSERT As String = "INSERT INTO "
    Public Const FO As String = "("
    Public Const GEN_INSERT_ITEM As String = ""
    Public Const VALUES_VALUE As String = ""
    Public Const GIJI As String = ""
    Public Const GEN_UPDATE As String = ""
    Public Const HYPHEN As String = "-"
    Public Const EQUAL As String = "="
    Public Const BACK_COMMA As String = "'"
    Public Const USER_REGIST_COMPLETED As String = "Registration completed"
    Public Const MSG_ALERT As String = "Alert"

    ' BalanceSheetForm.4.vb: the summary table's columns, and the type cells of the two trees.
    Public Const TableSummary As String = ""
    Public Const ColLabel As String = "Label"
    Public Const ColParent As String = "Parent"
    Public Const ColType As String = "Type"
    Public Const ColValue As String = "Value"
    Public Const ColType1 As Integer = 1
    Public Const ColAssetType As Integer = 1
    Public Const ColAssetType1 As Integer = 1
    Public Const ColLiaType As Integer = 2
    Public Const ColLiaType1 As Integer = 2

    ' frm_Ledger.vb, Frm_OtherSettings.vb, Frm_AdvanceSettings.vb
    Public Const mstrTBSCHLDR As String = "TBSCHLDR"
    Public Const BalanceSheet_Path As String = "BalanceSheet_Path"
    Public Const broker_path As String = "broker_path"
    Public Const PlainXBRL As String = "Plain XBRL"

    ''' <summary>BalanceSheetForm.4.vb: a failed step is written to the trace log, a finished save noted there.</summary>
    Public Sub CallErrorLog(ByVal ex As Exception)
        System.Diagnostics.Trace.WriteLine(ex.ToString())
    End Sub

    Public Sub CallSuccess()
        System.Diagnostics.Trace.WriteLine("Saved")
    End Sub

    ''' <summary>frm_PeriodMaster.vb: a stored period date as the date boxes show it.</summary>
    Public Function SetDate(ByVal value As Object) As String
        Return If(IsDate(value), CDate(value).ToShortDateString(), "")
    End Function

    ''' <summary>frm_Captcha_New.vb: a new table of the given name, its columns added by the caller.</summary>
    Public Function CreateTable(ByVal name As String) As DataTable
        Return New DataTable(name)
    End Function

    ''' <summary>Frm_DirectorMas.2.vb: a date as the date-of-birth box takes it.</summary>
    Public Function DateTimeFormat(ByVal value As Date) As String
        Return value.ToShortDateString()
    End Function

    ''' <summary>Frm_DirectorMas.2.vb: a command's parameters as the server call takes them.</summary>
    Public Function SetParameter(ByVal command As OleDbCommand) As Byte()
        Return App.SessionState.SerializeParameters(command)
    End Function
    ''' <summary>frm_Captcha_New.vb: True when another open form of the same type is already shown.</summary>
    Public Function CheckForm(ByVal frm As Form) As Boolean
        For Each f As Form In Application.OpenForms
            If f IsNot frm AndAlso f.GetType() Is frm.GetType() Then Return True
        Next
        Return False
    End Function

    ''' <summary>frm_Captcha_New.vb: puts a table the caller built into a data set of its own name.</summary>
    Public Function CreateTableDB(ByVal table As DataTable) As DataSet
        If table.DataSet IsNot Nothing Then Return table.DataSet
        Dim ds As New DataSet(table.TableName)
        ds.Tables.Add(table)
        Return ds
    End Function

    ''' <summary>frm_Captcha_New.vb: the drop shadow is a window class style set only inside a form's
    ''' CreateParams, so from outside the form this leaves it as it is.</summary>
    Public Sub EnableShadow(ByVal frm As Form)
    End Sub
    ''' <summary>Frm_CompanyMas.8.vb: a server answer as a number, 0 for Nothing or DBNull.</summary>
    Public Function ConvNull(ByVal value As Object, ByVal mode As RemoteClass.ActionMode, ByVal option1 As Integer) As Integer
        If value Is Nothing OrElse IsDBNull(value) Then Return 0
        Return CInt(value)
    End Function

    ''' <summary>Frm_CompanyMas.8.vb: whether a save step passed.</summary>
    Public Function CheckError(ByVal passed As Boolean) As Boolean
        Return passed
    End Function

    ''' <summary>Frm_CompanyMas.8.vb: the connection string of a database named under a folder.</summary>
    Public Function Get_ConnectionsString(ByVal folder As String, ByVal dbName As String) As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & folder & dbName
    End Function

    ''' <summary>Frm_CompanyMas.8.vb: the query text as the existence check takes it.</summary>
    Public Function _46p(ByVal text As String) As String
        Return text
    End Function
End Module

''' <summary>Frm_DelCompany.vb: the kinds of database a connection string is built for.</summary>
Public Class Constr
    Public Enum DBConStr
        Access
    End Enum
End Class

''' <summary>frm_CompanyMas.15.vb: the consolidation version and the MCA service address, not given by the source.</summary>
Public Module GlobalVar
    Public ConsoVer As String = ""
    Public MCAURL As String = ""
End Module
