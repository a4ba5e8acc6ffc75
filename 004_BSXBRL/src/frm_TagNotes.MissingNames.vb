''' <summary>
''' frm_TagNotes: the names its other pieces read and no file defined. Table and column names the code shows no value
''' for stand for themselves.
''' </summary>
Partial Public Class frm_TagNotes
    Private Const Cell_Col As String = "Cell_Col"
    Private Const MenuItem_Formula As String = "MenuItem_Formula"
    Private Const INDEX_VALUE As String = "INDEX_VALUE"
    Private Const col_Location As String = "col_Location"
    Private Const coltext_ID As String = "coltext_ID"
    Private Const coltext_location As String = "coltext_location"
    Private Const RName_Root As String = "RName_Root"
    ''' <summary>The startup path of the connection string, as InitialiseConn takes it.</summary>
    Private ReadOnly createfiles As String = Application.StartupPath
    Private Function f_LogInfoWindowsUser() As String
        Return Application.StartupPath
    End Function
    ''' <summary>The worksheet ids GetNodeValue starts from; blank until a sheet is tagged, so no lookup runs.</summary>
    Private ws_UniqueID As String() = {"", ""}
    Private Sub CloseDBCommand(ByVal con As OleDbConnection)
        If con IsNot Nothing AndAlso con.State <> ConnectionState.Closed Then con.Close()
    End Sub
    ''' <summary>Totals each parent node's "Cal" column (the fifth) from its children, deepest first.</summary>
    Private Function get_CalSum(ByVal tree As AdvancedDataGridView.TreeGridView) As Double
        Dim total As Double = 0
        For Each nd As AdvancedDataGridView.TreeGridNode In tree.Nodes
            total += NodeCalSum(nd)
        Next
        Return total
    End Function
    Private Function NodeCalSum(ByVal nd As AdvancedDataGridView.TreeGridNode) As Double
        If nd.Nodes.Count = 0 Then Return Val(nd.Cells(4).Value)
        Dim total As Double = 0
        For Each child As AdvancedDataGridView.TreeGridNode In nd.Nodes
            total += NodeCalSum(child)
        Next
        nd.Cells(4).Value = total
        Return total
    End Function
    ''' <summary>The line-item names CanSelectNode compares with the upper-cased sub item.</summary>
    Private Function CheckForLineItemNameConstant(ByVal name As String) As String
        Return UCase(name)
    End Function
    Private Sub ExportWorkSpace(ByVal sheet As AxOWC11.AxSpreadsheet, ByVal path As String, ByVal action As OWC11.SheetExportActionEnum, ByVal format As OWC11.SheetExportFormat)
        sheet.Export(path, action, format)
    End Sub
    Private Sub SetDragDrop(ByVal allow As Boolean)
        CalendarTree.AllowDrop = allow
    End Sub
    ''' <summary>The sheet's tool tip shows the active cell's text.</summary>
    Private Sub PopulateToolTip(ByVal tip As ToolTip, ByVal sheet As AxOWC11.AxSpreadsheet)
        tip.SetToolTip(sheet, CStr(sheet.ActiveCell.Value))
    End Sub
    Private Function getCurrentCellNameValue() As String
        Return CStr(AxSpreadsheet1.ActiveCell.Value)
    End Function
End Class
