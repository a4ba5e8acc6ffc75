Imports AdvancedDataGridView

Namespace Global.App
Partial Module GridState2
    ''' <summary>
    ''' Builds the design report into ReportData: one table named GridTitle with a column per grid
    ''' column and a row per node, from the given node down (every node when it is Nothing).
    ''' Numbers are rounded to the chosen number of decimals; collapsed nodes' children are left out
    ''' unless allNodes is set. The level of rounding (units, thousands …) maps through the hidden
    ''' table (see AppSettings.IndentLevel), so it is not applied here.
    ''' </summary>
    Public Sub BuildReport(ByVal data As DataSet, ByVal grid As TreeGridView, ByVal roundingLevel As Integer, ByVal decimals As Integer, ByVal allNodes As Boolean, ByVal withHeaders As Boolean, ByVal node As TreeGridNode)
        resultTable = New DataTable(If(GridTitle = "", "Report", GridTitle))
        For Each col As DataGridViewColumn In grid.Columns
            resultTable.Columns.Add(col.Name, GetType(String))
        Next
        If withHeaders Then
            Dim header As DataRow = resultTable.NewRow()
            For Each col As DataGridViewColumn In grid.Columns
                header(col.Name) = col.HeaderText
            Next
            resultTable.Rows.Add(header)
        End If
        If node Is Nothing Then
            For Each n As TreeGridNode In grid.Nodes
                AddReportRows(n, decimals, allNodes)
            Next
        Else
            AddReportRows(node, decimals, allNodes)
        End If
        ReportData = New DataSet
        ReportData.Tables.Add(resultTable)
    End Sub

    Private Sub AddReportRows(ByVal node As TreeGridNode, ByVal decimals As Integer, ByVal allNodes As Boolean)
        Dim row As DataRow = resultTable.NewRow()
        For i As Integer = 0 To resultTable.Columns.Count - 1
            Dim value As Object = node.Cells(i).Value
            If value IsNot Nothing AndAlso IsNumeric(value) Then value = Math.Round(CDbl(value), Math.Max(0, decimals))
            row(i) = If(value Is Nothing, "", CStr(value))
        Next
        resultTable.Rows.Add(row)
        If allNodes OrElse node.Expanded Then
            For Each child As TreeGridNode In node.Nodes
                AddReportRows(child, decimals, allNodes)
            Next
        End If
    End Sub
End Module
End Namespace
