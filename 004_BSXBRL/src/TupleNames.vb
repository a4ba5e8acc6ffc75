''' <summary>
''' Names frm_FillTouple (the tuple sheet) uses bare that no file of the source declares, written
''' from its callers. A name that says its value (pintZero, strEmpty) has that value; texts and
''' codes the source does not give stay empty.
''' </summary>
Public Module TupleNames
    Public Const pintZero As Integer = 0
    Public Const pintTwo As Integer = 2
    Public Const strEmpty As String = ""
    Public Const vbError As String = "Error"
    Public msgLoadTemplate As String = ""
    Public HANEI_CODE_GENKA As String = ""
    Public JOKIND0 As String = ""
    Public JOKIND1 As String = ""

    ''' <summary>The header texts of the director columns; each is its own name.</summary>
    Public Enum Dim_Constants
        c_Type_Type
        C_Type_Lable
        c_Type_Dir
        c_Type_RefNo
    End Enum

    Private ReadOnly ProtectedSheets As New Dictionary(Of String, Boolean)

    Public Function Global_IsAllSheetProtect(ByVal sheetName As String) As Boolean
        Return ProtectedSheets.ContainsKey(sheetName) AndAlso ProtectedSheets(sheetName)
    End Function

    Public Sub Globals_IsProtectSheet(ByVal sheetName As String, ByVal isProtected As Boolean)
        ProtectedSheets(sheetName) = isProtected
    End Sub

    Public Function GetMsg(ByVal ex As Exception) As String
        Return ex.Message
    End Function

    Public Function IsFormOpen(ByVal form As Control) As Boolean
        Return form IsNot Nothing AndAlso Not form.IsDisposed AndAlso form.Visible
    End Function

    Public Sub SetEnableDisable(ByVal target As Control, ByVal enabled As Boolean)
        target.Enabled = enabled
    End Sub

    Public Sub SetFullScreen(ByVal form As Form, ByVal parent As Form)
        form.MdiParent = parent
        form.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>Shows a form modally and gives its result; an MDI child is shown in its parent.</summary>
    Public Function ShowForm(ByVal form As Form) As DialogResult
        If form.IsMdiChild Then
            form.Show()
            Return DialogResult.None
        End If
        Return form.ShowDialog()
    End Function

    ''' <summary>The active cell holds nothing.</summary>
    Public Function isCellempty(ByVal sheet As AxOWC11.AxSpreadsheet) As Boolean
        Return CStr(sheet.ActiveCell.Value) = ""
    End Function

    ''' <summary>Column B of the row on SHEET1 holds nothing.</summary>
    Public Function isCellempty_MoneT(ByVal row As Integer) As Boolean
        Return CStr(OWC.Range_excel("SHEET1", "B" & row & ":B" & row).Value) = ""
    End Function

    ''' <summary>The formula that scales the amount to the left by the unit.</summary>
    Public Function Monetory(ByVal unit As Double) As String
        Return "=RC[-1]/" & unit
    End Function

    Public Sub SetCells(ByVal cells As OWC11.Range, ByVal kind As String, ByVal value As Object)
        If kind = "f" Then cells.Formula = value Else cells.Value = value
    End Sub

    Public Function xlCheck_IsEmpty_B(ByVal cellText As String, ByVal header As String) As Boolean
        Return cellText = "" OrElse cellText <> header
    End Function

    Public Function xlGetValue_CStr_SubSt(ByVal sheet As AxOWC11.AxSpreadsheet, ByVal address As String) As String
        Return CStr(sheet.ActiveSheet.Range(address).Value)
    End Function

    Public Function xlSheetGetVal(ByVal sheet As AxOWC11.AxSpreadsheet, ByVal address As String) As Object
        Return sheet.ActiveSheet.Range(address).Value
    End Function

    Public Sub xlSheetSetVal(ByVal sheet As AxOWC11.AxSpreadsheet, ByVal address As String, ByVal value As Object)
        sheet.ActiveSheet.Range(address).Value = value
    End Sub

    ''' <summary>Ranges of the open tuple sheet.</summary>
    Public Class OWC
        Private Shared Function Sheet() As AxOWC11.AxSpreadsheet
            Return Application.OpenForms.OfType(Of frm_FillTouple)().First().ExcelObj
        End Function

        Public Shared Function Range_excel(ByVal row As Integer) As OWC11.Range
            Return Sheet().ActiveSheet.Range(row & ":" & row)
        End Function

        Public Shared Function Range_excel(ByVal sheetName As String, ByVal address As String) As OWC11.Range
            Return Sheet().Worksheets(sheetName).Range(address)
        End Function
    End Class

    ''' <summary>Runs after a row is cut from the sheet; the source gives no step for it.</summary>
    Public Class Monnaie
        Public Shared Sub Traite_Monnaie()
        End Sub
    End Class

    Public Class MyCommon
        Public Shared Function RemoveLastslash(ByVal text As String) As String
            Return If(text IsNot Nothing AndAlso text.EndsWith("/"), text.Substring(0, text.Length - 1), text)
        End Function

        Public Shared Function NVL2(ByVal value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            Return CStr(value)
        End Function

        Public Shared Function ConvertSCW(ByVal text As String) As String
            Return App.TextNormalizer.NormalizeKey(text)
        End Function

        ''' <summary>The column number of column letters: "A" is 1, "AA" is 27.</summary>
        Public Shared Function checkNumberCol(ByVal letters As String) As Integer
            Dim number As Integer = 0
            For Each c As Char In letters.ToUpper()
                If c < "A"c OrElse c > "Z"c Then Exit For
                number = number * 26 + (AscW(c) - AscW("A"c) + 1)
            Next
            Return number
        End Function

        Public Shared Sub frm_MergeCells_Click(ByVal form As frm_FillTouple)
            form.ExcelObj.Selection.Merge()
        End Sub

        ''' <summary>Inserts a picture at the sheet's key press; the source gives no picture.</summary>
        Public Shared Sub insertImgExcel(ByVal tip As ToolTip, ByVal sheet As AxOWC11.AxSpreadsheet)
        End Sub
    End Class
End Module
