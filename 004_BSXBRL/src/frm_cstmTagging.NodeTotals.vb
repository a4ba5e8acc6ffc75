' Recomputes the current and previous totals of a tree-grid node from weighted child values found
' in the model dataset's Member_Data and Relation_Data tables. The result goes into cells 2
' (current) and 3 (previous), and the node's Tag(1) key is queued in _workTable and dt_SaveData.
' ApplyNodeTotals then walks outward through linked nodes and calls itself again so that dependent
' totals are refreshed. It relies on FindNodeByPath, ResolveNode, LookupValue and UpdateNodeTotals
' being able to locate nodes in tgv_Taxonomy. The small lookup helpers beside it read dt_taxonomy
' and Context_Data.
Imports AdvancedDataGridView
Imports App

Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form

    Private Function LookupTaxonomyField(ByVal key As String) As String
        ' Returns the nde_dscrptn of the first dt_taxonomy row whose pre_adr matches the key, or
        ' an empty string when no row matches.
        If dt_taxonomy.Select("pre_adr='" & SessionState.ToStr(key) & "'").Length > 0 Then
            Return CStr(dt_taxonomy.Select("pre_adr='" & SessionState.ToStr(key) & "'")(0).Item("nde_dscrptn"))
        Else
            Return ""
        End If
    End Function
    Private Function EmptyLabel(ByVal key As String) As String

    End Function
    Private Function EmptyTag(ByVal key As String) As String

    End Function
    ''' <summary>
    ''' Always yields an empty string, whatever key is passed.
    ''' </summary>
    Private Function DefaultLabel(ByVal key As String) As String

        Return ""

    End Function
    Private Function HasMatchingTagRow(ByVal node As TreeGridNode) As Boolean
        Dim contextTable As DataTable
        contextTable = ModelDataSet.Tables("Context_Data")
        ' True when some Context_Data row matches both the node's Tag(1) and the ItemData1 value
        ' of the entry currently selected in cmb_Name.
        Return CBool(contextTable.Select("{_max0_max8}='" & SessionState.ToText(node.Tag(1)) & "'" & " and _max10_max9='" & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & "'").Length > 0)
    End Function
    Private Sub ApplyNodeTotals(ByVal nodeKey As String)
        Dim elementType, groupKey, contextKey, lookupKey As String
        ' Both running totals start at zero, so a node with no contributing children sums to 0.
        elementType = "" : groupKey = "" : contextKey = "" : lookupKey = "" : Dim currentTotal, previousTotal As Double : currentTotal = 0
        previousTotal = 0
        Try
            If ModelDataSet.Tables("Dimension_Data").Select("_max21_max7='" & SessionState.ToStr(nodeKey) & "'").Length > 0 Then
                Dim dimRow As DataRow = ModelDataSet.Tables("Dimension_Data").Select("_max21_max7='" & SessionState.ToStr(nodeKey) & "'")(0)
                elementType = CStr(dimRow.Item("_max23_max20"))
                groupKey = CStr(dimRow.Item("_max29_max26"))
                ' nodeKey is replaced by the dimension row's own path, and every later lookup and
                ' recursive call uses this resolved key.
                nodeKey = CStr(dimRow.Item("_max22_max7"))
                contextKey = CStr(dimRow.Item("_max30_max26"))
                lookupKey = CStr(SessionState.Clean(dimRow.Item("_max87_max26")))
                Dim targetNode As TreeGridNode = FindNodeByPath(nodeKey)
                ' Nodes that sit directly under the grid's first root node are never totaled.
                If CStr(targetNode.Parent.Tag(0)) = CStr(tgv_Taxonomy.Nodes(0).Tag(0)) Then
                    Exit Sub
                End If
                Dim hasMembers As Boolean = ModelDataSet.Tables("Member_Data").Select("_max27_max7='" & SessionState.ToStr(nodeKey) & "'").Length > 0
                If hasMembers Or ModelDataSet.Tables("Relation_Data").Select("_max32_max7='" & SessionState.ToStr("") & "' and _max33_max7='" & SessionState.ToStr(contextKey) & "'").Length > 0 Then
                    ' Holds the Val of each contributing node's Tag(0) so that the same node is
                    ' summed at most once, even when both a member row and a relation row point at
                    ' it.
                    Dim countedIds As New ArrayList
                    For Each memberRow As DataRow In ModelDataSet.Tables("Member_Data").Select("_max27_max7='" & SessionState.ToStr(nodeKey) & "'")
                        Dim memberNode As TreeGridNode
                        memberNode = FindNodeByPath(CStr(memberRow("_max22_max7")))
                        If memberNode Is Nothing = False Then
                            If countedIds.Contains(Val(memberNode.Tag(0))) = False Then
                                countedIds.Add(Val(memberNode.Tag(0)))
                                ' Each child adds weight times value to the totals. For example,
                                ' weights 1 and -1 on children with current values 100 and 30 and
                                ' previous values 80 and 20 give a current total of 70 and a
                                ' previous total of 60. A value that cannot convert to Double
                                ' raises an exception, which ends the whole update.
                                currentTotal += CType(SessionState.Clean(memberRow("_max31_max25")), Double) * CType(SessionState.Clean(memberNode.Cells(2).Value), Double)
                                previousTotal += CType(SessionState.Clean(memberRow("_max31_max25")), Double) * CType(SessionState.Clean(memberNode.Cells(3).Value), Double)

                            End If

                        End If
                    Next
                    ' Relation rows take part only when the element type does not contain
                    ' "Axis_Data", compared without regard to case.
                    If Not UCase(elementType).Contains(UCase("Axis_Data")) Then
                        For Each relationRow As DataRow In ModelDataSet.Tables("Relation_Data").Select("_max24_max7='" & SessionState.ToStr(groupKey) & "' AND _max26_max7='" & SessionState.ToStr(contextKey) & "'")
                            Dim linkedId As Double
                            linkedId = Val(LookupValue(CStr(relationRow("_max29_max26")), CStr(relationRow("_max30_max26")), "", lookupKey))
                            ' A zero or non-numeric id from LookupValue means there is no linked
                            ' dimension, so the row is skipped.
                            If linkedId <> 0 Then
                                dimRow = ModelDataSet.Tables("Dimension_Data").Select("_max0_max35=" & linkedId)(0)
                                Dim linkedKey As String
                                linkedKey = CStr(dimRow("_max22_max7"))
                                Dim linkedNode As TreeGridNode
                                linkedNode = ResolveNode(CInt(linkedId), linkedKey)
                                If linkedNode Is Nothing = False Then
                                    If countedIds.Contains(Val(linkedNode.Tag(0))) = False Then
                                        countedIds.Add(Val(linkedNode.Tag(0)))
                                        currentTotal += CType(SessionState.Clean(relationRow("_max31_max25")), Double) * CType(SessionState.Clean(linkedNode.Cells(2).Value), Double)
                                        previousTotal += CType(SessionState.Clean(relationRow("_max31_max25")), Double) * CType(SessionState.Clean(linkedNode.Cells(3).Value), Double)
                                    End If
                                End If
                            End If
                        Next
                    End If
                    ' When this test holds and the target's type cell equals one of the two codes,
                    ' the node is blanked instead of being given the computed totals.
                    If (currentTotal < 0 Or CLng(previousTotal)) And (UCase(CStr(targetNode.Cells(1).Value)) = UCase("_max40_max2") Or UCase(CStr(targetNode.Cells(1).Value)) = UCase("_max41_max2")) Then
                        ' Nodes are cleared only when at least one child was actually counted.
                        ' With no children counted, the target's cells stay as they were.
                        If countedIds.Count > 0 Then
                            targetNode.Cells(2).Value = ""
                            targetNode.Cells(3).Value = ""
                            ' Two marker rows, one for Original and one for Current, record that
                            ' this node's key changed. Its stored values are then removed from
                            ' dt_SaveData.
                            _workTable.Rows.Add("", targetNode.Tag(1), "", "", AppSettings.Original)
                            _workTable.Rows.Add("", targetNode.Tag(1), "", "", AppSettings.Current)
                            For Each dr As DataRow In dt_SaveData.Select("dqb_ky='" & SessionState.ToStr(targetNode.Tag(1)) & "'")
                                dr.Delete()
                            Next
                        End If
                    Else
                        If countedIds.Count > 0 Then
                            ' A total of exactly zero clears the cells instead of showing "0".
                            If currentTotal <> 0 Then
                                targetNode.Cells(2).Value = currentTotal.ToString()
                                targetNode.Cells(3).Value = previousTotal.ToString()
                                _workTable.Rows.Add("", targetNode.Tag(1), "", "", AppSettings.Original)
                                _workTable.Rows.Add("", targetNode.Tag(1), "", "", AppSettings.Current)
                                For Each dr As DataRow In dt_SaveData.Select("dqb_ky='" & SessionState.ToStr(targetNode.Tag(1)) & "'")
                                    dr.Delete()
                                Next

                                ' Committing here removes the deleted rows outright, so only the
                                ' two freshly added rows for this key remain in dt_SaveData.
                                dt_SaveData.AcceptChanges()
                                ' The current total is saved under Original and the previous total
                                ' under Current, matching the order of the cells written above.
                                dt_SaveData.Rows.Add("", targetNode.Tag(1), "", "", currentTotal, AppSettings.Original)
                                dt_SaveData.Rows.Add("", targetNode.Tag(1), "", "", previousTotal, AppSettings.Current)
                            Else
                                targetNode.Cells(2).Value = ""
                                targetNode.Cells(3).Value = ""
                                _workTable.Rows.Add("", targetNode.Tag(1), "", "", AppSettings.Original)
                                _workTable.Rows.Add("", targetNode.Tag(1), "", "", AppSettings.Current)
                                For Each dr As DataRow In dt_SaveData.Select("dqb_ky='" & SessionState.ToStr(targetNode.Tag(1)) & "'")
                                    dr.Delete()
                                Next
                            End If
                        End If
                    End If
                End If

                ' Second phase: propagates the change to the nodes that reference this node. Each
                ' referencing node is recomputed through a recursive call.
                Dim hasLinks As Boolean = ModelDataSet.Tables("Member_Data").Select("_max21_max7='" & SessionState.ToStr(nodeKey) & "'").Length > 0
                If hasLinks Or ModelDataSet.Tables("Relation_Data").Select("_max23_max20='" & SessionState.ToStr(groupKey) & "' and _max33_max7='" & SessionState.ToStr(contextKey) & "'").Length > 0 Then
                    For Each linkRow As DataRow In ModelDataSet.Tables("Member_Data").Select("_max21_max7='" & SessionState.ToStr(nodeKey) & "'")
                        Dim linkNode As TreeGridNode = FindNodeByPath(CStr(linkRow("{_max0_max8}")))
                        ' Linked nodes whose Tag(2) contains the marker are first refreshed with
                        ' UpdateNodeTotals and then recomputed. All other linked nodes are only
                        ' recomputed.
                        If UCase(CStr(linkNode.Tag(2))).Contains("_MAX42_MAX0") Then
                            UpdateNodeTotals(linkNode)
                            ApplyNodeTotals(CStr(linkRow("{_max0_max8}")))
                        Else
                            ApplyNodeTotals(CStr(linkRow("{_max0_max8}")))
                        End If
                    Next
                    If Not UCase(elementType).Contains(UCase("Axis_Data")) Then
                        For Each relationRow As DataRow In ModelDataSet.Tables("Relation_Data").Select("_max23_max20='" & SessionState.ToStr(groupKey) & "' and _max33_max7='" & SessionState.ToStr(contextKey) & "'")
                            Dim linkedId As Double
                            ' This mirrors the relation pass above, but here it follows relations
                            ' keyed by the group rather than by the context. It resolves the
                            ' linked node by path instead of through ResolveNode.
                            linkedId = Val(LookupValue(CStr(relationRow("_max26_max7")), CStr(relationRow("_max30_max26")), "", lookupKey))
                            If linkedId <> 0 Then
                                dimRow = ModelDataSet.Tables("Dimension_Data").Select("_max0_max35=" & linkedId)(0)
                                Dim linkedNode As TreeGridNode
                                linkedNode = FindNodeByPath(CStr(dimRow("_max22_max7")))
                                If UCase(CStr(linkedNode.Tag(2))).Contains("_MAX42_MAX0") Then
                                    UpdateNodeTotals(linkedNode)
                                    ApplyNodeTotals(CStr(dimRow("_max22_max7")))
                                Else
                                    ApplyNodeTotals(CStr(dimRow("_max22_max7")))
                                End If
                            End If
                        Next
                    End If
                Else
                    ' With nothing linked to this node, a marked node instead asks its parent to
                    ' refresh its totals.
                    If UCase(CStr(targetNode.Tag(2))).Contains("_MAX42_MAX0") Then
                        UpdateNodeTotals(targetNode.Parent)
                    End If
                End If

            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
