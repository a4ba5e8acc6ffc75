' Builds one level of the taxonomy tree grid and recurses into deeper levels. Each taxonomy row
' that matches an IndexPath prefix and passes the visibility filters becomes a grid node. The
' node's cells are filled, and it is marked complete, or incomplete with a remark and an asterisk,
' from the verified-data tables. When NatureOfReport starts with "Revised", the status comes from
' RevisedData and dt_VerifiedDataFV instead of dtVerifiedData. The method reads and updates form
' state: _currentKey, _rowCounter, DtCreateLink (built lazily), and the CodeIndexPaths and
' NodeIndexPaths maps, which record the first node placed for each element id.
Partial Public Class frm_GenerateXml2017
    Inherits Form

    ''' <summary>
    ''' p_Node receives the new nodes. p_abstract picks the selection prefix for the first call;
    ''' recursive calls leave it empty, so deeper levels select by the parent row's IndexPath.
    ''' strScreenId is only passed on to the recursive calls.
    ''' </summary>
    Private Sub AddTaxonomyNodes(ByVal p_dr As DataRow, ByVal p_Node As AdvancedDataGridView.TreeGridNode, ByVal dt_Taxonomy As DataTable, Optional ByVal p_abstract As String = "", Optional ByVal strScreenId As Integer = 0)

        ' A failure in the selection ends this whole level and is shown; the loop below
        ' catches a failing row on its own.
        Try

            Dim list_tableParent As DataRow()
            If p_abstract = "" Then
                ' This is a prefix match, so every row whose IndexPath starts with this text, other
                ' than p_dr itself, is a candidate, taken in SrNumber order.
                list_tableParent = General_Class.selectDataRows(dt_Taxonomy, "  tb_Taxonomy.IndexPath like '" & p_dr("IndexPath") & "%' and tb_Taxonomy.IndexPath <> '" & SessionState.ToText(p_dr("IndexPath")) & "'", "SrNumber")
            Else
                ' With an abstract prefix, the rows are matched against that text instead of
                ' p_dr's IndexPath, and p_dr is not excluded. The result is again ordered by
                ' SrNumber.
                list_tableParent = General_Class.selectDataRows(dt_Taxonomy, " tb_Taxonomy.IndexPath like '" & p_abstract & "%'", "SrNumber")
            End If

            ' Nodes are appended in the SrNumber order of the selection, so that order becomes the
            ' display order under p_Node.
            For Each row As DataRow In list_tableParent
                ' The node is added before its cells are filled. If a later step throws, the node
                ' stays in the tree with whatever it had so far, and the loop moves on to the next
                ' row.
                Try
                    Dim is_Open As Boolean
                    Dim nn As AdvancedDataGridView.TreeGridNode

                    ' The flags are compared as the text "True"/"False", while IsDocumentTypeField
                    ' is used as a Boolean. A document-type field is shown even if it is abstract,
                    ' under an abstract parent, or hidden.
                    If (row("High_IsAbstract") <> "True" And row("IsAbstract") = "False" And row("IsHiddenTaxonomy") = "False") Or row("IsDocumentTypeField") Then
                        If p_abstract = "" Then
                            Try

                                ' At child levels, a non-Revised report keeps a row only if
                                ' PublishedStatus equals glb_Context, "-", High_ElementID (e.g.
                                ' "C1" and "X" give "C1-X") or the element is in ColumnIndexList.
                                ' If this test throws, the empty catch lets the row through.
                                If Not (Mid(NatureOfReport, 1, 7) = "Revised" Or row("PublishedStatus") = glb_Context & "-" & row("High_ElementID") Or ColumnIndexList.Contains(row("ElementId"))) Then
                                    Continue For
                                End If
                            Catch ex As Exception
                            End Try

                        Else

                            ' On the first call only ColumnIndexList is checked, and it is checked
                            ' without a local catch. A failure here drops the row through the
                            ' outer per-row catch.
                            If Not (Mid(NatureOfReport, 1, 7) = "Revised" Or (ColumnIndexList.Contains(row("ElementId")))) Then
                                Continue For
                            End If

                        End If
                        ' Add("") appends an empty node, and the next line fetches it as the last
                        ' child, so nn is always the node just created.
                        p_Node.Nodes.Add("")
                        nn = p_Node.Nodes(p_Node.Nodes.Count - 1)

                        ' For concepts whose related prefix is "in-bse-fin", the id gets
                        ' "in-bse-fin_" in front unless it already contains an underscore (Like
                        ' "*_*"). For example "Revenue" becomes "in-bse-fin_Revenue" before the
                        ' alias, namespace and prefix conversions run.
                        Dim [structure] As String = row("ElementID")
                        If str_EntityPrefix(row("High_RelatedConceptID")) = "in-bse-fin" Then
                            ' _currentKey changes only for "in-bse-fin" concepts. Other rows pass
                            ' on the key left by the last such row to FillTaxonomyRowData.
                            _currentKey = row("High_RelatedConceptID")
                            [structure] = Get_PrefixedString(ChangeNameSpaceOfBse(str_AccountAlisName(IIf(row("ElementID") Like "*_*", row("ElementID"), "in-bse-fin" & "_" & row("ElementID")))))
                        End If
                        nn.Cells(0).Value = [structure]

                        _rowCounter += 1

                        AxisTaxonomyNode(0, nn)

                        FillTaxonomyRowData(row("ElementId") & "", nn, "", _currentKey)

                        Dim structure1 As String = row("ElementID")
                        If str_EntityPrefix(row("High_RelatedConceptID")) = "in-bse-fin" Then
                            structure1 = Get_PrefixedString(ChangeNameSpaceOfBse(str_AccountAlisName(IIf(row("ElementID") Like "*_*", row("ElementID"), "in-bse-fin" & "_" & row("ElementID")))))
                        End If
                        nn.Cells(colElementName.Index).Value = structure1
                        ' Concatenating with "" turns a null field into an empty string. The label
                        ' cell holds the trimmed name and the grid-element cell the untrimmed one.
                        Dim Element_Name As String = row("ElementName") & ""
                        nn.Cells(colElementLabelName.Index).Value = Element_Name.Trim()
                        nn.Cells(colGridElementName.Index).Value = row("ElementName") & ""


                        nn.Cells(colDataType.Index).Value = row("DataType") & ""
                        nn.Cells(colApplicableElementId.Index).Value = row("ElementId") & ""
                        nn.Cells(colElementDisplaySequence.Index).Value = row("SrNumber")
                        ' The element id is kept both in the Tag and in colApplicableElementId.
                        ' The index maps further down key on the column value after CDec, so it
                        ' must convert to a number there.
                        nn.Tag = row("ElementId") & ""
                        If row("IsCustomTaxonomyElement") = "True" Then
                            AxisMakeRowBold(nn)
                        End If


                        ' Element_ID is read back from the cell, so it is the same text as
                        ' ElementId & "". It drives the remark, the mandatory lookups and the two
                        ' reporting-period date checks below.
                        Dim Element_ID As String = nn.Cells(colApplicableElementId.Index).Value

                        Dim elementRemark As String = CommonFill.FillRemarks(Element_ID, conTaxonomy)
                        SetComment(elementRemark, nn.Cells(colElementLabelName.Index))

                        Dim is_Load As Boolean = False
                        ' The link table is created once, on the first row that needs it, and
                        ' reused by every later row and recursion level.
                        If DtCreateLink Is Nothing Then
                            createlink()
                        End If
                        Dim Company_ID As String = str_CompanyID
                        Dim File_No As String = Context


                        ' This is the global default link: CompanyID 0 with FileNo "0". The query
                        ' is deferred and only runs when Count is read below.
                        Dim DtCreateLink01 = From order In DtCreateLink
                                             Where order.Field(Of String)("CompanyID") = 0 And order.Field(Of String)("FileNo") = "0"
                                             Select order

                        If Not Mid(NatureOfReport, 1, 7) = "Revised" Then


                            ' A company id of 0 always uses the global default link.
                            If str_CompanyID = 0 Then

                                Company_ID = 0
                                File_No = "0"
                            Else


                                ' These are a company-wide link (FileNo "0") and a link specific
                                ' to the current Context file for the same company.
                                Dim DtCreateLink005 = From order In DtCreateLink
                                                      Where order.Field(Of String)("CompanyID") = str_CompanyID And order.Field(Of String)("FileNo") = "0"
                                                      Select order

                                Dim DtCreateLink006 = From order In DtCreateLink
                                                      Where order.Field(Of String)("CompanyID") = str_CompanyID And order.Field(Of String)("FileNo") = Context
                                                      Select order


                                ' The precedence is company-wide, then company plus Context, then
                                ' the global default, and otherwise the company with file "0". For
                                ' example, company 5 with no company-wide row but a (5, Context)
                                ' row gives Company_ID 5 and File_No Context.
                                If DtCreateLink005.Count <> 0 Then
                                    Company_ID = str_CompanyID
                                    File_No = "0"
                                Else
                                    If DtCreateLink006.Count <> 0 Then
                                        Company_ID = str_CompanyID
                                        File_No = Context
                                    Else
                                        If DtCreateLink01.Count <> 0 Then
                                            Company_ID = 0
                                            File_No = "0"
                                        Else
                                            Company_ID = str_CompanyID
                                            File_No = "0"
                                        End If
                                    End If
                                End If
                                ' File_No is replaced here by the link cell's Tag, or "0" when the
                                ' Tag is empty. From this point the choice above only decides
                                ' Company_ID.
                                File_No = If(nn.Cells(colCreateLink.Index).Tag <> Nothing, nn.Cells(colCreateLink.Index).Tag, "0")
                                ' This finds the create-link grid row whose file number, read with
                                ' CInt, equals File_No. When there is none, the first grid row is
                                ' used and File_No drops back to "0", which needs grdCreateLink to
                                ' have at least one row.
                                Dim result03 = (From orderRow As DataGridViewRow In grdCreateLink.Rows.Cast(Of DataGridViewRow)()
                                            Where CInt(orderRow.Cells(colColFileNoXBRL.Index).Value) = File_No).FirstOrDefault()

                                If result03 Is Nothing Then
                                    result03 = grdCreateLink.Rows.Item(0)
                                    File_No = "0"
                                End If

                            End If


                        Else

                            ' A Revised report takes the file number straight from the link cell's
                            ' Tag, with "0" when it is empty. is_Load is set only when a matching
                            ' create-link row exists.
                            File_No = If(nn.Cells(colCreateLink.Index).Tag <> Nothing, nn.Cells(colCreateLink.Index).Tag, "0")

                            Dim result03 = (From orderRow As DataGridViewRow In grdCreateLink.Rows.Cast(Of DataGridViewRow)()
                                         Where CInt(orderRow.Cells(colColFileNoXBRL.Index).Value) = File_No).FirstOrDefault()

                            If Not result03 Is Nothing Then
                                is_Load = True
                            End If

                            Company_ID = str_CompanyID



                        End If


                        ' NatureOfReport1 is the NatureOfReport text used as the match value in
                        ' every Like pattern and lookup below.
                        Dim NatureOfReport1 As String = NatureOfReport


                        If Not Mid(NatureOfReport, 1, 7) = "Revised" Then
                            ' Requirement rows are sorted by ActualResult descending, so dr(0) is
                            ' the one whose result sorts highest. The later code treats that first
                            ' row as the requirement to test against.
                            Dim dr As DataRow() = General_Class.selectDataRows(dtVerifiedData, " TaxonomyTag='ValuesAndDisclosuresRequirements'", "ActualResult DESC")


                            ' With no requirement rows at all, every element is shown as complete
                            ' and without a remark.
                            If dr.Count = 0 Then
                                SetIncome(nn, row)

                                ColorCell(nn)
                                nn.Cells(colIsIncompleteCheckBox.Index).Value = "False"
                            Else


                                If row("IsAbstract") = "False" Then
                                    If (row("IsDocumentTypeField")) Then
                                        ' The NatureOfReport element is complete only when the top
                                        ' requirement's ActualResult contains the current nature
                                        ' text. For example "Audited" matches "Annual|Audited".
                                        If row("ElementID") = "in-bse-fin_NatureOfReport" Then
                                            If dr(0)("ActualResult") Like "*" & NatureOfReport1.ToString & "*" Then
                                                SetIncome(nn, row)
                                                ColorCell(nn)
                                                nn.Cells(colIsIncompleteCheckBox.Index).Value = "False"
                                            Else

                                                ' Otherwise the income cells are cleared through
                                                ' DeleteIncome and the row is flagged incomplete.
                                                DeleteIncome(nn)

                                                nn.Cells(colIsIncompleteCheckBox.Index).Value = "True"
                                                ' If no requirement row exists for the higher-level
                                                ' concept, only the "Remark :" prefix is shown
                                                ' below.
                                                Dim EnableLabelRemark = General_Class.selectDataRows(dtVerifiedData, " High_ConceptName='" & row("High_ElementID") & "' and TaxonomyTag='ValuesAndDisclosuresRequirements'", "").FirstOrDefault()

                                                Dim str_lblRemarkText As String = "<font color='red'>Remark :</font>"

                                                ' Each of the eight listed BasicRule values adds the
                                                ' same sentence. Any other value, like a missing
                                                ' row, leaves only the red "Remark :" prefix.
                                                If Not EnableLabelRemark Is Nothing Then
                                                Select Case EnableLabelRemark("BasicRule")
                                                    Case enuBasicRule.DoesNotExist
                                                        str_lblRemarkText &= "This is mandatory requirement"
                                                    Case enuBasicRule.MustExists
                                                        str_lblRemarkText &= "This is mandatory requirement"
                                                    Case enuBasicRule.MustExistInOtherPeriod
                                                        str_lblRemarkText &= "This is mandatory requirement"
                                                    Case enuBasicRule.ValueMustExist
                                                        str_lblRemarkText &= "This is mandatory requirement"
                                                    Case enuBasicRule.Text
                                                        str_lblRemarkText &= "This is mandatory requirement"
                                                    Case enuBasicRule.ValueCanBeChanged
                                                        str_lblRemarkText &= "This is mandatory requirement"
                                                    Case enuBasicRule.AttributeValueMustExist
                                                        str_lblRemarkText &= "This is mandatory requirement"
                                                    Case enuBasicRule.ShouldExist
                                                        str_lblRemarkText &= "This is mandatory requirement"
                                                End Select
                                                End If
                                                Dim is_MandatoryElement As Integer = 0


                                                SetComment(str_lblRemarkText, nn.Cells(colElementLabelName.Index))
                                                ' The two reporting-period date elements always
                                                ' count as mandatory. Any other element is mandatory
                                                ' when its MandatoryNonMandatoryTags row has an
                                                ' ActualResult starting with "Mandatory".
                                                If Element_ID = "in-cor_DateOfStartOfReportingPeriod" Or Element_ID = "in-cor_DateOfEndOfReportingPeriod" Then
                                                    is_MandatoryElement = 1

                                                Else
                                                    ' A scoped report matches the mandatory row by
                                                    ' ParentID against dtActualResultContextID.
                                                    ' Otherwise it matches by the nature text appearing
                                                    ' in ActualResult.
                                                    Dim drMandatory = General_Class.selectDataRows(dtVerifiedData, " High_ConceptName='" & Element_ID & "' and TaxonomyTag='MandatoryNonMandatoryTags' " & IIf(IsScoped, " and ParentID='" & dtActualResultContextID & "'", " and Actualresult like '*" & NatureOfReport1.ToString & "*'"), "").FirstOrDefault()
                                                    If Not drMandatory Is Nothing Then
                                                        If drMandatory.IsNull("ActualResult") = False Then
                                                            If drMandatory("ActualResult") Like "Mandatory*" Then
                                                                is_MandatoryElement = 1

                                                            End If

                                                        End If
                                                    End If
                                                End If
                                                ' The asterisk colour tells mandatory (red) from
                                                ' optional (blue) incomplete elements.
                                                If is_MandatoryElement = 1 Then
                                                    AxisMarkRedAsterisk(nn)



                                                Else

                                                    AxisMarkBlueAsterisk(nn)
                                                End If

                                            End If
                                        Else
                                            ' Document-type fields other than NatureOfReport are
                                            ' always treated as complete.
                                            SetIncome(nn, row)
                                            ColorCell(nn)
                                            nn.Cells(colIsIncompleteCheckBox.Index).Value = "False"
                                        End If
                                    Else


                                        If Mid(NatureOfReport, 1, 7) = "Revised" Then
                                            dr(0) = General_Class.selectDataRows(dt_VerifiedData_03, " actualResult <> '' and ElementID='" & row("ElementID") & "' and ContextID like '*" & Context & "*' ", "ActualResult").FirstOrDefault()
                                        Else
                                            ' For ordinary elements, the value is the first
                                            ' verified row for this element whose ContextID
                                            ' contains Context. It is written into dr(0), and a
                                            ' missing value leaves Nothing there.
                                            dr(0) = General_Class.selectDataRows(dtVerifiedData, " ElementID='" & row("ElementID") & "' and ContextID like '*" & Context & "*'", "ActualResult").FirstOrDefault()
                                        End If

                                        ' When no value is found, the cells are still set up and
                                        ' the checkbox is "False". The element still gets a remark
                                        ' from show_IncompleteRemark and a red or blue asterisk.
                                        If dr(0) Is Nothing Then
                                            SetIncome(nn, row)
                                            nn.Cells(colIsIncompleteCheckBox.Index).Value = "False"

                                            Dim ShowRemarks As String = show_IncompleteRemark(Element_ID, NatureOfReport, NatureOfReport1, IsScoped, dt_VerifiedData)

                                            Dim str_lblRemarkText As String = ShowRemarks
                                            SetComment(str_lblRemarkText, nn.Cells(colElementLabelName.Index))

                                            Dim is_MandatoryElement As Integer = 0

                                            If Element_ID = "in-cor_DateOfStartOfReportingPeriod" Or Element_ID = "in-cor_DateOfEndOfReportingPeriod" Then
                                                is_MandatoryElement = 1

                                            Else
                                                Dim drMandatory = General_Class.selectDataRows(dtVerifiedData, " High_ConceptName='" & Element_ID & "' and TaxonomyTag='MandatoryNonMandatoryTags' " & IIf(IsScoped, " and ParentID='" & dtActualResultContextID & "'", " and Actualresult like '*" & NatureOfReport1.ToString & "*'"), "").FirstOrDefault()
                                                If Not drMandatory Is Nothing Then
                                                    If drMandatory.IsNull("ActualResult") = False Then
                                                        If drMandatory("ActualResult") Like "Mandatory*" Then
                                                            is_MandatoryElement = 1

                                                        End If

                                                    End If
                                                End If
                                            End If
                                            If is_MandatoryElement = 1 Then
                                                AxisMarkRedAsterisk(nn)



                                            Else

                                                AxisMarkBlueAsterisk(nn)
                                            End If
                                        Else
                                            ' When a value is found, the row is complete and any
                                            ' remark set earlier for this cell is removed.
                                            SetIncome(nn, row)
                                            ColorCell(nn)
                                            nn.Cells(colIsIncompleteCheckBox.Index).Value = "False"
                                            ClearComment(nn.Cells(colElementLabelName.Index))
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' A Revised report looks up the element's result for the nature and
                            ' File_No from RevisedData.
                            Dim ActualResult As String = RevisedData(Element_ID, NatureOfReport1, File_No)


                            ' The requirement row matches when Context contains "nature|file". For
                            ' example "Revised Annual" and File_No "3" match a Context containing
                            ' "Revised Annual|3".
                            Dim dRow As DataRow = General_Class.selectDataRows(dt_VerifiedDataFV, "element = 'in-bse-fin:ValuesAndDisclosuresRequirements' and Context like '*" & NatureOfReport1.ToString & "|" & File_No.ToString & "*'", "").FirstOrDefault()


                            ' A missing result becomes "", which falls into the final Else branch
                            ' when a requirement row exists.
                            ActualResult = If(ActualResult Is Nothing, "", ActualResult)

                            ' Without a requirement row, the remark comes from dt_VerifiedData_03
                            ' with scoping off. The mandatory lookup below still follows IsScoped
                            ' against dtVerifiedData.
                            If dRow Is Nothing Then
                                Dim ShowRemarks As String = show_IncompleteRemark(Element_ID, NatureOfReport, NatureOfReport1, False, dt_VerifiedData_03)

                                Dim str_lblRemarkText As String = ShowRemarks

                                Dim is_MandatoryElement As Integer = 0

                                If Element_ID = "in-cor_DateOfStartOfReportingPeriod" Or Element_ID = "in-cor_DateOfEndOfReportingPeriod" Then
                                    is_MandatoryElement = 1

                                Else
                                    Dim drMand = General_Class.selectDataRows(dtVerifiedData, " High_ConceptName='" & Element_ID & "' and TaxonomyTag='MandatoryNonMandatoryTags' " & IIf(IsScoped, " and ParentID='" & dtActualResultContextID & "'", " and Actualresult like '*" & NatureOfReport1.ToString & "*'"), "").FirstOrDefault()

                                    If Not drMand Is Nothing AndAlso drMand.IsNull("ActualResult") = False Then
                                        If drMand("ActualResult") Like "Mandatory*" Then
                                            is_MandatoryElement = 1

                                        End If

                                    End If
                                End If


                                SetComment(str_lblRemarkText, nn.Cells(colElementLabelName.Index))
                                If is_MandatoryElement = 1 Then
                                    AxisMarkRedAsterisk(nn)
                                Else

                                    AxisMarkBlueAsterisk(nn)
                                End If
                            ElseIf ActualResult = "Null" Then
                                ' A "Null" result also attaches a calendar control, and the
                                ' incomplete checkbox is left as it was.
                                SetIncome(nn, row)
                                SetCalendarControl(nn)
                                ColorCell(nn)
                            ElseIf ActualResult = "Nil" Then
                                SetIncome(nn, row)
                                ColorCell(nn)
                                nn.Cells(colIsIncompleteCheckBox.Index).Value = "False"
                            ElseIf ActualResult = "Numeric" Then
                                SetIncome(nn, row)
                                ColorCell(nn)
                                nn.Cells(colIsIncompleteCheckBox.Index).Value = "False"
                            Else
                                SetIncome(nn, row)
                                ColorCell(nn)
                                nn.Cells(colIsIncompleteCheckBox.Index).Value = "False"
                            End If
                        End If
                    Else
                        ' Rows that fail the visibility filter get no node and no recursion
                        ' through them.
                        Continue For
                    End If

                    ' The recursion passes an empty abstract, so the child level selects rows
                    ' under this row's IndexPath. Children are therefore added before this node is
                    ' registered.
                    AddTaxonomyNodes(row, nn, dt_Taxonomy, , strScreenId)

                    ' A node that got children is recoloured with ColorCell(nn, False). It is then
                    ' recorded by numeric element id in CodeIndexPaths, with its index under its
                    ' parent, and in NodeIndexPaths, with its full tree path. An existing entry is
                    ' left alone, so the first node placed for an id wins.
                    If nn.HasChildren = True Then
                        ColorCell(nn, False)
                        If Not CodeIndexPaths.Item(CDec(nn.Cells(colApplicableElementId.Index).Value)) Is Nothing Then
                        Else
                            CodeIndexPaths.Add(CDec(nn.Cells(colApplicableElementId.Index).Value), nn.Index)
                        End If

                        If Not NodeIndexPaths.Item(CDec(nn.Cells(colApplicableElementId.Index).Value)) Is Nothing Then
                        Else
                            NodeIndexPaths.Add(CDec(nn.Cells(colApplicableElementId.Index).Value), CStr(tgv_Taxonomy.FullIndexPath(nn)))
                        End If
                    Else
                        If is_Open = True Then
                            Dim rmv As Boolean = p_Node.Nodes.Remove(nn)
                        Else
                            ' Leaf nodes are recorded in both maps the same way as parents, but
                            ' keep the colour set while they were filled.
                            If Not CodeIndexPaths.Item(CDec(nn.Cells(colApplicableElementId.Index).Value)) Is Nothing Then
                            Else
                                CodeIndexPaths.Add(CDec(nn.Cells(colApplicableElementId.Index).Value), nn.Index)
                            End If

                            If Not NodeIndexPaths.Item(CDec(nn.Cells(colApplicableElementId.Index).Value)) Is Nothing Then
                            Else
                                NodeIndexPaths.Add(CDec(nn.Cells(colApplicableElementId.Index).Value), CStr(tgv_Taxonomy.FullIndexPath(nn)))
                            End If
                        End If

                    End If
                Catch ex As Exception
                End Try

            Next
        Catch ex As Exception
            ' An error in selecting this level's rows is shown to the user, and no nodes are added
            ' for this level.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

End Class
