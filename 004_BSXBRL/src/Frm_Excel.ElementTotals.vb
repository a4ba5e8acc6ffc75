' Recomputes the amounts of a taxonomy tree shown in tgv_Taxonomy and walks the changes up toward
' the root. AccumulateNodeTotals finds an element's row in dt_taxonomy and its grid node, then
' sums its children's cells 2, 4 and 6, each weighted by the child's EBUBILDebitCreditBoth factor.
' It writes the sums into the element's node, adds change rows to _sourceTable and replaces that
' item's rows in dt_SaveData. It then recurses on the element's ParentID. The smaller functions
' read dt_taxonomy by elementid and normalise a table title.
Imports App

Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 编制单位
    ''' </summary>
    Private Function GetTaxonomyValue(ByVal strElementId As String) As String
        ' The elementid filter is built by string concatenation and run twice. The "Compiler"
        ' column of the first matching row is returned, or an empty string when no row matches.
        If dt_taxonomy.Select("elementid='" & SessionState.ToStr(strElementId) & "'").Length > 0 Then
            GetTaxonomyValue = CStr(dt_taxonomy.Select("elementid='" & SessionState.ToStr(strElementId) & "'")(0).Item("Compiler"))
        Else
            GetTaxonomyValue = ""
        End If

    End Function
    ''' <summary>
    ''' Strips the "表格名称：" label and returns the text after the first full-width "（". For example,
    ''' "表格名称：资产负债表（会企01表）" becomes "会企01表）", with the closing bracket kept. If there is no "（",
    ''' IndexOf gives -1, so Substring(0) returns the whole stripped title. A title without the
    ''' label, or a Nothing title that throws, gives "表".
    ''' </summary>
    Private Function NormalizeCode(ByVal strtitle As String) As String
        Try
            If strtitle.Contains("表格名称：") = True Then
                strtitle = strtitle.Replace("表格名称：", "")
                strtitle = strtitle.Substring(strtitle.IndexOf("（") + 1)
                NormalizeCode = strtitle
            Else
                NormalizeCode = "表"
            End If
        Catch ex As Exception
            NormalizeCode = "表"
        End Try
    End Function
    ''' <summary>
    ''' Tests whether the node's first cell holds an elementid that has a row in dt_taxonomy. 1 = 0
    ''' is simply False.
    ''' </summary>
    Private Function IsNodeInTaxonomy(tgn As AdvancedDataGridView.TreeGridNode) As Boolean
        If dt_taxonomy.Select("elementid='" & SessionState.IFNulltoEmpty(tgn.Cells(0).Value) & "'").Length > 0 Then
            Return True
        Else
            Return 1 = 0
        End If
    End Function

    ''' <summary>
    ''' Recomputes one element's totals from its children and then recurses on its ParentID, so one
    ''' call can refresh a whole chain of ancestors. The three Double accumulators hold the weighted
    ''' sums for grid cells 2, 4 and 6.
    ''' </summary>
    Private Sub AccumulateNodeTotals(ByVal elementid As String)
        Dim olekm As String = ""
        Dim olepz As String = ""
        Dim curDr As String = ""
        Dim categoryid As String = ""
        Dim Parenttgn_10 As Double = 0
        Dim Parenttgn_15 As Double = 0
        Dim Parenttgn_20 As Double = 0

        Try
            ' An element without a taxonomy row is left untouched and ends the recursion along
            ' this path.
            If dt_taxonomy.Select("elementid='" & SessionState.ToStr(elementid) & "'").Length > 0 Then
                Dim DTR As DataRow
                DTR = dt_taxonomy.Select("elementid='" & SessionState.ToStr(elementid) & "'")(0)

                olekm = CStr(DTR.Item("ebubilsubtitle"))
                olepz = CStr(DTR.Item("EBUBILAccountingEntry"))
                ' elementid is overwritten with the value stored in the row, and that value is
                ' used for all later lookups and the recursion.
                elementid = CStr(DTR.Item("elementid"))
                curDr = CStr(DTR.Item("elementreportingrole"))
                categoryid = CStr(SessionState.Clean(DTR.Item("categoryid")))
                ' The node found here is the element's own node, which receives the totals. A
                ' Nothing result throws on the next line, and the empty Catch then ends this call.
                Dim ParentTgn As AdvancedDataGridView.TreeGridNode = FindNodeByPath(elementid)
                Dim parentelementid As String = CStr(ParentTgn.Parent.Cells(0).Value)
                ' Elements directly under the tree's first root node are neither recalculated nor
                ' propagated. This is where the upward recursion stops.
                If parentelementid = CStr(tgv_Taxonomy.Nodes(0).Cells(0).Value) Then
                    Exit Sub
                End If
                ' tf_child is True when at least one taxonomy row names this element as its
                ' ParentID.
                Dim tf_child As Boolean = dt_taxonomy.Select("ParentID='" & SessionState.ToStr(elementid) & "'").Length > 0
                Dim tb_SubjectMoregroup As DataTable = AppSettings.ExportData.Tables("SubjectMoregroup")    '科目明细核算方法
                If tf_child Or tb_SubjectMoregroup.Select("funcId='" & SessionState.ToStr("") & "' AND ELEMENTREPORTINGROLE='" & SessionState.ToStr(curDr) & "'").Length > 0 Then
                    ' arr records the cell-3 value of every node already added. A node whose
                    ' cell-3 key repeats is counted only once. CInt throws if cell 3 is not
                    ' numeric.
                    Dim arr As New ArrayList
                    Dim Dr() As DataRow = dt_taxonomy.Select("ParentID='" & SessionState.ToStr(elementid) & "'")
                    For Each drChild As DataRow In Dr
                        Dim tgn As AdvancedDataGridView.TreeGridNode = FindNodeByPath(CStr(drChild.Item("elementid")))
                        If tgn IsNot Nothing Then
                            If Not arr.Contains(CInt(tgn.Cells(3).Value)) Then
                                arr.Add(CInt(tgn.Cells(3).Value))
                                ' Each child adds factor × cell. For example, child A with factor
                                ' 1 and cell 2 = 500, plus child B with factor -1 and cell 2 =
                                ' 200, gives Parenttgn_10 = 300. Cells 4 and 6 feed the other two
                                ' sums the same way.
                                Parenttgn_10 += CDbl(SessionState.Clean(drChild.Item("EBUBILDebitCreditBoth"))) * CDbl(SessionState.Clean(tgn.Cells(2).Value))
                                Parenttgn_15 += CDbl(SessionState.Clean(drChild.Item("EBUBILDebitCreditBoth"))) * CDbl(SessionState.Clean(tgn.Cells(4).Value))
                                Parenttgn_20 += CDbl(SessionState.Clean(drChild.Item("EBUBILDebitCreditBoth"))) * CDbl(SessionState.Clean(tgn.Cells(6).Value))
                            End If
                        End If
                    Next
                    If Not olekm.ToUpper.Contains(UCase("")) Then
                        Dim drGroups() As DataRow = AppSettings.ExportData.Tables("SubjectMoregroup").Select("" & SessionState.ToStr(olepz) & "' AND elementreportingrole='" & SessionState.ToStr(curDr) & "'")
                        For Each drGroup As DataRow In drGroups
                            ' LookupValue returns an id, and zero is treated as no match. A
                            ' non-zero id picks a taxonomy row, and FindNodeByKey then locates its
                            ' node.
                            Dim amountId As Double = CDbl(LookupValue(CStr(drGroup.Item("EBUBILAccountingEntry")), CStr(drGroup.Item("elementreportingrole")), "", categoryid))
                            If amountId <> 0 Then
                                DTR = dt_taxonomy.Select("" & amountId)(0)
                                Dim ff As String = CStr(DTR.Item("elementid"))
                                Dim ht As AdvancedDataGridView.TreeGridNode = FindNodeByKey(CInt(amountId), ff)
                                If ht IsNot Nothing Then
                                    If Not arr.Contains(CInt(ht.Cells(3).Value)) Then
                                        arr.Add(CInt(ht.Cells(3).Value))
                                        Parenttgn_10 += CDbl(SessionState.Clean(drGroup.Item("EBUBILDebitCreditBoth"))) * CDbl(SessionState.Clean(ht.Cells(2).Value))
                                        Parenttgn_15 += CDbl(SessionState.Clean(drGroup.Item("EBUBILDebitCreditBoth"))) * CDbl(SessionState.Clean(ht.Cells(4).Value))
                                        Parenttgn_20 += CDbl(SessionState.Clean(drGroup.Item("EBUBILDebitCreditBoth"))) * CDbl(SessionState.Clean(ht.Cells(6).Value))
                                    End If
                                End If
                            End If
                        Next
                    End If
                    ' A negative first or second sum on a node whose cell 1 or cell 5 is empty is
                    ' not displayed. If anything was summed, the node is blanked instead.
                    If (Parenttgn_10 < 0 Or Parenttgn_15 < 0) And (CStr(ParentTgn.Cells(1).Value).ToUpper = UCase("") Or CStr(ParentTgn.Cells(5).Value).ToUpper = UCase("")) Then
                        If arr.Count > 0 Then
                            ParentTgn.Cells(2).Value = ""
                            ParentTgn.Cells(4).Value = ""
                            ParentTgn.Cells(6).Value = ""
                            ' Three change rows are logged for the item, one for each of the date,
                            ' number and currency format settings.
                            Dim parentDR As DataRow = _sourceTable.Rows.Add(New Object() {"", ParentTgn.Cells(0).Value, "", "", AppSettings.DefaultDateFormat})
                            Dim parentDR2 As DataRow = _sourceTable.Rows.Add(New Object() {"", ParentTgn.Cells(0).Value, "", "", AppSettings.DefaultNumberFormat})
                            Dim parentDR3 As DataRow = _sourceTable.Rows.Add(New Object() {"", ParentTgn.Cells(0).Value, "", "", AppSettings.DefaultCurrencyFormat})
                            ' Every dt_SaveData row whose ItemCode is this element is deleted, so
                            ' no stale amounts stay saved for the blanked node.
                            Dim d3() As DataRow = dt_SaveData.Select("ItemCode='" & SessionState.ToStr(ParentTgn.Cells(0).Value) & "'")
                            For i As Int32 = 0 To d3.Length - 1
                                d3(i).Delete()
                            Next
                        End If
                    ElseIf arr.Count > 0 Then
                        ' The three cells are blanked only when every period sum is zero. For
                        ' example, 0 and 400 are both written.
                        If Parenttgn_10 <> 0 Or Parenttgn_15 <> 0 Or Parenttgn_20 <> 0 Then
                            ' The sums are written to the cells as text through Double.ToString.
                            ParentTgn.Cells(2).Value = Parenttgn_10.ToString()
                            ParentTgn.Cells(4).Value = Parenttgn_15.ToString()
                            ParentTgn.Cells(6).Value = Parenttgn_20.ToString()

                            Dim parentDR As DataRow = _sourceTable.Rows.Add(New Object() {"", ParentTgn.Cells(0).Value, "", "", AppSettings.DefaultDateFormat})
                            Dim parentDR2 As DataRow = _sourceTable.Rows.Add(New Object() {"", ParentTgn.Cells(0).Value, "", "", AppSettings.DefaultNumberFormat})
                            Dim parentDR3 As DataRow = _sourceTable.Rows.Add(New Object() {"", ParentTgn.Cells(0).Value, "", "", AppSettings.DefaultCurrencyFormat})
                            Dim d3() As DataRow = dt_SaveData.Select("ItemCode='" & SessionState.ToStr(ParentTgn.Cells(0).Value) & "'")
                            For i As Int32 = 0 To d3.Length - 1
                                d3(i).Delete()
                            Next
                            ' The deletions are committed before the three new rows are added, so
                            ' the item ends up with only these rows. Each new row holds the amount
                            ' in its fifth field and the format setting in its sixth.
                            dt_SaveData.AcceptChanges()
                            Dim saveDR As DataRow = dt_SaveData.Rows.Add(New Object() {"", ParentTgn.Cells(0).Value, "", "", Parenttgn_10, AppSettings.DefaultDateFormat})
                            Dim saveDR2 As DataRow = dt_SaveData.Rows.Add(New Object() {"", ParentTgn.Cells(0).Value, "", "", Parenttgn_15, AppSettings.DefaultNumberFormat})
                            Dim saveDR3 As DataRow = dt_SaveData.Rows.Add(New Object() {"", ParentTgn.Cells(0).Value, "", "", Parenttgn_20, AppSettings.DefaultCurrencyFormat})
                        Else
                            ' All three sums are zero here, so the node is cleared and its saved
                            ' rows are removed, as in the negative-sum branch.
                            ParentTgn.Cells(2).Value = ""
                            ParentTgn.Cells(4).Value = ""
                            ParentTgn.Cells(6).Value = ""

                            Dim parentDR As DataRow = _sourceTable.Rows.Add(New Object() {"", ParentTgn.Cells(0).Value, "", "", AppSettings.DefaultDateFormat})
                            Dim parentDR2 As DataRow = _sourceTable.Rows.Add(New Object() {"", ParentTgn.Cells(0).Value, "", "", AppSettings.DefaultNumberFormat})
                            Dim parentDR3 As DataRow = _sourceTable.Rows.Add(New Object() {"", ParentTgn.Cells(0).Value, "", "", AppSettings.DefaultCurrencyFormat})
                            Dim d3() As DataRow = dt_SaveData.Select("ItemCode='" & SessionState.ToStr(ParentTgn.Cells(0).Value) & "'")
                            For i As Int32 = 0 To d3.Length - 1
                                d3(i).Delete()
                            Next
                        End If
                    End If
                End If
                ' This repeats the lookup that succeeded at the start, so the upward pass below
                ' normally runs for the element.
                Dim tf_contain As Boolean = dt_taxonomy.Select("elementid='" & SessionState.ToStr(elementid) & "'").Length > 0
                If tf_contain Or AppSettings.ExportData.Tables("SubjectMoregroup").Select("" & SessionState.ToStr(olepz) & "' AND ELEMENTREPORTINGROLE='" & SessionState.ToStr(curDr) & "'").Length > 0 Then
                    Dim drParents() As DataRow = dt_taxonomy.Select("elementid='" & SessionState.ToStr(elementid) & "'")
                    For Each drParent As DataRow In drParents
                        ' For each matching row, the node of its ParentID is found. It is
                        ' refreshed with UpdateNodeTotals when the cell-1 test passes, and
                        ' AccumulateNodeTotals then recurses on that ParentID, one level per call.
                        Dim ParentTGN2 As AdvancedDataGridView.TreeGridNode = FindNodeByPath(CStr(drParent.Item("ParentID")))
                        If CStr(ParentTGN2.Cells(1).Value).ToUpper.Contains("") Then
                            UpdateNodeTotals(ParentTGN2)
                            AccumulateNodeTotals(CStr(drParent.Item("ParentID")))
                        Else
                            AccumulateNodeTotals(CStr(drParent.Item("ParentID")))
                        End If
                    Next
                    If Not olekm.ToUpper.Contains(UCase("")) Then
                        Dim drGroups() As DataRow = AppSettings.ExportData.Tables("SubjectMoregroup").Select("" & SessionState.ToStr(olepz) & "' AND ELEMENTREPORTINGROLE='" & SessionState.ToStr(curDr) & "'")
                        For Each drGroup As DataRow In drGroups
                            ' Group rows from SubjectMoregroup can name more elements through
                            ' LookupValue. Each non-zero id found is refreshed and recursed on
                            ' like a parent.
                            Dim amountId As Double = CDbl(LookupValue(CStr(drGroup.Item("")), CStr(drGroup.Item("elementreportingrole")), "", categoryid))
                            If amountId <> 0 Then
                                DTR = dt_taxonomy.Select("" & amountId)(0)
                                Dim ParentTGN3 As AdvancedDataGridView.TreeGridNode = FindNodeByPath(CStr(DTR.Item("elementid")))
                                If CStr(ParentTGN3.Cells(1).Value).ToUpper.Contains("") Then
                                    UpdateNodeTotals(ParentTGN3)
                                    AccumulateNodeTotals(CStr(DTR.Item("elementid")))
                                Else
                                    AccumulateNodeTotals(CStr(DTR.Item("elementid")))
                                End If
                            End If
                        Next
                    End If
                Else
                    ' Used only when the upward pass does not run. The grid parent of the
                    ' element's node is refreshed directly, with no recursion.
                    If CStr(ParentTgn.Cells(1).Value).ToUpper.Contains("") Then
                        UpdateNodeTotals(ParentTgn.Parent)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
