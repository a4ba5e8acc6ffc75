' Recomputes a tree-grid node's two element-value cells from its children and keeps the form's
' save and source tables in step. UpdateNodeTotals adds each child whose Bydm cell is 1 and
' subtracts each child whose Bydm cell is 0. It then writes the totals either into the node itself
' or into related nodes found through the taxonomy and export data. For each node it writes, it
' makes sure _sourceTable holds a row for both direction values, and it replaces or removes that
' code's rows in dt_SaveData. The change then moves on, either by recursing on the parent or by
' calling RecalculateTaxonomyTotals or RefreshGroupTotals.
Imports System.Runtime.InteropServices
Imports unvell.ReoGrid
Imports unvell.ReoGrid.Events
Imports App

Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every child's Bydm cell must convert with CInt, and each counted child's two value cells
    ''' must convert with CDbl, or the conversion throws. Example: children (Bydm 1, values 10 and
    ''' 7) and (Bydm 0, values 4 and 2) give ddsum 6 and cdsum 5.
    ''' </summary>
    Private Sub UpdateNodeTotals(e As AdvancedDataGridView.TreeGridNode)
        ' jzd flags that at least one child had Bydm 1 or 0; the Integer 1 assigned to it below
        ' converts to True.
        Dim ddsum As Double = 0, cdsum As Double = 0, jzd As Boolean = False
        For i = 0 To e.Nodes.Count - 1
            Dim ty As AdvancedDataGridView.TreeGridNode = e.Nodes(i)
            If CInt(ty.Cells(Bydm).Value) = 1 Then
                ddsum += CDbl(ty.Cells(要素值).Value)
                cdsum += CDbl(ty.Cells(要素值1).Value)
                jzd = 1
            ElseIf CInt(e.Nodes(i).Cells(Bydm).Value) = 0 Then
                ddsum -= CDbl(ty.Cells(要素值).Value)
                cdsum -= CDbl(ty.Cells(要素值1).Value)
                jzd = 1
            End If
        Next
        ' With no child counted, the node and both tables are left untouched.
        If jzd Then
            ' A node whose own Bydm is 0 takes the totals itself, and the change is pushed to its
            ' parent. Any other node hands the totals to related nodes instead.
            If CInt(e.Cells(Bydm).Value) = 0 Then
                ' Comparing with CBool(1) is the same as comparing with True. The sums are written
                ' when either sum is zero or the code already has saved rows; otherwise the cells
                ' are blanked. Or does not short-circuit, so the Select runs every time.
                If (ddsum = 0) = CBool(1) Or (cdsum = 0) = CBool(1) Or dt_SaveData.Select("科目代码='" & e.Cells(Bydm).Value & "'").Length > 0 Then
                    e.Cells(要素值).Value = ddsum
                    e.Cells(要素值1).Value = cdsum
                    '说明轴的科目 里面有值 把源数据清空
                    If _sourceTable.Select("科目代码='" & e.Cells(Bydm).Value & "'" & " and 科目方向='" & AppSettings.DefaultDateFormat & "'").Length = 0 Then
                        _sourceTable.Rows.Add("", e.Cells(Bydm).Value, "", "", AppSettings.DefaultDateFormat)
                    End If
                    '将数据模式为行的所有值 清空
                    For Each item2 As DataRow In dt_SaveData.Select("科目代码='" & e.Cells(Bydm).Value & "'" & " and 科目方向='" & AppSettings.DefaultDateFormat & "'")
                        item2.Delete()
                    Next
                    If _sourceTable.Select("科目代码='" & e.Cells(Bydm).Value & "'" & " and 科目方向='" & AppSettings.DefaultNumberFormat & "'").Length = 0 Then
                        _sourceTable.Rows.Add("", e.Cells(Bydm).Value, "", "", AppSettings.DefaultNumberFormat)
                    End If
                    '将数据模式为行的所有值 清空
                    For Each item2 As DataRow In dt_SaveData.Select("科目代码='" & e.Cells(Bydm).Value & "'" & " and 科目方向='" & AppSettings.DefaultNumberFormat & "'")
                        item2.Delete()
                    Next
                    ' Commits the deletions first, so the old rows leave the table before the two
                    ' replacements, one per direction value, are added.
                    dt_SaveData.AcceptChanges()
                    dt_SaveData.Rows.Add("", e.Cells(Bydm).Value, "", "", ddsum, AppSettings.DefaultDateFormat)
                    dt_SaveData.Rows.Add("", e.Cells(Bydm).Value, "", "", cdsum, AppSettings.DefaultNumberFormat)
                Else
                    ' No dt_SaveData rows are added in this branch, so after the deletions below
                    ' the code has no saved values at all.
                    e.Cells(要素值).Value = ""
                    e.Cells(要素值1).Value = ""
                    If _sourceTable.Select("科目代码='" & e.Cells(Bydm).Value & "'" & " and 科目方向='" & AppSettings.DefaultDateFormat & "'").Length = 0 Then
                        _sourceTable.Rows.Add("", e.Cells(Bydm).Value, "", "", AppSettings.DefaultDateFormat)
                    End If
                    '将数据模式为行的所有值 清空
                    For Each item2 As DataRow In dt_SaveData.Select("科目代码='" & e.Cells(Bydm).Value & "'" & " and 科目方向='" & AppSettings.DefaultDateFormat & "'")
                        item2.Delete()
                    Next
                    If _sourceTable.Select("科目代码='" & e.Cells(Bydm).Value & "'" & " and 科目方向='" & AppSettings.DefaultNumberFormat & "'").Length = 0 Then
                        _sourceTable.Rows.Add("", e.Cells(Bydm).Value, "", "", AppSettings.DefaultNumberFormat)
                    End If
                    '将数据模式为行的所有值 清空
                    For Each item2 As DataRow In dt_SaveData.Select("科目代码='" & e.Cells(Bydm).Value & "'" & " and 科目方向='" & AppSettings.DefaultNumberFormat & "'")
                        item2.Delete()
                    Next
                End If
                ' Also commits the rows added above, so nothing stays pending in dt_SaveData when
                ' the parent is recomputed.
                dt_SaveData.AcceptChanges()
                ' Recursion walks toward the root, recomputing each ancestor from its children
                ' once this node has changed. Return keeps the related-node path below from also
                ' running.
                UpdateNodeTotals(e.Parent)
                Return
            End If
            ' Index (0) assumes the taxonomy filter matches at least one row; an empty result
            ' throws IndexOutOfRangeException.
            Dim taxonomyRow As DataRow = dt_taxonomy.Select("" & e.Cells(Bydm).Value & "'")(0)
            Dim ancestorLabel As String = FindAncestorLabel(e)
            Dim taxonomyCode As String = CStr(taxonomyRow(""))
            If Not e.Cells(Bydm).Value = "" Then
                ' Related nodes are found by combining this node's code, its ancestor label and
                ' the taxonomy code into one export-data filter. Each match supplies a key pair
                ' that FindNodeByKey resolves to a grid node.
                Dim matchRows() As DataRow = AppSettings.ExportData.Tables("").Select("" & e.Cells(Bydm).Value & "" & ancestorLabel & "" & taxonomyCode & "'")
                For Each matchRow As DataRow In matchRows
                    Dim targetNode As AdvancedDataGridView.TreeGridNode = FindNodeByKey(CInt(matchRow("")), CStr(matchRow("")))
                    ' Matches that resolve to no node in the grid are skipped.
                    If targetNode IsNot Nothing Then
                        ' Applies the same write-or-clear rule as above to the target node, using
                        ' the totals computed from e's children rather than the target's own
                        ' children.
                        If (ddsum = 0) = CBool(1) Or (cdsum = 0) = CBool(1) Or dt_SaveData.Select("科目代码='" & targetNode.Cells(Bydm).Value & "'").Length > 0 Then
                            targetNode.Cells(要素值).Value = ddsum
                            targetNode.Cells(要素值1).Value = cdsum
                            If _sourceTable.Select("科目代码='" & targetNode.Cells(Bydm).Value & "'" & " and 科目方向='" & AppSettings.DefaultDateFormat & "'").Length = 0 Then
                                _sourceTable.Rows.Add("", targetNode.Cells(Bydm).Value, "", "", AppSettings.DefaultDateFormat)
                            End If
                            '将数据模式为行的所有值 清空
                            For Each item2 As DataRow In dt_SaveData.Select("科目代码='" & targetNode.Cells(Bydm).Value & "'" & " and 科目方向='" & AppSettings.DefaultDateFormat & "'")
                                item2.Delete()
                            Next
                            If _sourceTable.Select("科目代码='" & targetNode.Cells(Bydm).Value & "'" & " and 科目方向='" & AppSettings.DefaultNumberFormat & "'").Length = 0 Then
                                _sourceTable.Rows.Add("", targetNode.Cells(Bydm).Value, "", "", AppSettings.DefaultNumberFormat)
                            End If
                            '将数据模式为行的所有值 清空
                            For Each item2 As DataRow In dt_SaveData.Select("科目代码='" & targetNode.Cells(Bydm).Value & "'" & " and 科目方向='" & AppSettings.DefaultNumberFormat & "'")
                                item2.Delete()
                            Next
                            dt_SaveData.AcceptChanges()
                            dt_SaveData.Rows.Add("", targetNode.Cells(Bydm).Value, "", "", ddsum, AppSettings.DefaultDateFormat)
                            dt_SaveData.Rows.Add("", targetNode.Cells(Bydm).Value, "", "", cdsum, AppSettings.DefaultNumberFormat)
                        Else
                            targetNode.Cells(要素值).Value = ""
                            targetNode.Cells(要素值1).Value = ""
                            If _sourceTable.Select("科目代码='" & targetNode.Cells(Bydm).Value & "'" & " and 科目方向='" & AppSettings.DefaultDateFormat & "'").Length = 0 Then
                                _sourceTable.Rows.Add("", targetNode.Cells(Bydm).Value, "", "", AppSettings.DefaultDateFormat)
                            End If
                            '将数据模式为行的所有值 清空
                            For Each item2 As DataRow In dt_SaveData.Select("科目代码='" & targetNode.Cells(Bydm).Value & "'" & " and 科目方向='" & AppSettings.DefaultDateFormat & "'")
                                item2.Delete()
                            Next
                            If _sourceTable.Select("科目代码='" & targetNode.Cells(Bydm).Value & "'" & " and 科目方向='" & AppSettings.DefaultNumberFormat & "'").Length = 0 Then
                                _sourceTable.Rows.Add("", targetNode.Cells(Bydm).Value, "", "", AppSettings.DefaultNumberFormat)
                            End If
                            '将数据模式为行的所有值 清空
                            For Each item2 As DataRow In dt_SaveData.Select("科目代码='" & targetNode.Cells(Bydm).Value & "'" & " and 科目方向='" & AppSettings.DefaultNumberFormat & "'")
                                item2.Delete()
                            Next
                        End If
                        ' Runs after either branch, committing the target's deletions and any
                        ' added rows before the recalculation below reads dt_SaveData.
                        dt_SaveData.AcceptChanges()
                        ' A target with a non-empty taxonomy value gets its taxonomy totals
                        ' recomputed. Any other target gets its group totals refreshed, which
                        ' requires its code to convert with CDbl.
                        If CStr(GetTaxonomyValue(CStr(targetNode.Cells(Bydm).Value))) <> "" Then
                            RecalculateTaxonomyTotals(CStr(targetNode.Cells(Bydm).Value))
                        Else
                            RefreshGroupTotals(CDbl(targetNode.Cells(Bydm).Value))
                        End If
                    End If
                Next
            End If
        End If
    End Sub
End Class
