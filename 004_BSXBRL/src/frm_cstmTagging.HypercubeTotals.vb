' Recomputes the rolled-up debit and credit totals held in tree-grid columns 7 and 8 after the
' taxonomy row tagged e changes, then pushes the change upward by recursing. A first pass totals
' the HC nodes listed for each matching List_Member element, and a second pass totals the member
' nodes grouped under the row's axis and entity into a hypercube node. Both passes share
' dt_taxonomy, ModelDataSet, dt_SaveData, _workTable and the grid reached through FindNodeByPath.
' They write a node's totals, or blanks, and rebuild its dt_SaveData child rows keyed by
' ParentTag. Option Compare Text makes the `<>` string tests below ignore case.
Option Compare Text

Imports AdvancedDataGridView
Imports App

Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form

    Private Sub RefreshTaxonomyRow(e As String)
        Try
            ' Select(...)(0) throws when no taxonomy row has this Tag_ID; the outer Catch then
            ' ends the method with nothing changed. Its ELR_ID, Entity_ID, Linkbase_ID, DocFile_ID
            ' and Axis_ID scope the second pass.
            Dim dr_Axis As DataRow = dt_taxonomy.Select("Tag_ID='" & e & "'")(0)
            Dim ELR_ID As String = CStr(dr_Axis("ELR_ID"))
            Dim Entity_ID As String = CStr(dr_Axis("Entity_ID"))
            Dim Linkbase_ID As String = CStr(dr_Axis("Linkbase_ID"))
            Dim DocFile_ID As String = CStr(dr_Axis("DocFile_ID"))
            Dim Axis_ID As String = CStr(dr_Axis("Axis_ID"))
            ' ss is built from the tag's default label and goes into the List_Member filter on the
            ' next lines.
            Dim ss As String = DefaultLabel(e) & ManifestDataHolder.GetString2(359735)
            Dim m_data As DataTable = ModelDataSet.Tables("List_Member")
            For Each r_data As DataRow In m_data.Select("Tag_ID='" & e & ManifestDataHolder.GetString2(359748) & ss & "'")
                Dim hc_element As String = CStr(r_data("element"))
                Dim concepts As TreeGridNode = FindNodeByPath(CStr(r_data("element")))
                ' Both totals start at zero for each element, so a node whose HC rows are all
                ' skipped ends with 0 and 0.
                Dim Total_Debit_Credit_Concept_Order As Double = 0
                Dim Total_Credit_Debit_Concept_Order As Double = 0
                If concepts IsNot Nothing Then
                    Dim flg_ismemberbound As Boolean = False
                    ' Every List_Member row sharing this element names one HC path; each one found
                    ' in the grid contributes to the totals.
                    For Each drH_dc As DataRow In ModelDataSet.Tables("List_Member").Select("element='" & hc_element & "'")
                        Dim hc_element_sC As String = CStr(drH_dc("HC"))
                        Dim concepts_hc_element_snewsC As TreeGridNode = FindNodeByPath(hc_element_sC)
                        If concepts_hc_element_snewsC IsNot Nothing Then
                            Try
                                'Bug Id : 36069 'Bug Id : Value in credit to debit if sign is negative
                                If CDbl(drH_dc("order")) = 1 Then
                                    Total_Debit_Credit_Concept_Order += Val(concepts_hc_element_snewsC.Cells(7).Value)
                                    Total_Credit_Debit_Concept_Order += Val(concepts_hc_element_snewsC.Cells(8).Value)
                                ElseIf CDbl(drH_dc("order")) = 2 Then
                                    Total_Debit_Credit_Concept_Order -= Val(concepts_hc_element_snewsC.Cells(7).Value)
                                    Total_Credit_Debit_Concept_Order -= Val(concepts_hc_element_snewsC.Cells(8).Value)
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                        ' This check is outside the Try, so an HC node still marks the element as
                        ' member-bound even when its order failed to convert. A node counts as
                        ' bound if dt_SaveData has a row for its tag or if column 9 or 10 is
                        ' non-empty.
                        If concepts_hc_element_snewsC IsNot Nothing AndAlso (dt_SaveData.Select(ManifestDataHolder.GetString2(13509) & CStr(concepts_hc_element_snewsC.Tag(0)) & "'").Length > 0 Or CStr(concepts_hc_element_snewsC.Cells(9).Value) <> "" Or CStr(concepts_hc_element_snewsC.Cells(10).Value) <> "") Then
                            flg_ismemberbound = True
                        End If
                    Next

                    ' Totals are written when either is zero or any HC node is bound; otherwise
                    ' the cells are blanked. With 70/30 and no bound node the cells become blank,
                    ' while 0/30 is written.
                    If Total_Debit_Credit_Concept_Order = 0 Or Total_Credit_Debit_Concept_Order = 0 Or flg_ismemberbound Then
                        concepts.Cells(7).Value = Total_Debit_Credit_Concept_Order
                        concepts.Cells(8).Value = Total_Credit_Debit_Concept_Order
                        ' Both branches queue a date-format row and a number-format row for the
                        ' node in _workTable.
                        _workTable.Rows.Add(New Object() {"", concepts.Tag(0), "", "", AppSettings.DefaultDateFormat})
                        _workTable.Rows.Add(New Object() {"", concepts.Tag(0), "", "", AppSettings.DefaultNumberFormat})
                        ' Existing children of this node are deleted first, and AcceptChanges then
                        ' removes them, so each refresh leaves exactly the two rows added next.
                        For Each oAdd As DataRow In dt_SaveData.Select("ParentTag='" & CStr(concepts.Tag(0)) & "'")
                            oAdd.Delete()
                        Next
                        dt_SaveData.AcceptChanges()
                        'Adding new row in Save data table to add children for provide opne close axis to tag axis memeber which will be confidential information.
                        dt_SaveData.Rows.Add(New Object() {"", concepts.Tag(0), "", "", Total_Debit_Credit_Concept_Order, AppSettings.DefaultDateFormat})
                        dt_SaveData.Rows.Add(New Object() {"", concepts.Tag(0), "", "", Total_Credit_Debit_Concept_Order, AppSettings.DefaultNumberFormat})
                    Else
                        ' Blanked nodes only lose their dt_SaveData children; no replacement rows
                        ' are added.
                        concepts.Cells(7).Value = ""
                        concepts.Cells(8).Value = ""
                        _workTable.Rows.Add(New Object() {"", concepts.Tag(0), "", "", AppSettings.DefaultDateFormat})
                        _workTable.Rows.Add(New Object() {"", concepts.Tag(0), "", "", AppSettings.DefaultNumberFormat})
                        For Each oAdd As DataRow In dt_SaveData.Select("ParentTag='" & CStr(concepts.Tag(0)) & "'")
                            oAdd.Delete()
                        Next
                    End If
                    ' This commits the deletions made in the Else branch.
                    dt_SaveData.AcceptChanges()
                    Try
                        ' Tags containing the fetched substring first refresh their parent's
                        ' totals through UpdateNodeTotals. Each branch then recurses on the node's
                        ' own tag whatever LookupTaxonomyField returns, so totals ripple up to
                        ' elements whose HC lists include this node. Failures inside the recursion
                        ' are swallowed here, and the loop continues.
                        If CStr(concepts.Tag(0)).Contains(ManifestDataHolder.GetString2(158472)) Then
                            UpdateNodeTotals(concepts.Parent)
                            If LookupTaxonomyField(CStr(concepts.Tag(0))) <> "" Then
                                RefreshTaxonomyRow(CStr(concepts.Tag(0)))
                            Else
                                RefreshTaxonomyRow(CStr(concepts.Tag(0)))
                            End If
                        Else
                            If LookupTaxonomyField(CStr(concepts.Tag(0))) <> "" Then
                                RefreshTaxonomyRow(CStr(concepts.Tag(0)))
                            Else
                                RefreshTaxonomyRow(CStr(concepts.Tag(0)))
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Next
            ' The second pass takes rows of this table matching the starting row's Axis_ID and
            ' Entity_ID. Each row's key then selects a group of member rows on the next lines.
            For Each r_data As DataRow In ModelDataSet.Tables(ManifestDataHolder.GetString2(82950)).Select(ManifestDataHolder.GetString2(28307) & Axis_ID & ManifestDataHolder.GetString2(359791) & Entity_ID & "'")
                Dim cnt As Integer = CInt(r_data(ManifestDataHolder.GetString2(128536)))
                Dim All_dblval_Debit As Double = 0
                Dim All_dblval_Credit As Double = 0
                Dim flg_ismemberbound As Boolean = False
                For Each r_Row As DataRow In ModelDataSet.Tables(ManifestDataHolder.GetString2(82950)).Select(ManifestDataHolder.GetString2(26021) & r_data(ManifestDataHolder.GetString2(128536)))
                    Dim hem As String = CStr(r_Row("Axis_ID"))
                    ' Each member's Axis_ID is resolved to a dt_taxonomy row in the same DocFile
                    ' and Linkbase, and that row's HC column gives the member's grid path. Members
                    ' with no such row are skipped.
                    If dt_taxonomy.Select(ManifestDataHolder.GetString2(28307) & hem & ManifestDataHolder.GetString2(28143) & DocFile_ID & ManifestDataHolder.GetString2(359900) & Linkbase_ID & "'").Length > 0 Then
                        Dim concepts As TreeGridNode = FindNodeByPath(CStr(dt_taxonomy.Select(ManifestDataHolder.GetString2(28307) & hem & ManifestDataHolder.GetString2(28143) & DocFile_ID & ManifestDataHolder.GetString2(359900) & Linkbase_ID & "'")(0)("HC")))
                        If concepts IsNot Nothing Then
                            Try
                                'Bug Id : 36069 'Bug Id : Value in credit to debit if sign is negative
                                If CDbl(r_Row("order")) = 1 Then
                                    All_dblval_Debit += Val(concepts.Cells(7).Value)
                                    All_dblval_Credit += Val(concepts.Cells(8).Value)
                                ElseIf CDbl(r_Row("order")) = 2 Then
                                    All_dblval_Debit -= Val(concepts.Cells(7).Value)
                                    All_dblval_Credit -= Val(concepts.Cells(8).Value)
                                End If
                                ' Unlike the first pass, this bound check sits inside the Try, so
                                ' a member whose order fails to convert never sets the flag.
                                If dt_SaveData.Select(ManifestDataHolder.GetString2(13509) & CStr(concepts.Tag(0)) & "'").Length > 0 Or CStr(concepts.Cells(9).Value) <> "" Or CStr(concepts.Cells(10).Value) <> "" Then
                                    flg_ismemberbound = True
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                Next
                ' Tag_Id and memberEntity come from the first row matching the group key; if none
                ' matches, (0) throws and the outer Catch ends the whole method.
                Dim Tag_Id As String = CStr(ModelDataSet.Tables(ManifestDataHolder.GetString2(82950)).Select(ManifestDataHolder.GetString2(46450) & r_data(ManifestDataHolder.GetString2(128536)))(0)(ManifestDataHolder.GetString2(359927)))
                Dim memberEntity As String = CStr(ModelDataSet.Tables(ManifestDataHolder.GetString2(82950)).Select(ManifestDataHolder.GetString2(46450) & r_data(ManifestDataHolder.GetString2(128536)))(0)("Entity_ID"))
                ' Only when the mapping table has a row for this tag and entity is Tag_Id replaced
                ' and a hypercube node updated; otherwise the group's totals are dropped.
                If ModelDataSet.Tables(ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(28307) & Tag_Id & ManifestDataHolder.GetString2(27805) & memberEntity & "'").Length > 0 Then
                    Tag_Id = CStr(ModelDataSet.Tables(ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(28307) & Tag_Id & ManifestDataHolder.GetString2(27805) & memberEntity & "'")(0)(ManifestDataHolder.GetString2(21130)))
                    If dt_taxonomy.Select("ParentTag='" & Tag_Id & ManifestDataHolder.GetString2(28143) & DocFile_ID & ManifestDataHolder.GetString2(359900) & Linkbase_ID & "'").Length > 0 Then
                        ' The hypercube node is the HC path of the first taxonomy row whose
                        ' ParentTag is the mapped tag in the same DocFile and Linkbase.
                        Dim HypercubeConcepts As TreeGridNode = FindNodeByPath(CStr(dt_taxonomy.Select("ParentTag='" & Tag_Id & ManifestDataHolder.GetString2(28143) & DocFile_ID & ManifestDataHolder.GetString2(359900) & Linkbase_ID & "'")(0)("HC")))
                        If HypercubeConcepts IsNot Nothing Then
                            ' Same write-or-blank rule as the first pass, applied to the group
                            ' totals.
                            If All_dblval_Debit = 0 Or All_dblval_Credit = 0 Or flg_ismemberbound Then
                                HypercubeConcepts.Cells(7).Value = All_dblval_Debit
                                HypercubeConcepts.Cells(8).Value = All_dblval_Credit
                                _workTable.Rows.Add(New Object() {"", HypercubeConcepts.Tag(0), "", "", AppSettings.DefaultDateFormat})
                                _workTable.Rows.Add(New Object() {"", HypercubeConcepts.Tag(0), "", "", AppSettings.DefaultNumberFormat})
                                For Each oAdd As DataRow In dt_SaveData.Select("ParentTag='" & CStr(HypercubeConcepts.Tag(0)) & "'")
                                    oAdd.Delete()
                                Next
                                dt_SaveData.AcceptChanges()
                                'Adding new row in Save data table to add children for provide opne close axis to tag axis memeber which will be confidential information.
                                dt_SaveData.Rows.Add(New Object() {"", HypercubeConcepts.Tag(0), "", "", All_dblval_Debit, AppSettings.DefaultDateFormat})
                                dt_SaveData.Rows.Add(New Object() {"", HypercubeConcepts.Tag(0), "", "", All_dblval_Credit, AppSettings.DefaultNumberFormat})
                                dt_SaveData.AcceptChanges()
                            Else
                                HypercubeConcepts.Cells(7).Value = ""
                                HypercubeConcepts.Cells(8).Value = ""
                                _workTable.Rows.Add(New Object() {"", HypercubeConcepts.Tag(0), "", "", AppSettings.DefaultDateFormat})
                                _workTable.Rows.Add(New Object() {"", HypercubeConcepts.Tag(0), "", "", AppSettings.DefaultNumberFormat})
                                ' No AcceptChanges follows these deletions, so the rows stay in
                                ' Deleted state until the next AcceptChanges call.
                                For Each oAdd As DataRow In dt_SaveData.Select("ParentTag='" & CStr(HypercubeConcepts.Tag(0)) & "'")
                                    oAdd.Delete()
                                Next
                            End If
                            Try
                                ' As in the first pass, the hypercube node's tag is refreshed
                                ' recursively, with UpdateNodeTotals run on its parent first when
                                ' the tag contains the fetched substring.
                                If CStr(HypercubeConcepts.Tag(0)).Contains(ManifestDataHolder.GetString2(158472)) Then
                                    UpdateNodeTotals(HypercubeConcepts.Parent)
                                    If LookupTaxonomyField(CStr(HypercubeConcepts.Tag(0))) <> "" Then
                                        RefreshTaxonomyRow(CStr(HypercubeConcepts.Tag(0)))
                                    Else
                                        RefreshTaxonomyRow(CStr(HypercubeConcepts.Tag(0)))
                                    End If
                                Else
                                    If LookupTaxonomyField(CStr(HypercubeConcepts.Tag(0))) <> "" Then
                                        RefreshTaxonomyRow(CStr(HypercubeConcepts.Tag(0)))
                                    Else
                                        RefreshTaxonomyRow(CStr(HypercubeConcepts.Tag(0)))
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

End Class
