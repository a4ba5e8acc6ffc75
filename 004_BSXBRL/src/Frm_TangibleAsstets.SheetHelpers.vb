' The names this form uses by bare name and that the source does not hold, written from this form's calls.
Partial Public Class Frm_TangibleAsstets
    Inherits System.Windows.Forms.Form

    Private NotInheritable Class CommFunc
        ''' <summary>Protects the active sheet, so only its unlocked cells take entries.</summary>
        Public Shared Sub LockFile(ByVal sheet As AxOWC11.AxSpreadsheet)
            sheet.ActiveSheet.Protect()
        End Sub
    End Class

    Private Sub SetGroupEnable(ByVal box As GroupBox)
        box.Enabled = box.Visible
    End Sub

    ''' <summary>Copies the edited sheet's cells onto the matching sheet of AxSpreadsheet1.</summary>
    Private Sub sheetcopy(ByVal sheet As AxOWC11.AxSpreadsheet)
        sheet.ActiveSheet.UsedRange.Copy(AxSpreadsheet1.ActiveSheet.Range("A1"))
    End Sub

    ''' <summary>The account name a cell holds, trimmed, for comparing with the selected name.</summary>
    Private Function GetAccountOfCell(ByVal text As String) As String
        Return Trim(App.SessionState.Clean(text))
    End Function

    ''' <summary>The account keys of the schedule rows; each key is its own name.</summary>
    Private NotInheritable Class OLD_KEY
        Public Const BEGIN_OF_ACCOUNTING_YEAR As String = "BEGIN_OF_ACCOUNTING_YEAR", PURCHAES As String = "PURCHAES"
        Public Const REVALUATION As String = "REVALUATION", ACCUMULATED_DEPRECIATION As String = "ACCUMULATED_DEPRECIATION"
        Public Const DISPOSALS As String = "DISPOSALS", END_OF_ACCOUNTING_YEAR As String = "END_OF_ACCOUNTING_YEAR"
        Public Const LEASE_EXPIRATION_DATE_GREATER_THAN_ONE_MONTH_AND_LESS_THAN_3_MONTHS As String = "LEASE_EXPIRATION_DATE_GREATER_THAN_ONE_MONTH_AND_LESS_THAN_3_MONTHS"
        Public Const LEASE_EXPIRATION_DATE_GREATER_THAN_3_MONTHS_AND_LESS_THAN_1_YEARS As String = "LEASE_EXPIRATION_DATE_GREATER_THAN_3_MONTHS_AND_LESS_THAN_1_YEARS"
        Public Const LEASE_EXPIRATION_DATE_GREATER_THAN_AND_LESS_THAN_1_YEARS As String = "LEASE_EXPIRATION_DATE_GREATER_THAN_AND_LESS_THAN_1_YEARS"
        Public Const LEASE_EXPIRATION_DATE_GREATER_THAN_AND_LESS_THAN_5_YEARS As String = "LEASE_EXPIRATION_DATE_GREATER_THAN_AND_LESS_THAN_5_YEARS"
        Public Const LEASE_EXPIRATION_DATE_GREATER_THAN_5_YEARS As String = "LEASE_EXPIRATION_DATE_GREATER_THAN_5_YEARS"
    End Class

    Private NotInheritable Class NEW_KEY
        Public Const DEBIT As String = "DEBIT", CREDIT As String = "CREDIT", CREDIT_PURCHAES As String = "CREDIT_PURCHAES"
        Public Const UNDETERMINED_SALES As String = "UNDETERMINED_SALES", TOTAL_TANGIBLE_ASSETS As String = "TOTAL_TANGIBLE_ASSETS"
        Public Const TOTAL_TANGIBLE_ASSETS_AND_SEPARATE_DEPRECIATION As String = "TOTAL_TANGIBLE_ASSETS_AND_SEPARATE_DEPRECIATION"
    End Class

    ' "No" and 0 are the values Frm_InTangibleAsstets compares Original with in the same version test.
    Private Const DBVER As String = "No", Common_DB_Ver_Num As Integer = 0
    Private Const CMPLT_PREFIX As String = "", CmpltName As String = "CmpltName"

    Private NotInheritable Class SharedProcs
        ''' <summary>The language code is not part of the source.</summary>
        Public Shared Function GetLanguageCode() As String
            Return ""
        End Function
    End Class

    ''' <summary>The database version number that Original holds.</summary>
    Private Function CheckSqlVerAndReturnLeaningMsg(ByVal version As String) As Double
        Return Val(version)
    End Function

    ''' <summary>A cell's amount as the server takes it: blank reads 0, thousands separators dropped.</summary>
    Private Function FormatCellValue(ByVal text As String) As String
        Dim value As String = Trim(App.SessionState.Clean(text))
        If value = "" Then Return "0"
        Return value.Replace(",", "")
    End Function

    ''' <summary>
    ''' The numbered label table of this form; its texts are not part of the source, so every entry is "".
    ''' </summary>
    Private NotInheritable Class Langno
        Public Shared ReadOnly bonus As String = "", goodwilli As String = "", intngbl As String = "", lbl11040 As String = "", lbl11046 As String = "", lbl11050 As String = "", lbl11124 As String = "", lbl1189 As String = "", lbl42360 As String = "", lbl42364 As String = "", lbl42368 As String = "", lbl42447 As String = "", lbl42464 As String = "", lbl42479 As String = "", lbl42523 As String = "", lbl42527 As String = "", lbl42531 As String = "", lbl42535 As String = "", lbl42539 As String = "", lbl42543 As String = "", lbl42546 As String = "", lbl42561 As String = "", lbl42565 As String = "", lbl42568 As String = "", lbl42645 As String = "", lbl42650 As String = "", lbl42668 As String = "", lbl615 As String = "", nonintngbl As String = "", rdgng As String = ""
        Public Shared Function lblst(ByVal index As Integer) As String
            Return ""
        End Function
    End Class

    ''' <summary>The project's label table; its texts are not part of the source, so every entry is "".</summary>
    Private NotInheritable Class Project
        Public NotInheritable Class language
            Public Shared ReadOnly lblNote70 As String = ""
        End Class
    End Class

    Private Const DateSoldOrDiscarded As String = ""

    ''' <summary>Where a paste from the template goes: the target cell (cc) when ts is set; nothing sets them.</summary>
    Private NotInheritable Class FLG
        Public Shared ts As Boolean
        Public Shared cc As Object
    End Class

    Private NotInheritable Class PL
        ''' <summary>Shows the sheet's title and subtitle as the form's caption (page: the sheet's number).</summary>
        Public Shared Sub ShowTitle(ByVal page As Integer, ByVal title As String, ByVal subtitle As String)
            If Form.ActiveForm IsNot Nothing AndAlso (title & subtitle) <> "" Then Form.ActiveForm.Text = Trim(title & " " & subtitle)
        End Sub
    End Class
End Class
