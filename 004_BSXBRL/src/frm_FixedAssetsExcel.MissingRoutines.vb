' The sheet and window routines this form calls by bare name, missing from the source: written from this
' form's calls, doing only what those calls need.
Partial Public Class frm_FixedAssetsExcel
    Inherits System.Windows.Forms.Form

    Private Sub m_Window(ByVal frm As Form, ByVal state As FormWindowState)
        frm.WindowState = state
    End Sub

    ''' <summary>Hides (True) or shows the spreadsheet's row and column headings.</summary>
    Private Sub hide_myexcel(ByVal sheet As AxOWC11.AxSpreadsheet, ByVal hide As Boolean)
        sheet.ActiveWindow.DisplayColumnHeadings = Not hide
        sheet.ActiveWindow.DisplayRowHeadings = Not hide
    End Sub

    ''' <summary>Ties a group box to a sheet range (kept in its Tag) and brings it to the front.</summary>
    Private Sub SetGroup(ByVal box As Control, Optional ByVal range As String = "")
        If range <> "" Then box.Tag = range
        box.BringToFront()
    End Sub

    ''' <summary>A column number as its letters: 1 gives "A", 27 gives "AA".</summary>
    Private Function Num2Chr(ByVal col As Integer) As String
        Dim s As String = ""
        Do While col > 0
            s = Chr(65 + (col - 1) Mod 26) & s
            col = (col - 1) \ 26
        Loop
        Return s
    End Function

    ''' <summary>The place (from 1) of the cell's sheet in the workbook; 0 without a cell.</summary>
    Private Function Sys_CheBan(ByVal cell As OWC11.Range) As Integer
        If cell Is Nothing Then Return 0
        Return cell.Worksheet.Index
    End Function

    ''' <summary>The cell's column number; 0 without a cell.</summary>
    Private Function Sys_FunName(ByVal cell As OWC11.Range) As Integer
        If cell Is Nothing Then Return 0
        Return cell.Column
    End Function

    ''' <summary>The sheet as the object the sheet-flag calls take.</summary>
    Private Function Ole(ByVal sheet As OWC11.Worksheet) As Object
        Return sheet
    End Function

    ''' <summary>True for a protected sheet, whose flag is then left as it is.</summary>
    Private Function isDKZ(ByVal sheet As OWC11.Worksheet) As Boolean
        Return sheet.ProtectContents
    End Function

    Private Sub drawOWCChart(ByVal tblindex As Integer)
        RefreshLabelValues(tblindex)
        ExcelObj.Refresh()
    End Sub

    ''' <summary>Refreshes the value labels whenever the selection moves, joined once.</summary>
    Private Sub addInfoExcelEvent(ByVal sheet As AxOWC11.AxSpreadsheet)
        RemoveHandler sheet.SelectionChange, AddressOf OnInfoSelectionChange
        AddHandler sheet.SelectionChange, AddressOf OnInfoSelectionChange
    End Sub

    Private Sub OnInfoSelectionChange(ByVal sender As Object, ByVal e As EventArgs)
        RefreshLabelValues(0)
    End Sub
End Class
