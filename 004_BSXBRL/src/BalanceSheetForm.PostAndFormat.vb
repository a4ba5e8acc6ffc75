' Flattens the two tree grids into summary rows and saves them to the summary table, one statement
' type per grid, then reloads the form. SaveTreesToDataSet walks each grid's top-level nodes and
' hands each subtree to the recursive CollectNodeRows, building one DataTable per grid.
' SaveandPost then deletes the stored rows for that statement type and prefix and inserts the new
' rows through one reused command. The rest of the file opens the master forms, switches the grid
' option and exports to Excel, plus small helpers that format Excel ranges.
Imports System.Data.OleDb
Imports RemoteClass
Imports Microsoft.Office.Interop
Imports WinHTMLEditorControl
Imports AdvancedDataGridView

Partial Public Class BalanceSheetForm
    Inherits System.Windows.Forms.Form

    Private Sub SaveTreesToDataSet()
        ' Both grids go through GridFocus before any cell value is read, so this has to stay ahead
        ' of the loops.
        Call GridFocus(TreeGridView1, False)
        Call GridFocus(TreeGridView2, False)
        Dim dt As DataTable = CreateTableSummary()

        ' These four string columns are the ones SaveandPost and CollectNodeRows read by name, so
        ' each new table must get them before rows are added.
        Dim dcLabel As DataColumn = dt.Columns.Add(ColLabel, GetType(String))
        Dim dcParent As DataColumn = dt.Columns.Add(ColParent, GetType(String))
        Dim dcType As DataColumn = dt.Columns.Add(ColType, GetType(String))
        Dim dcValue As DataColumn = dt.Columns.Add(ColValue, GetType(String))
        Dim Row As DataRow
        For Each Item As TreeGridNode In TreeGridView1.Nodes
            ' A top-level node whose type cell is blank is skipped together with its whole
            ' subtree, because CollectNodeRows is only called inside this If.
            If Not CStr(Clean(Item.Cells(ColType).Value)) = "" Then
                Row = dt.NewRow()
                Row(ColLabel) = NumberConverter.Format(Clean(Item.Tag))
                ' A parent of 0 marks a root row; child rows built in CollectNodeRows store their
                ' parent's key instead.
                Row(ColParent) = 0
                ' The node's level decides which grid column supplies the type: level 2 reads the
                ' liability type column, any other level the asset type column.
                If Item.Level = 2 Then
                    Row(ColType) = NumberConverter.Format(Clean(Item.Cells(ColLiaType).Value))
                Else
                    Row(ColType) = NumberConverter.Format(Clean(Item.Cells(ColAssetType).Value))
                End If
                ' The value stored is the node's position among its siblings, so the saved rows
                ' keep the tree's order.
                Row(ColValue) = NumberConverter.Format(Clean(Item.Index.ToString()))
                dt.Rows.Add(Row)
                CollectNodeRows(dt, Item)
            End If
        Next
        SaveandPost(dt, _assetsSourceTable)
        ' A fresh table is built for the second grid, so its rows are saved on their own under the
        ' other statement type.
        dt = CreateTableSummary()
        dcLabel = dt.Columns.Add(ColLabel, GetType(String))
        dcParent = dt.Columns.Add(ColParent, GetType(String))
        dcType = dt.Columns.Add(ColType, GetType(String))
        dcValue = dt.Columns.Add(ColValue, GetType(String))

        For Each Item As TreeGridNode In TreeGridView2.Nodes
            If Not CStr(Clean(Item.Cells(ColType1).Value)) = "" Then
                Row = dt.NewRow()
                Row(ColLabel) = NumberConverter.Format(Clean(KeyConverter.ToKey(Item.Tag)))
                Row(ColParent) = 0
                If Item.Level = 2 Then
                    Row(ColType) = NumberConverter.Format(Clean(Item.Cells(ColLiaType1).Value))
                Else
                    Row(ColType) = NumberConverter.Format(Clean(Item.Cells(ColAssetType1).Value))
                End If
                Row(ColValue) = NumberConverter.Format(Clean(Item.Index.ToString()))
                dt.Rows.Add(Row)
                CollectNodeRows(dt, Item)
            End If
        Next
        SaveandPost(dt, _liabilitiesSourceTable)

        ' The data is reloaded only after both grids have been written, so the form shows what was
        ' just stored.
        Call GetData()
        BSXBRL.CallSuccess()
    End Sub
    Private Sub SaveandPost(ByVal dt As DataTable, ByVal StatementType As String)
        _remoteServer.InitialiseConn(Connection, ConnectionString & SourcePath, SQLDB.DbName)
        ' Only rows matching both this statement type and the current prefix are deleted, so the
        ' other grid's rows and other prefixes stay. Deleting before inserting keeps repeated
        ' saves from piling up duplicate rows.
        Dim CompanyId As Integer = IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(Connection, "Delete from " & TableSummary & " Where Type='" & StatementType & "' And Prefix='" & Prefix & "'", ConnectionStatus))
        Dim cmd As New OleDbCommand
        ' The parameters are created once with placeholder values and then refilled for each row.
        ' OleDb binds parameters by position, so this order must match the order of placeholders
        ' in the QueryInsert text.
        Dim ColSummaryName As OleDbParameter = cmd.Parameters.AddWithValue(ColLabel, 0)
        Dim ColParentName As OleDbParameter = cmd.Parameters.AddWithValue(ColParent, 0)
        Dim ColTypeParam As OleDbParameter = cmd.Parameters.AddWithValue("Type", 0)
        Dim ColValueParam As OleDbParameter = cmd.Parameters.AddWithValue(ColValue, 0)
        Dim query As String = QueryInsert(TableSummary, Prefix)
        ' Each row is written with its own call, in table order, so parent rows go in before their
        ' children.
        For Each dr As DataRow In dt.Rows
            cmd.Parameters(ColLabel).Value = dr(ColLabel)
            cmd.Parameters(ColParent).Value = dr(ColParent)
            cmd.Parameters("Type").Value = dr(ColType)
            cmd.Parameters(ColValue).Value = dr(ColValue)
            If IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(Connection, query, ConnectionStatus, Cmd_Master(cmd))) = 0 Or CStr(ConnectionStatus) <> "" Then
            End If
        Next
    End Sub

    ''' <summary>
    ''' The tree is walked depth-first, adding each node before its descendants. For example, root A
    ''' with child B and grandchild C gives rows A, then B with parent A, then C with parent B.
    ''' </summary>
    Private Sub CollectNodeRows(ByRef dt As DataTable, ByVal Row As TreeGridNode)
        For Each Item As TreeGridNode In Row.Nodes
            Dim dr As DataRow = dt.NewRow()
            dr(ColLabel) = NumberConverter.Format(Clean(KeyConverter.ToKey(Item.Tag)))
            dr(ColParent) = NumberConverter.Format(Clean(KeyConverter.ToKey(Row.Tag)))
            If Item.Level = 2 Then
                dr(ColType) = NumberConverter.Format(Clean(Item.Cells(ColLiaType).Value))
            Else
                dr(ColType) = NumberConverter.Format(Clean(Item.Cells(ColAssetType).Value))
            End If
            dr(ColValue) = NumberConverter.Format(Clean(Item.Index.ToString()))
            dt.Rows.Add(dr)
            CollectNodeRows(dt, Item)
        Next
    End Sub

    Private Sub OnGroupMasterClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_GroupMaster.Click
        ' The group master opens as a maximized child of MainForm, and OnFormClosingRefresh runs
        ' when it closes.
        Dim frm As New frm_GroupMaster
        AddHandler frm.FormClosing, AddressOf OnFormClosingRefresh
        frm.MdiParent = MainForm
        frm.WindowState = FormWindowState.Maximized
        frm.Show()
    End Sub
    ''' <summary>
    ''' A reload happens only when IsHighlighted is set, which the ledger master handler does.
    ''' </summary>
    Private Sub RefreshIfNeeded()
        If IsHighlighted = True Then
            GetData()
        End If
    End Sub
    Private Sub LedgerMasterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_LedgerMaster.Click
        ' The flag is set before the ledger master opens, so a later RefreshIfNeeded call will
        ' reload the data.
        IsHighlighted = True
        Dim frm As New frm_LedgerMaster
        AddHandler frm.FormClosing, AddressOf OnFormClosingSave
        frm.MdiParent = MainForm
        frm.WindowState = FormWindowState.Maximized
        frm.Show()
    End Sub

    Private Sub OnFormChangeClick(ByVal sender As Object, ByVal e As EventArgs) Handles btn_FormChange.Click
        ' An _openType of 1 sends the OptGridLi option, and any other value sends OptGridTSA. The
        ' trees are rebuilt either way.
        If _openType = 1 Then
            SendOption(OptGridLi.ID)
        Else
            SendOption(OptGridTSA.ID)
        End If
        ReloadTrees()
    End Sub

    Private Sub ExportToExcel1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Export_To_Excel.Click
        Try
            Dim file As New SaveFileDialog
            file.DefaultExt = ".xls"
            file.Filter = "Excel Book (.xls)|*.xls"
            Dim result As DialogResult = file.ShowDialog()
            ' Cancelling the dialog leaves FileName empty, so nothing is exported. The dialog
            ' result itself is not checked.
            If Not file.FileName = "" Then
                ExportToExcel(New ListView, file.FileName)
            End If
        Catch ex As Exception
            BSXBRL.CallErrorLog(ex)
            Dim z = ConnectionStatus
        End Try
    End Sub


#Region "FormatExcel"
    Private Sub FormatLeafRow(ByRef Range1 As Excel.Range, ByVal Node As TreeGridNode)
        ' Only leaf nodes (those with no child nodes) get italic text, which sets detail rows
        ' apart from group rows.
        If Node.Nodes.Count() = 0 Then
            ExcelFormat(Range1)
        End If
    End Sub
    Private Sub ExcelFormat(ByRef Range1 As Excel.Range)
        Range1.Font.Italic = True
    End Sub
    Private Sub ExcelBoldFormat(ByRef Range1 As Excel.Range)
        Range1.Font.Bold = True
    End Sub
    Private Sub SetRangeFontSize(ByRef Range1 As Excel.Range)
        Range1.Font.Size = 11
    End Sub

    Private Sub SetRangeBold(ByRef Range1 As Excel.Range)
        Range1.Font.Bold = True
    End Sub

    Private Sub SetRangeWrapText(ByRef Range1 As Excel.Range)
        Range1.WrapText = True
    End Sub

    Private Sub SetRangeAlignmentLeft(ByRef Range1 As Excel.Range)
        Try
            Range1.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
        Catch ex As Exception
            BSXBRL.CallErrorLog(ex)
            Dim z = ConnectionStatus
        End Try
    End Sub
    Private Sub SetRangeAlignmentRight(ByRef Range1 As Excel.Range)
        Try
            Range1.HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft
        Catch ex As Exception
        End Try
    End Sub
    Private Sub SetRangeIndent(ByRef Range1 As Excel.Range)
        Try
            ' Failures to set the indent are logged and then ignored, so formatting goes on.
            Range1.IndentLevel = 2
        Catch ex As Exception
            BSXBRL.CallErrorLog(ex)
            Dim z = ConnectionStatus
        End Try
    End Sub

    Private Sub ExcelMerge(ByVal rowno As Integer, ByRef ws As Excel.Worksheet)
        ' Only odd rows from 1 up to rowno are visited. For rowno = 6 that means rows 1, 3 and 5,
        ' and columns A and B are merged separately on each.
        For p As Integer = 1 To rowno Step 2
            ws.Range("A" & p, "A" & p).Merge(True)
            ws.Range("B" & p, "B" & p).Merge(True)
        Next
    End Sub

    Private Sub SetRangeBackground(ByRef Range1 As Excel.Range)
        Range1.Interior.Color = System.Drawing.Color.LightGray

    End Sub
    ''' <summary>
    ''' rownum picks the edge: 1 is left, 2 right, 3 bottom and 4 top. Format 1 sets both line style
    ''' and weight, Format 2 sets only a continuous line style, and any other value changes nothing.
    ''' </summary>
    Private Sub SetRangeBorder(ByRef Range1 As Excel.Range, ByVal rownum As Integer, ByVal Weight As Integer, ByVal Format As Integer)
        If Format = 1 Then
            If rownum = 1 Then
                Range1.Borders(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Excel.XlLineStyle.xlContinuous
                Range1.Borders(Excel.XlBordersIndex.xlEdgeLeft).Weight = Weight
            ElseIf rownum = 2 Then
                Range1.Borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlContinuous
                Range1.Borders(Excel.XlBordersIndex.xlEdgeRight).Weight = Weight
            ElseIf rownum = 3 Then
                Range1.Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
                Range1.Borders(Excel.XlBordersIndex.xlEdgeBottom).Weight = Weight
            ElseIf rownum = 4 Then
                Range1.Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlContinuous
                Range1.Borders(Excel.XlBordersIndex.xlEdgeTop).Weight = Weight
            End If
        ElseIf Format = 2 Then
            If rownum = 1 Then
                Range1.Borders(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Excel.XlLineStyle.xlContinuous
            ElseIf rownum = 2 Then
                Range1.Borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlContinuous
            ElseIf rownum = 3 Then
                Range1.Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
            ElseIf rownum = 4 Then
                Range1.Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlContinuous
            End If
        End If
    End Sub
#End Region


End Class
