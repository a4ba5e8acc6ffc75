Namespace Global.App
Partial Module SessionState
    ''' <summary>The cls_Diff records Frm_ErrorDescription lists, in list order.</summary>
    Public DiffList As New ArrayList
    ''' <summary>SheetInfo of each sheet, keyed by the sheet index of a diff's relation ("sheet!row,column").</summary>
    Public SheetInfoTable As New Hashtable

    ''' <summary>
    ''' Brings the cell a relation names ("sheet!row,column", sheet counted from 0) forward on the
    ''' spreadsheet: its sheet is activated and the cell made active.
    ''' </summary>
    Public Sub UpDateSpreadSheetsUsingQuery(ByVal relation As String, ByVal sheet As AxOWC11.AxSpreadsheet)
        If relation = "" OrElse Not relation.Contains("!") Then Exit Sub
        Dim parts() As String = relation.Split("!"c)
        Dim cell() As String = parts(1).Split(","c)
        Dim ws = sheet.Worksheets(CInt(parts(0)) + 1)
        If ws Is Nothing Then Exit Sub
        ws.Activate()
        ws.Cells(CInt(cell(0)), CInt(cell(1))).Activate()
    End Sub
End Module
End Namespace
