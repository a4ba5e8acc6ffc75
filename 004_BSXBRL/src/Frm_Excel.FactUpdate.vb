' Applies the two pending field values to the X_Facts table on the remote server and reloads the
' cached copy, runs a per-element calculation over the rptXml rows for the current document, and
' records the cells of the tree node being expanded or edited. ReorderNode rebuilds the last child
' of a parent and rewrites its numbered tag and the cached full paths.
Imports App

Partial Public Class Frm_Excel
    Inherits Form

    Private Sub SaveEntry()
        '保存到后台的数据库中
        Try
            ' The update has no WHERE clause, so it writes to every row; single quotes are doubled
            ' so the values stay inside the SQL literals.
            Dim row_rpt As Integer = _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, "update X_Facts  set 报表代码='" & Replace(_connectionString, "'", "''") & "',指标模板号='" & Replace(_commandText, "'", "''") & "'", AppSettings.ConnectionStatus, Nothing)
            If row_rpt <= 0 Then
                MessageBox.Show("没有更新数据" & AppSettings.ConnectionStatus)
            Else
                ' The cached table is emptied before the server query refills it.
                AppSettings.ExportData.Tables("x_Facts").Clear()
                _remoteServer.GetDataSet(AppSettings.Connection, "select * from X_Facts", AppSettings.ConnectionStatus, AppSettings.ExportData, "x_Facts")
                MessageBox.Show("已更新事实值")
            End If
        Catch ex As Exception
            MessageBox.Show("保存数据错误")
        End Try
        ' The pending values are reset after every attempt, whether it succeeded, updated nothing
        ' or threw.
        _connectionString = ""
        _commandText = ""
    End Sub

    Private Sub LoadAllRows()
        Try
            Dim drs() As DataRow
            ' 序号 is compared as text with the current document id.
            drs = AppSettings.ExportData.Tables("rptXml").Select("[序号]='" & CStr(_docId) & "'")
            For i = 0 To drs.Length - 1
                Dim dr As DataRow = drs(i)
                ComputeBalance(CStr(dr.Item("元素ID")), Trim(CStr(dr.Item("小数位"))))
            Next
        Catch e2 As Exception
            Alert.aLERT("删除数据错误")
        End Try

    End Sub

    Private Sub CaptureTaxonomyNode(sender As Object, e As DataGridViewCellCancelEventArgs) Handles tgv_Taxonomy.NodeExpanding
        ' Both handlers write the same shared fields, so whichever event fired last wins; only
        ' this one sets the cell address.
        _currentNodeKey = UCase(GetCleanStringNUM(CStr(tgv_Taxonomy.CurrentNode.Cells(2).Value)))
        _currentNodeName = UCase(GetCleanStringNUM(CStr(tgv_Taxonomy.CurrentNode.Cells(3).Value)))
        _currentNodeCode = UCase(GetCleanStringNUM(CStr(tgv_Taxonomy.CurrentNode.Cells(4).Value)))
        _cellAddress = UCase(GetCleanStringNUM(CStr(tgv_Taxonomy.CurrentNode.Cells(5).Value)))
    End Sub

    Private Sub CaptureTreeNode(sender As Object, e As DataGridViewCellCancelEventArgs) Handles SecondaryTree.CellBeginEdit
        _currentNodeKey = UCase(GetCleanStringNUM(CStr(SecondaryTree.CurrentNode.Cells(1).Value)))
        _currentNodeName = UCase(GetCleanStringNUM(CStr(SecondaryTree.CurrentNode.Cells(2).Value)))
        _currentNodeCode = UCase(GetCleanStringNUM(CStr(SecondaryTree.CurrentNode.Cells(3).Value)))
    End Sub

    Private Sub ReorderNode(e As AdvancedDataGridView.TreeGridNode)
        Dim oo As Object = e.Tag
        If oo(0) = "" Then Return
        ' Only acts when e is the last child, so the node removed below is e itself.
        If e.Index + 1 = e.Parent.Nodes.Count Then
            Try
                Dim oNewNode As AdvancedDataGridView.TreeGridNode
                Dim oLastNode As AdvancedDataGridView.TreeGridNode
                Dim newtext As String
                oNewNode = e.Parent.Nodes(e.Parent.Nodes.Count - 1)
                Dim delok As Boolean = e.Parent.Nodes.Remove(oNewNode)
                e.UpdateChildNodes(e.Parent)
                Dim oAdded As AdvancedDataGridView.TreeGridNode = e.Parent.Nodes.Add("")
                oLastNode = e.Parent.Nodes(e.Parent.Nodes.Count - 1)
                oLastNode.Cells(0).Value = e.Tag(0)
                oLastNode.Tag = e.Tag
                newtext = CStr(e.Tag(1))
                ' The tag keeps everything up to and including ':' and gets the new position, e.g.
                ' "A:3" at index 4 becomes "A:5"; with no ':' it is just "5".
                Dim prefix As String = newtext.Substring(0, newtext.IndexOf(":") + 1)
                newtext = prefix + CStr(e.Index + 1)
                ' The new node's tag is the same ArrayList as e.Tag, so e's tag changes too.
                CType(oLastNode.Tag, ArrayList)(1) = newtext
                e.Parent.Nodes.Add(oNewNode.Clone)
                For Each rn As AdvancedDataGridView.TreeGridNode In e.Parent.Nodes
                    e.Parent.UpdateChildNodes(e)
                    Dim rni As Integer = rn.Index
                    ' Missing keys are added and existing ones overwritten with the node's current
                    ' path.
                    If _fullPathTable(rn.Tag(1)) Is Nothing Then
                        _fullPathTable.Add(rn.Tag(1), tgv_Taxonomy.FullIndexPath(rn))
                    Else
                        _fullPathTable(rn.Tag(1)) = tgv_Taxonomy.FullIndexPath(rn)
                    End If
                Next
            Catch ex As Exception
                MessageBox.Show("重排节点错误: " & ex.Message)
            End Try
        End If
    End Sub

End Class
