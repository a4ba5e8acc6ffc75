' The names this form uses by bare name and that the source does not hold, written from this form's calls.
' The formulas the asset sheets were filled with, and the rows of the two tag tables (formno, Position, data), are
' not part of the source: the tables start empty.
Partial Public Class FrmfixedassetsL2015
    Inherits System.Windows.Forms.Form

    Private Enum OpenCloseProcessForm
        Open
        Close
    End Enum

    ''' <summary>Loads the report's cells from the server onto the sheets.</summary>
    Private Sub GenerateReport()
        FillSheetFromServer(DataServer)
    End Sub

    ''' <summary>Brings both sheets' display up to date after a fill (tid: the sheet step).</summary>
    Private Sub FillAssetSheets(ByVal tid As Integer)
        ExcelObj.Refresh()
        AxSpreadsheet1.Refresh()
    End Sub

    Private Sub AuditWinXP(ByVal box As GroupBox)
        box.Visible = False
        box.SendToBack()
    End Sub

    ''' <summary>Protects the active sheet, so only its unlocked cells take entries.</summary>
    Private Sub protectSheet(ByVal sheet As AxOWC11.AxSpreadsheet)
        sheet.ActiveSheet.Protect()
    End Sub

    ''' <summary>Shows or closes the wait cursor of the form's long steps.</summary>
    Private Sub OpenAndCloseProcessForm(ByVal form As Form, ByVal action As OpenCloseProcessForm)
        form.Cursor = If(action = OpenCloseProcessForm.Open, Cursors.WaitCursor, Cursors.Default)
    End Sub

    Private tagmemberfoldart_CSXBRLforms1 As DataTable = NewTagTable()

    Private NotInheritable Class db_Connect
        Public Shared tagData2015 As DataTable = NewTagTable()
    End Class

    Private Shared Function NewTagTable() As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("formno")
        dt.Columns.Add("Position")
        dt.Columns.Add("data")
        Return dt
    End Function

    ''' <summary>The position of the stored entry whose data names that part; 0 when none does.</summary>
    Private Function ProjectXML_L1_parts_Find(ByVal part As Object) As Integer
        For Each dr As DataRow In tagmemberfoldart_CSXBRLforms1.Select("formno='" & AssetId & "'")
            If InStr(CStr(dr("data")), CStr(part)) > 0 Then Return CInt(Val(dr("Position")))
        Next
        Return 0
    End Function

    ''' <summary>The label of a stored entry: its data without the braces and '#' marks.</summary>
    Private Function ProjectXML_L1_parts_Label(ByVal data As Object) As String
        Return CStr(data).Replace("{", "").Replace("}", "").Replace("#", "")
    End Function

    ''' <summary>The 2015 tag row of the form at that position, or Nothing.</summary>
    Private Function ProjectXML_L1_parts_record(ByVal part As Object, ByVal position As Object, ByVal column As Integer, ByVal value As Object) As DataRow
        Dim rows As DataRow() = db_Connect.tagData2015.Select("formno='" & AssetId & "' and Position='" & CStr(position) & "'")
        Return If(rows.Length > 0, rows(0), Nothing)
    End Function

    ''' <summary>The sheet column of a logical adjustment column (the same number).</summary>
    Private Function IsNumberCol(ByVal col As Integer) As Integer
        Return col
    End Function
End Class
