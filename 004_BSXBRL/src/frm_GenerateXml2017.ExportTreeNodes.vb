' Builds the export tree grid from a hierarchical DataTable. It walks the table recursively,
' adding one grid node per child row and filling that node's label, data type, element name and
' period cells from the tables in AppSettings.ExportData. Each node is also appended to
' dt_taxonomy with a sequence number from the form-level _rowCounter and its parent's number, so
' the flat table mirrors the tree. Node paths and lookup keys are registered per member id in
' NodeIndexPaths and CodeIndexPaths. The shared _rowCounter and _currentKey change as rows are
' processed, so results depend on the depth-first order in which nodes are populated.
Imports AdvancedDataGridView
Imports App

Partial Public Class frm_GenerateXml2017
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the children of OLR under node V and then recurses into each new node; myQ is the
    ''' dt_taxonomy number of the parent row, and the default of 0 marks top-level rows.
    ''' </summary>
    Private Sub PopulateTreeNodes(ByVal OLR As DataRow, ByVal V As TreeGridNode, ByVal dt As DataTable, Optional ByVal myRow As String = "", Optional ByVal myQ As Integer = 0)

        Try
            Dim dr_SetMemberIdll() As DataRow
            ' The recursive call always passes an empty myRow, so only the outer caller can use
            ' the parent_tgv_row filter; tgv_id is concatenated unquoted into the filter, so it
            ' must be numeric for Select to parse it, otherwise the outer Catch ends the call
            ' silently.
            If myRow = "" Then

                dr_SetMemberIdll = dt.Select("[tgv_row]=" & OLR("tgv_id"), "tgv_Order")

            Else
                dr_SetMemberIdll = dt.Select("[parent_tgv_row]='" & myRow & "' and tgv_id=" & OLR("tgv_id"), "tgv_Order")
            End If


            For Each dr_SetMemberIdl As DataRow In dr_SetMemberIdll

                Try
                    Dim removeEmptyNodes As Boolean = False

                    ' In VB, And binds tighter than Or, so a row is skipped if any one of four
                    ' pairs holds, for example a hidden member while not saving, or an AOC-4
                    ' report whose ColumnIndexList contains the member name.
                    If UCase(SessionState.Clean(dr_SetMemberIdl("tgv_member_name"))).Contains("HIDDEN") And _isSaving = False Or UCase(NatureOfReport) = UCase("AOC-4") And ColumnIndexList.Contains(CStr(dr_SetMemberIdl("tgv_member_name"))) Or WebCombo1.Value = 3 And dr_SetMemberIdl("tgv_member_name") = "IsNormalRowForFootnoteReference" Or UCase(CStr(dr_SetMemberIdl("tgv_member_name"))) = UCase("XBRL Creator") Then
                        Continue For
                    End If


                    ' The empty node is added first and then taken back as the last child, so
                    ' gNode is always the node just appended under V.
                    V.Nodes.Add("")
                    Dim gNode As TreeGridNode = V.Nodes(V.Nodes.Count - 1)
                    Dim updatedLRM As String = CStr(dr_SetMemberIdl("tgv_member_name"))



                    ' A fixed member row also sets the form-level _currentKey, which stays in
                    ' effect for later siblings and descendants until another fixed member
                    ' replaces it; the label keeps only the text after " set_".
                    If UCase(Trim(SessionState.Clean(dr_SetMemberIdl("indent_text")))) = "Fixed Member" Then
                        _currentKey = CStr(dr_SetMemberIdl("tgv_unit"))
                        updatedLRM = Trim(Mid(updatedLRM, InStr(updatedLRM, " set_") + 6))
                    End If

                    gNode.Cells(CELL_LABEL_ROLE).Value = updatedLRM

                    ' Tag is a positional list whose index 0 is the member id; later steps and the
                    ' dictionaries below read Tag(0) as the node key.
                    gNode.Tag = New ArrayList
                    gNode.Tag.Add(dr_SetMemberIdl("tgv_id"))

                    Dim myels As String = CStr(dr_SetMemberIdl("tgv_member_code"))
                    Try

                        gNode.Cells(CELL_LABEL_ROLE).Value = updatedLRM
                        gNode.Cells(CELL_DATA_TYPE_ROLE).Value = UCase(Trim(CStr(dr_SetMemberIdl("tgv_unit"))))

                        ' Both branches append nine more entries in the same order (type marker,
                        ' value 1, value 2, member code, info 1, info 2, raw type, value 3, value
                        ' 4), so every index means the same thing whether or not an element row is
                        ' found; without one, the element values are 0.
                        If AppSettings.ExportData.Tables("ElementTable").Select("TAXONOMY_ELEMENT_ID='" & SessionState.ToStr(myels) & "'").Length > 0 Then
                            Dim dritem1 As DataRow = AppSettings.ExportData.Tables("ElementTable").Select("TAXONOMY_ELEMENT_ID='" & SessionState.ToStr(myels) & "'")(0)

                            If UCase(Trim(SessionState.Clean(dr_SetMemberIdl("TypeColumn")))) = "TYPE1" Then
                                gNode.Tag.Add("T1")
                            ElseIf UCase(Trim(SessionState.Clean(dr_SetMemberIdl("TypeColumn")))) = "TYPE2" Then
                                gNode.Tag.Add("T2")
                            Else
                                gNode.Tag.Add(dr_SetMemberIdl("TypeColumn"))
                            End If

                            gNode.Tag.Add(Val(SessionState.Clean(dritem1("ValueColumn1"))))
                            gNode.Tag.Add(Val(SessionState.Clean(dritem1("ValueColumn2"))))
                            gNode.Tag.Add(myels)
                            gNode.Tag.Add(SessionState.Clean(dr_SetMemberIdl("InfoColumn1")))
                            gNode.Tag.Add(SessionState.Clean(dr_SetMemberIdl("InfoColumn2")))
                            gNode.Tag.Add(SessionState.Clean(dr_SetMemberIdl("TypeColumn")))
                            gNode.Tag.Add(Val(SessionState.Clean(dritem1("ValueColumn3"))))
                            gNode.Tag.Add(Val(SessionState.Clean(dr_SetMemberIdl("ValueColumn4"))))

                            If Trim(SessionState.Clean(dritem1("tgv_unit"))) <> "" Then
                                gNode.Cells(CELL_DATA_TYPE_ROLE).Value = Trim(SessionState.Clean(dritem1("tgv_unit")))
                            Else
                                ' The data type from the element row wins when it is non-blank;
                                ' otherwise the row's own uppercased unit is kept, with the five
                                ' tokens removed.
                                gNode.Cells(CELL_DATA_TYPE_ROLE).Value = Replace(Replace(Replace(Replace(Replace(Trim(SessionState.Clean(gNode.Cells(CELL_DATA_TYPE_ROLE).Value)), "Token1", ""), "Token2", ""), "Token3", ""), "Token4", ""), "Token5", "")
                            End If

                        Else

                            If UCase(Trim(SessionState.Clean(dr_SetMemberIdl("TypeColumn")))) = "TYPE1" Then
                                gNode.Tag.Add("T1")
                            ElseIf UCase(Trim(SessionState.Clean(dr_SetMemberIdl("TypeColumn")))) = "TYPE2" Then
                                gNode.Tag.Add("T2")
                            Else
                                gNode.Tag.Add(dr_SetMemberIdl("TypeColumn"))
                            End If

                            gNode.Tag.Add(0)
                            gNode.Tag.Add(0)
                            gNode.Tag.Add(myels)
                            gNode.Tag.Add(dr_SetMemberIdl("InfoColumn1"))
                            gNode.Tag.Add(dr_SetMemberIdl("InfoColumn2"))
                            gNode.Tag.Add(dr_SetMemberIdl("TypeColumn"))
                            gNode.Tag.Add(0)
                            gNode.Tag.Add(Val(SessionState.Clean(dr_SetMemberIdl("ValueColumn4"))))

                            gNode.Cells(CELL_DATA_TYPE_ROLE).Value = Replace(Replace(Replace(Replace(Replace(Trim(SessionState.Clean(gNode.Cells(CELL_DATA_TYPE_ROLE).Value)), "Token1", ""), "Token2", ""), "Token3", ""), "Token4", ""), "Token5", "")
                        End If

                        ' Runs only after the Tag is complete; an exception anywhere in this block
                        ' skips it without stopping the rest of the row.
                        FillNodeValue(gNode)

                    Catch ex As Exception
                    End Try

                    Dim myTaxonomy_Type As Decimal = 0
                    Try
                        gNode.Cells(CELL_ACCOUNTING_POLICY_FOOTER_ROLE1).Value = ""
                        gNode.Cells(CELL_DISCLOSURE_IN_TEXT_BLOCK_ROLE1).Value = ""

                        ' The element name is filled only if FillNodeValue left it blank. A
                        ' display text is used only when exactly one amount row matches the label,
                        ' the current key and the date period; zero or duplicate matches fall back
                        ' to the label.
                        If SessionState.Clean(gNode.Cells(CELL_ELEMENT_NAME_ROLE).Value) = "" Then
                            If AppSettings.ExportData.Tables("AmountTable").Select("KeyColumn='" & SessionState.ToStr(updatedLRM) & "' and UnitColumn='" & SessionState.ToStr(_currentKey) & "' and PeriodColumn=" & AppSettings.DefaultDateFormat).Length = 1 Then
                                Dim drAmount As DataRow = AppSettings.ExportData.Tables("AmountTable").Select("KeyColumn='" & SessionState.ToStr(updatedLRM) & "' and UnitColumn='" & SessionState.ToStr(_currentKey) & "' and PeriodColumn=" & AppSettings.DefaultDateFormat)(0)

                                If SessionState.Clean(drAmount("DisplayColumn")) <> "" Then
                                    gNode.Cells(CELL_ELEMENT_NAME_ROLE).Value = SessionState.Clean(drAmount("DisplayColumn"))
                                Else
                                    gNode.Cells(CELL_ELEMENT_NAME_ROLE).Value = updatedLRM
                                End If
                            Else
                                gNode.Cells(CELL_ELEMENT_NAME_ROLE).Value = updatedLRM
                            End If
                        End If

                        If UCase(Trim(SessionState.Clean(dr_SetMemberIdl("StyleColumn")))).Contains("Style1") = False And UCase(Trim(SessionState.Clean(dr_SetMemberIdl("StyleColumn")))).Contains("Style2") = False And UCase(Trim(SessionState.Clean(dr_SetMemberIdl("StyleColumn")))).Contains("Style3") = False Then
                            gNode.DefaultCellStyle.ForeColor = Color.Black
                        Else
                            gNode.DefaultCellStyle.ForeColor = Color.Blue
                        End If

                        Try
                            gNode.Cells(CELL_PERIOD_ROLE1).Value = ""

                            ' Each period cell is first cleared, then set from the first matching
                            ' ValueTable text; any match marks the row as having data through
                            ' myTaxonomy_Type.
                            If AppSettings.ExportData.Tables("ValueTable").Select("KeyColumn='" & SessionState.ToStr(gNode.Tag(0)) & "' and PeriodColumn=" & AppSettings.DefaultDateFormat).Length > 0 Then
                                Dim drValue1 As DataRow = AppSettings.ExportData.Tables("ValueTable").Select("KeyColumn='" & SessionState.ToStr(gNode.Tag(0)) & "' and PeriodColumn=" & AppSettings.DefaultDateFormat)(0)
                                gNode.Cells(CELL_PERIOD_ROLE1).Value = Trim(SessionState.Clean(drValue1("TextColumn")))
                                myTaxonomy_Type = 1
                            End If
                        Catch ex As Exception
                        End Try

                        Try
                            gNode.Cells(CELL_PERIOD_ROLE2).Value = ""

                            If AppSettings.ExportData.Tables("ValueTable").Select("KeyColumn='" & SessionState.ToStr(gNode.Tag(0)) & "' and PeriodColumn=" & AppSettings.DefaultNumberFormat).Length > 0 Then
                                Dim drValue2 As DataRow = AppSettings.ExportData.Tables("ValueTable").Select("KeyColumn='" & SessionState.ToStr(gNode.Tag(0)) & "' and PeriodColumn=" & AppSettings.DefaultNumberFormat)(0)
                                gNode.Cells(CELL_PERIOD_ROLE2).Value = Trim(SessionState.Clean(drValue2("TextColumn")))
                                myTaxonomy_Type = 1
                            End If
                        Catch ex As Exception
                        End Try

                        ' Amounts are added to the text already in the cell using Val. For
                        ' example, text "12" plus amounts 5 and 3 gives 20, while non-numeric text
                        ' counts as 0 and is replaced by the sum.
                        For Each drSum As DataRow In AppSettings.ExportData.Tables("AmountTable").Select("KeyColumn='" & SessionState.ToStr(gNode.Tag(0)) & "' and PeriodColumn=" & AppSettings.DefaultDateFormat)
                            gNode.Cells(CELL_PERIOD_ROLE1).Value = Val(gNode.Cells(CELL_PERIOD_ROLE1).Value) + Val(drSum("AmountColumn"))
                            myTaxonomy_Type = 1
                        Next

                        For Each drSum As DataRow In AppSettings.ExportData.Tables("AmountTable").Select("KeyColumn='" & SessionState.ToStr(gNode.Tag(0)) & "' and PeriodColumn=" & AppSettings.DefaultNumberFormat)
                            gNode.Cells(CELL_PERIOD_ROLE2).Value = Val(gNode.Cells(CELL_PERIOD_ROLE2).Value) + Val(drSum("AmountColumn"))
                            myTaxonomy_Type = 1
                        Next

                    Catch ex As Exception
                    End Try

                    ' The counter is shared across the whole recursion, so numbers follow
                    ' depth-first order; for example, a parent gets 1, its first child 2 and
                    ' grandchild 3, and the parent's next child 4.
                    _rowCounter += 1
                    ' Passing myQ as the parent's number, and V's label as the parent's label,
                    ' links each flat row to its tree parent.
                    dt_taxonomy.Rows.Add(_rowCounter, Val(dr_SetMemberIdl("tgv_id")), myQ, Val(dr_SetMemberIdl("ParentColumn")), dr_SetMemberIdl("tgv_member_name"), V.Cells(CELL_LABEL_ROLE).Value, dr_SetMemberIdl("CodeColumn"), gNode.Tag(0), dr_SetMemberIdl("ExtraColumn1"), dr_SetMemberIdl("ExtraColumn2"), dr_SetMemberIdl("ExtraColumn3"), myTaxonomy_Type, dr_SetMemberIdl("tgv_unit"), 0, Val(SessionState.Clean(dr_SetMemberIdl("ValueColumn2"))), Val(SessionState.Clean(dr_SetMemberIdl("ValueColumn1"))))


                    ' Recursing with this row's own number makes it the parent reference for every
                    ' child row that is recorded.
                    PopulateTreeNodes(dr_SetMemberIdl, gNode, dt, "", _rowCounter)

                    ' Nodes that have children are always shown in black.
                    If gNode.HasChildren Then

                        gNode.DefaultCellStyle.ForeColor = Color.Black

                        ' Only the first node seen for a member id keeps its path and key, so a
                        ' duplicate id later in the tree does not overwrite them.
                        If NodeIndexPaths(CStr(gNode.Tag(0))) Is Nothing Then NodeIndexPaths.Add(CStr(gNode.Tag(0)), tgv_Taxonomy.FullIndexPath(gNode))
                        If CodeIndexPaths(CStr(gNode.Tag(0))) Is Nothing Then CodeIndexPaths.Add(CStr(gNode.Tag(0)), LookupKey)

                    ElseIf removeEmptyNodes Then
                        V.Nodes.Remove(gNode)

                    Else

                        ' Leaf nodes are registered the same way as parents; the only difference
                        ' in the other branch is the colour reset.
                        If NodeIndexPaths(CStr(gNode.Tag(0))) Is Nothing Then NodeIndexPaths.Add(CStr(gNode.Tag(0)), tgv_Taxonomy.FullIndexPath(gNode))
                        If CodeIndexPaths(CStr(gNode.Tag(0))) Is Nothing Then CodeIndexPaths.Add(CStr(gNode.Tag(0)), LookupKey)

                    End If

                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try

    End Sub
End Class
