' Rolls a changed line's amounts up into its parent line in the tagging tree grid and keeps the
' saved-value table in step. ApplyTagging takes a member sequence number and finds the parent line
' in one of two ways: through the annual report detail table, or through the member-parent table
' when no detail row matches. It then recomputes the parent's two amounts as a weighted sum of all
' sibling nodes' grid cells, writes them to the parent node, replaces that parent's rows in
' dt_SaveData and logs it in _workTable. Next it calls itself with the parent's Tag(13) value, so
' one change climbs the hierarchy a level at a time. Every exception is swallowed, so a missing
' row or an unparsable cell silently skips a child or ends the climb.
Imports System.Data.OleDb
Imports unvell.ReoGrid
Imports unvell.ReoGrid.Data
Imports Newtonsoft.Json
Imports CefSharp
Imports CefSharp.WinForms
Imports Microsoft.Win32
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.Spreadsheet

Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' e is a seq_no in pbc_master_Members; when no row matches, nothing happens, and that is how
    ''' the upward recursion normally stops. The detail-table path rolls up grid cells 1 and 2,
    ''' while the member-parent path rolls up cells 21 and 22.
    ''' </summary>
    Private Sub ApplyTagging(e As Double)
        Dim tgc As String = ""
        Dim wtw As String = ""
        Dim RootNodeMasterCode As String = ""
        Dim wfc As String = ""
        Dim wtw1 As String = ""
        Dim wfc1 As String = ""
        Try
            If ModelDataSet.Tables("pbc_master_Members").Select("seq_no=" & e).Length > 0 Then
                Dim qtd As DataRow = ModelDataSet.Tables("pbc_master_Members").Select("seq_no=" & e)(0)
                Dim seq_no As String = CStr(qtd.Item("seq_no"))
                tgc = CStr(qtd.Item("children_diff_ver_no"))
                Dim pqh As String = Convert.ToString(qtd.Item("children_diff_only"))
                wtw = CStr(qtd.Item("children_master_code"))

                ' If dt_taxonomy has no row for e, the exception is ignored and RootNodeMasterCode
                ' stays empty, so the detail-table lookup below uses an empty tag code.
                Try
                    RootNodeMasterCode = CStr(dt_taxonomy.Select("seq_no = " & e)(0).Item("master_code"))
                Catch ex As Exception
                End Try

                ' The role code is the DefaultLabel of the root code plus a fixed suffix; the
                ' detail row matching both tag and role names the parent line to recompute.
                Dim role_master_code1 As String = DefaultLabel(RootNodeMasterCode) & "fsc_role_master"
                If ModelDataSet.Tables("n_annual_report_detail").Select("TAG_master_code='" & RootNodeMasterCode & "' and role_master_code='" & role_master_code1 & "'").Length > 0 Then
                    wfc1 = CStr(ModelDataSet.Tables("n_annual_report_detail").Select("TAG_master_code='" & RootNodeMasterCode & "' and role_master_code='" & role_master_code1 & "'")(0).Item("parent_line_master_code"))
                    Dim fscNode As AdvancedDataGridView.TreeGridNode = FindNodeByPath(wfc1)
                    Dim MonthSum As Double = 0
                    Dim MonthSum1 As Double = 0
                    Dim afw As Boolean = False
                    If fscNode IsNot Nothing Then
                        ' Every detail row under the same parent line contributes, not just the
                        ' one that changed, so the parent total is rebuilt from scratch each time.
                        Dim RowArray() As DataRow = ModelDataSet.Tables("n_annual_report_detail").Select("parent_line_master_code='" & wfc1 & "'")
                        For Each blc As DataRow In RowArray
                            Dim aic As AdvancedDataGridView.TreeGridNode = FindNodeByPath(CStr(blc.Item("master_code")))
                            If aic IsNot Nothing Then
                                Try
                                    ' Amount acts as a weight on each child's cell value. For
                                    ' example, children with Amount 1 and -1 and cell 1 values of
                                    ' 500 and 200 give MonthSum = 500 - 200 = 300. A blank or
                                    ' non-numeric cell throws here, so that child is skipped for
                                    ' both sums and for the flag below. If only cell 2 fails, its
                                    ' cell 1 amount is already added to MonthSum.
                                    MonthSum = MonthSum + CDbl(Convert.ToString(blc.Item("Amount"))) * CDbl(Convert.ToString(aic.Cells(1).Value))
                                    MonthSum1 = MonthSum1 + CDbl(Convert.ToString(blc.Item("Amount"))) * CDbl(Convert.ToString(aic.Cells(2).Value))
                                    ' afw keeps the parent populated even when both sums are zero,
                                    ' as long as a child has saved data or text in cell 8 or cell
                                    ' 12. A real zero total is then saved instead of blanked.
                                    If (dt_SaveData.Select("fsc_TAG_master='" & CStr(aic.Tag(0)) & "'").Length > 0) Or Trim(Convert.ToString(aic.Cells(8).Value)) <> "" Or Trim(Convert.ToString(aic.Cells(12).Value)) <> "" Then
                                        afw = True
                                    End If
                                Catch ex As Exception
                                End Try
                            End If
                        Next

                        ' Both sums zero with no flagged child means the parent has nothing to
                        ' show, so it is cleared instead of saved as 0.
                        If (MonthSum <> 0) Or (MonthSum1 <> 0) Or afw = True Then
                            fscNode.Cells(1).Value = MonthSum
                            fscNode.Cells(2).Value = MonthSum1
                            ' _workTable gets an Original and a Current row for the parent on
                            ' every pass, whether its values are written or cleared; existing
                            ' entries are not checked first.
                            Dim drFNParent_Category As DataRow = _workTable.Rows.Add("", fscNode.Tag(0), "", "", AppSettings.Original)
                            Dim drFNParent_Category1 As DataRow = _workTable.Rows.Add("", fscNode.Tag(0), "", "", AppSettings.Current)
                            Dim drs2() As DataRow
                            ' Old rows for this tag are deleted and committed before the two fresh
                            ' rows are added. The tag then holds exactly one Original and one
                            ' Current row.
                            drs2 = dt_SaveData.Select("fsc_TAG_master='" & CStr(fscNode.Tag(0)) & "'")
                            For Each blc As DataRow In drs2
                                blc.Delete()
                            Next
                            dt_SaveData.AcceptChanges()
                            Dim dr As DataRow = dt_SaveData.Rows.Add("", fscNode.Tag(0), "", "", MonthSum, AppSettings.Original)
                            Dim dr1 As DataRow = dt_SaveData.Rows.Add("", fscNode.Tag(0), "", "", MonthSum1, AppSettings.Current)
                        Else
                            ' In the cleared case the tag's rows are only deleted, leaving no
                            ' saved value for this parent.
                            fscNode.Cells(1).Value = ""
                            fscNode.Cells(2).Value = ""
                            Dim drFNParent_Category As DataRow = _workTable.Rows.Add("", fscNode.Tag(0), "", "", AppSettings.Original)
                            Dim drFNParent_Category1 As DataRow = _workTable.Rows.Add("", fscNode.Tag(0), "", "", AppSettings.Current)
                            Dim drs2() As DataRow
                            drs2 = dt_SaveData.Select("fsc_TAG_master='" & CStr(fscNode.Tag(0)) & "'")
                            For Each blc As DataRow In drs2
                                blc.Delete()
                            Next
                        End If
                        dt_SaveData.AcceptChanges()

                        Try
                            ' For lines whose Tag(14) text contains TOTAL, UpdateNodeTotals is
                            ' also run on the grid parent before climbing further.
                            If UCase(CStr(fscNode.Tag(14))).Contains("TOTAL") Then
                                UpdateNodeTotals(fscNode.Parent)
                                ' Both arms make the same call, so the climb continues with
                                ' Tag(13) whatever LookupTaxonomyField returns. A non-numeric
                                ' Tag(13) throws in CDbl and is caught, ending the climb there.
                                If LookupTaxonomyField(CStr(fscNode.Tag(13))) <> "" Then
                                    ApplyTagging(CDbl(fscNode.Tag(13)))
                                Else
                                    ApplyTagging(CDbl(fscNode.Tag(13)))
                                End If
                            Else
                                If LookupTaxonomyField(CStr(fscNode.Tag(13))) <> "" Then
                                    ApplyTagging(CDbl(fscNode.Tag(13)))
                                Else
                                    ApplyTagging(CDbl(fscNode.Tag(13)))
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    ' Fallback when no detail row exists: the parent relation comes from
                    ' pbc_master_member_parent, keyed by the version and child codes read from the
                    ' member row.
                    If ModelDataSet.Tables("pbc_master_member_parent").Select("parent_master_code='" & tgc & "' and children_master_code='" & wtw & "'").Length > 0 Then
                        Dim pqm As DataRow = ModelDataSet.Tables("pbc_master_member_parent").Select("parent_master_code='" & tgc & "' and children_master_code='" & wtw & "'")(0)
                        Dim tgc2 As String = CStr(pqm.Item("children_diff_ver_no"))
                        wfc = Convert.ToString(pqm.Item("children_diff_only"))
                        wtw1 = CStr(pqm.Item("children_master_code"))
                        wfc1 = CStr(pqm.Item("master_code"))

                        Dim aeq As Double = 0
                        Dim ajp As Double = 0
                        Dim afw As Boolean = False
                        ' Siblings here are the member-parent rows that share the parent's role
                        ' code and child code.
                        Dim tqc1() As DataRow = ModelDataSet.Tables("pbc_master_member_parent").Select("fsc_role_master_code='" & wfc & "' and children_master_code='" & wtw1 & "'")
                        For Each blc As DataRow In tqc1
                            ' LookupValue turns the row's version and child code into a seq_no;
                            ' zero means no member, and that row is skipped.
                            Dim Number As Double = CDbl(LookupValue(CStr(blc.Item("children_diff_ver_no")), CStr(blc.Item("children_master_code")), "", ""))
                            If Number <> 0 Then
                                ' If no member row has this seq_no, the (0) index throws. Only the
                                ' outer handler catches it, so the whole call ends without writing
                                ' anything.
                                Dim ykf As DataRow = ModelDataSet.Tables("pbc_master_Members").Select("seq_no=" & Number)(0)
                                tgc = CStr(ykf.Item("children_diff_ver_no"))
                                Dim tgh As String = Convert.ToString(ykf.Item("children_diff_only"))
                                wtw = CStr(ykf.Item("children_master_code"))
                                RootNodeMasterCode = CStr(ykf.Item("master_code"))
                                ' The master code just read from the member row is used with the
                                ' seq_no to locate the sibling's grid node.
                                Dim aic As AdvancedDataGridView.TreeGridNode = ResolveNode(CInt(Number), RootNodeMasterCode)
                                If aic IsNot Nothing Then
                                    Try
                                        ' Same weighted sum as the detail path, but over cells 21
                                        ' and 22; a failed parse skips the sibling in the same
                                        ' way.
                                        aeq = aeq + CDbl(Convert.ToString(blc.Item("Amount"))) * CDbl(Convert.ToString(aic.Cells(21).Value))
                                        ajp = ajp + CDbl(Convert.ToString(blc.Item("Amount"))) * CDbl(Convert.ToString(aic.Cells(22).Value))
                                        If (dt_SaveData.Select("fsc_TAG_master='" & CStr(aic.Tag(0)) & "'").Length > 0) Or Trim(Convert.ToString(aic.Cells(8).Value)) <> "" Or Trim(Convert.ToString(aic.Cells(12).Value)) <> "" Then
                                            afw = True
                                        End If
                                    Catch ex As Exception
                                    End Try
                                End If
                            End If
                        Next

                        ' The target is written only when the role code and child code differ,
                        ' ignoring case and spaces. When they are equal, the sums are computed but
                        ' not stored anywhere.
                        If UCase(Trim(wfc)) <> UCase(Trim(wtw1)) Then
                            Dim tqc3() As DataRow = ModelDataSet.Tables("pbc_master_Members").Select("parent_master_code='" & wfc & "' and child_master_code='" & wtw1 & "'")
                            For Each qtd1 As DataRow In tqc3
                                ' Each target row is mapped to a seq_no, and LookupValue's
                                ' one-argument form supplies its master code so ResolveNode can
                                ' find the grid node.
                                Dim Number1 As Double = CDbl(LookupValue(CStr(qtd1.Item("children_diff_ver_no")), CStr(qtd1.Item("children_master_code")), "", ""))
                                Dim MasterCode As String = CStr(LookupValue(CInt(Number1)))
                                Dim tgv11 As AdvancedDataGridView.TreeGridNode = ResolveNode(CInt(Number1), MasterCode)
                                If tgv11 IsNot Nothing Then
                                    ' Same keep-or-clear rule as the detail path, applied to cells
                                    ' 21 and 22.
                                    If (aeq <> 0) Or (ajp <> 0) Or afw = True Then
                                        tgv11.Cells(21).Value = aeq
                                        tgv11.Cells(22).Value = ajp
                                        Dim drFNParent_Category As DataRow = _workTable.Rows.Add("", tgv11.Tag(0), "", "", AppSettings.Original)
                                        Dim drFNParent_Category1 As DataRow = _workTable.Rows.Add("", tgv11.Tag(0), "", "", AppSettings.Current)
                                        Dim drs1() As DataRow
                                        drs1 = dt_SaveData.Select("fsc_TAG_master='" & CStr(tgv11.Tag(0)) & "'")
                                        For Each blc As DataRow In drs1
                                            blc.Delete()
                                        Next
                                        dt_SaveData.AcceptChanges()
                                        ' Val reads back the Doubles just stored in the cells, so
                                        ' the saved amounts equal aeq and ajp.
                                        Dim dr As DataRow = dt_SaveData.Rows.Add("", tgv11.Tag(0), "", "", Val(tgv11.Cells(21).Value), AppSettings.Original)
                                        Dim dr1 As DataRow = dt_SaveData.Rows.Add("", tgv11.Tag(0), "", "", Val(tgv11.Cells(22).Value), AppSettings.Current)
                                    Else
                                        tgv11.Cells(21).Value = ""
                                        tgv11.Cells(22).Value = ""
                                        Dim drFNParent_Category As DataRow = _workTable.Rows.Add("", tgv11.Tag(0), "", "", AppSettings.Original)
                                        Dim drFNParent_Category1 As DataRow = _workTable.Rows.Add("", tgv11.Tag(0), "", "", AppSettings.Current)
                                        Dim drs1() As DataRow
                                        drs1 = dt_SaveData.Select("fsc_TAG_master='" & CStr(tgv11.Tag(0)) & "'")
                                        For Each blc As DataRow In drs1
                                            blc.Delete()
                                        Next
                                    End If
                                    dt_SaveData.AcceptChanges()
                                    Try
                                        ' The climb goes on from each target node's Tag(13), just
                                        ' as on the detail path, so several targets can each start
                                        ' their own upward chain.
                                        If UCase(CStr(tgv11.Tag(14))).Contains("TOTAL") Then
                                            UpdateNodeTotals(tgv11.Parent)
                                            If LookupTaxonomyField(CStr(tgv11.Tag(13))) <> "" Then
                                                ApplyTagging(CDbl(tgv11.Tag(13)))
                                            Else
                                                ApplyTagging(CDbl(tgv11.Tag(13)))
                                            End If
                                        Else
                                            If LookupTaxonomyField(CStr(tgv11.Tag(13))) <> "" Then
                                                ApplyTagging(CDbl(tgv11.Tag(13)))
                                            Else
                                                ApplyTagging(CDbl(tgv11.Tag(13)))
                                            End If
                                        End If
                                    Catch ex As Exception
                                    End Try
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
