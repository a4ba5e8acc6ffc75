' The names this form uses by bare name and that the source does not hold, written from this form's calls.
' The values of the category codes, table and sheet names are not part of the source: they start empty
' (0 for the numbers) and stay settable.
Partial Public Class frm_FixedAssetsExcel2
    Inherits System.Windows.Forms.Form

    Friend gLabelTable As String = "", gT_HEADER As String = "", gConTaxCode As String = "", gBookTypeConsTax As String = ""
    Friend gCurr_Lnd As String = "", gCurr_Bld As String = "", gCurr_Str As String = "", gCurr_Tls As String = ""
    Friend gCurr_Cst As String = "", gCurr_Ast As String = "", gCurr_Tax As String = "", gTaxItem As String = ""
    Friend gDeferredTax As String = "", gCashandDeposits As String = "", gFinancialYear As String = ""
    Friend gDBName As String = "", gplocalexepath As String = "", gFileOpen As String = "", gCompanyCode As String = ""
    Friend gSheet1 As String = "", gSheet2 As String = ""
    Friend gdbType As Integer, gDBTopYear As Integer, gVersionNo As Integer, gCON_SECOND_SHEET As Integer

    ''' <summary>Reports the status text a database call left behind, when there is one.</summary>
    Private NotInheritable Class Dialog
        Public Shared Sub check_error(ByVal status As String)
            If status <> "" Then MsgBox(status, MsgBoxStyle.Exclamation)
        End Sub
    End Class

    Private Sub ShowDBError(ByVal ex As Exception)
        MsgBox(ex.Message, MsgBoxStyle.Critical)
    End Sub

    Private Sub ShowInfoMessage(ByVal text As String)
        MsgBox(text, MsgBoxStyle.Information)
    End Sub

    Private Function ReplaceNullToString(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value)
    End Function

    Private Function GetNewArraylist() As ArrayList
        Return New ArrayList()
    End Function

    Private Function AddItemInArrayList(ByVal list As ArrayList, ByVal item As String) As Integer
        Return list.Add(item)
    End Function

    Private Function GetDate(ByVal d As Date) As String
        Return d.ToString("yyyy/MM/dd")
    End Function

    Private Function GetTime(ByVal t As Date) As String
        Return t.ToString("HH:mm:ss")
    End Function

    ''' <summary>The last used column of the named sheet of this form's workbook.</summary>
    Private Function LastColumnOfSheet(ByVal sheetName As String) As Integer
        Dim used As OWC11.Range = ExcelObj.Worksheets(sheetName).UsedRange
        Return used.Column + used.Columns.Count - 1
    End Function

    ''' <summary>Lists the workbook's sheets in the combo (the form reads its index as the sheet number).</summary>
    Private Sub Fill_Combo(ByVal combo As WebControl.WebCombo, ByVal listId As Integer)
        combo.Items.Clear()
        For Each sh As OWC11.Worksheet In ExcelObj.Worksheets
            combo.Items.Add(sh.Name)
        Next
        If combo.Items.Count > 0 Then combo.SelectedIndex = 0
    End Sub

    Private Sub GroupBoxHiden(ByVal box As GroupBox)
        box.Visible = False
        box.SendToBack()
    End Sub

    Private Sub FocusOnExcel(ByVal sheet As AxOWC11.AxSpreadsheet)
        sheet.Focus()
    End Sub
End Class
