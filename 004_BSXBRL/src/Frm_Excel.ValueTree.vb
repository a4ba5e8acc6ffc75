' Builds the taxonomy tree grid and converts rounded values back to numbers for the Excel form.
' BuildTaxonomyTree walks a flat DataTable by parent_value_id, turning each child row into a grid
' node, then recursing under that node with the row's xbrl_elements_id as the next parent. For
' each node it styles the value cell from dt_ReportIDDefinition and dt_CheckDEINamespace, fills
' the value from frm_main.dt_Sql_Temp, and loads footnotes in the current language. It records
' each node's full index path in _fullPathTable and _expandedNodes, which the rest of the form
' shares. ParseRoundedValue turns a value string into a Double according to its kind and the
' form's LvlOfRounding.
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Linq
Imports DevExpress.Spreadsheet
Imports System.Drawing
Imports AdvancedDataGridView
Imports Newtonsoft.Json
Imports DevExpress.Utils
Imports DevExpress.Spreadsheet.Charts
Imports System.Drawing.Imaging
Imports App

Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

#Region "Function_For_taxonomy"

    ''' <summary>
    ''' Recursively adds the rows of data whose parent_value_id equals parent_id as children of node
    ''' e. Every row that survives the filter is processed the same way, and the row's own id
    ''' becomes the parent for the next level. The recursion stops at rows with no children. The i
    ''' argument is not read here; each nested call passes _rowCounter for it, and ExportValue for
    ''' ParentXBRL. This method also writes HasNotesValue back into the data table.
    ''' </summary>
    Private Sub BuildTaxonomyTree(ByVal e As AdvancedDataGridView.TreeGridNode, parent_id As Integer, data As DataTable, Optional i As Integer = 0, Optional ParentXBRL As String = "", Optional PercentNonNumerc As String = "")


        ' A quote in the formatted id would break this filter expression. The ids are assumed
        ' numeric.
        Dim drr() As DataRow = data.Select("parent_value_id = '" + CStr(parent_id) + "'")

        If drr.Length > 0 Then
            Dim dr() As DataRow = data.Select("parent_value_id = '" + CStr(parent_id) + "'")

            ' The rows are visited in the order Select returns them, so sibling nodes appear in
            ' that order.
            For ii As Integer = 0 To dr.Length - 1

                Dim drrr As DataRow = dr(ii)
                Try
                    ' It is set to True only for "dei_" elements outside the exception list. Later
                    ' steps use it to clear leaf values and to skip loading footnotes.
                    Dim bo_block As Boolean = 0
                    ' It matches names that contain "dei_" but none of the listed names. The
                    ' listed elements are always shown like ordinary elements.
                    If (Regex.IsMatch(cls_change_cod.cls_change_name(drrr("elementName")), "dei_") = True And Regex.IsMatch(cls_change_cod.cls_change_name(drrr("elementName")), "DocumentAndEntityInformation") = 0 And Regex.IsMatch(cls_change_cod.cls_change_name(drrr("elementName")), "AmendmentFlag") = 0 _
      And Regex.IsMatch(cls_change_cod.cls_change_name(drrr("elementName")), "EntityCommonStockSharesOutstanding") = 0 And Regex.IsMatch(cls_change_cod.cls_change_name(drrr("elementName")), "AmendmentDescription") = 0 And Regex.IsMatch(cls_change_cod.cls_change_name(drrr("elementName")), "EntityVoluntaryFilers") = 0 And Regex.IsMatch(cls_change_cod.cls_change_name(drrr("elementName")), "EntityFilerCategory") = 0) Then
                        bo_block = 1
                        ' A matching element with no row in dt_Sql_Temp is skipped entirely. No
                        ' node is created and its subtree is never visited.
                        If frm_main.dt_Sql_Temp.Select("xbrl_elements_id = '" + cls_change_cod.cls_change_str(drrr("xbrl_elements_id")) + "'").Length = 0 Then
                            Continue For
                        End If
                    End If

                    ' Nodes.Add appends the new node, so the last node in e.Nodes is always the
                    ' node just created.
                    e.Nodes.Add(drrr("Label_AR"))

                    Try
                        Dim Rel2 As AdvancedDataGridView.TreeGridNode = e.Nodes(e.Nodes.Count - 1)

                        ' User data for the current file is applied to the new node before
                        ' anything is read from its cells. The element name and tag values that
                        ' follow therefore reflect that data.
                        cls_user_data.userdata_to_grid(Rel2, clsFileName.cls_fileName())

                        ' The tag read from the node is stored back into the source row. Later
                        ' readers of data see the per-file notes flag.
                        drrr("HasNotesValue") = cls_user_data.usertag_from_grid(Rel2)
                        Dim ExportValue As String
                        ' The element name captured here is handed to the children as ParentXBRL.
                        ExportValue = Rel2.Cells(ColumnHeadersName.ColumnIndex_ElementName).Value

                        ' It looks up the mapping definition for this element in the current
                        ' report. When one exists, the definition chooses between DEI styling,
                        ' which takes DataType and ColumnPeriods from the definition, and review
                        ' styling, which takes ElementType and the customExists_ct flag.
                        Dim drReportIDDefinition() As DataRow = dt_ReportIDDefinition.Select("XBRLElementNameValuesid='" + cls_change_cod.cls_change_str(drrr("xbrl_elements_id")) + "' and ReportID=" + Frm_main.ReportID.ToString)
                        If drReportIDDefinition.Length > 0 Then
                            Dim drw As DataRow = drReportIDDefinition(0)
                            If cls_change_cod.cls_change_bol(cls_change_cod.cls_change_str(drw("MappingType")), "DEI_Mapping_No") = 0 Then
                                cls_Set_Cells_Style.Set_Cells_Style_for_DeiNamespace(Rel2.Cells(ColumnHeadersName.ColumnIndex_Value), cls_change_cod.cls_change_str(drw("DataType")), cls_change_cod.cls_change_str(drw("ColumnPeriods")))
                            Else
                                cls_Set_Cells_Style.Set_Cells_Style_for_T_reviewNamespace(Rel2.Cells(ColumnHeadersName.ColumnIndex_Value), cls_change_cod.cls_change_str(drrr("ElementType")), cls_change_cod.cls_change_bol(cls_change_cod.cls_change_str(drw("customExists_ct")), "1"))

                            End If


                        Else
                            ' With no definition, the cell gets review styling and the custom flag
                            ' is 0.
                            cls_Set_Cells_Style.Set_Cells_Style_for_T_reviewNamespace(Rel2.Cells(ColumnHeadersName.ColumnIndex_Value), cls_change_cod.cls_change_str(drrr("ElementType")), 0)

                        End If

                        ' This second pass restyles the cell when the displayed element name
                        ' matches a label_en in dt_CheckDEINamespace. Because it runs after the
                        ' first pass, its styling wins.
                        Dim elementName As String = cls_change_cod.cls_change_str(Rel2.Cells(ColumnHeadersName.ColumnIndex_ElementName).Value)
                        Dim drFind() = dt_CheckDEINamespace.Select("label_en = '" & elementName & "'")
                        If drFind.Length > 0 Then
                            Dim drAdd As DataRow = drFind(0)
                            ' The lookup first uses the matched DEI row's id with the current
                            ' ReportID. It then falls back to this row's own id with ReportID 1.
                            drReportIDDefinition = dt_ReportIDDefinition.Select("XBRLElementNameValuesid='" + cls_change_cod.cls_change_str(drAdd("xbrl_elements_id")) + "' and ReportID = " & ReportID.ToString)
                            If drReportIDDefinition.Length = 0 Then
                                drReportIDDefinition = dt_ReportIDDefinition.Select("XBRLElementNameValuesid='" + cls_change_cod.cls_change_str(drrr("xbrl_elements_id")) + "' and ReportID=1")
                            End If
                            If drReportIDDefinition.Length > 0 Then
                                Dim drw As DataRow = drReportIDDefinition(0)
                                If cls_change_cod.cls_change_bol(cls_change_cod.cls_change_str(drw("MappingType")), "DEI_Mapping_No") = 0 Then
                                    ' Unlike the first pass, DataType here comes from the tree
                                    ' row, not from the definition.
                                    cls_Set_Cells_Style.Set_Cells_Style_for_DeiNamespace(Rel2.Cells(ColumnHeadersName.ColumnIndex_Value), cls_change_cod.cls_change_str(drrr("DataType")), cls_change_cod.cls_change_str(drw("ColumnPeriods")))
                                Else
                                    cls_Set_Cells_Style.Set_Cells_Style_for_T_reviewNamespace(Rel2.Cells(ColumnHeadersName.ColumnIndex_Value), cls_change_cod.cls_change_str(drrr("ElementType")), cls_change_cod.cls_change_bol(cls_change_cod.cls_change_str(drw("customExists_ct")), "1"))

                                End If
                            Else

                                ' With no definition in either report, DEI styling is applied with
                                ' the period argument 9.
                                cls_Set_Cells_Style.Set_Cells_Style_for_DeiNamespace(Rel2.Cells(ColumnHeadersName.ColumnIndex_Value), cls_change_cod.cls_change_str(drrr("DataType")), 9)

                            End If

                        End If

                        ' Rows without an element id keep whatever value the user data left in the
                        ' cell.
                        If cls_change_cod.cls_change_str(drrr("xbrl_elements_id")) <> "" Then
                            Dim Xbrl_Elements_ID As String = cls_change_cod.cls_change_str(drrr("xbrl_elements_id"))


                            Dim drr_missing_Data_XBRL As DataRow() = frm_main.dt_Sql_Temp.Select("xbrl_elements_id ='" + drrr("xbrl_elements_id") + "' ")
                            Dim ValueToCell As String = ""
                            ' The cell is blanked first, so any earlier value is replaced. It then
                            ' holds either the first dt_Sql_Temp match's Value or an empty string.
                            Rel2.Cells(ColumnHeadersName.ColumnIndex_Value).Value = ValueToCell

                            If drr_missing_Data_XBRL.Length > 0 Then

                                Rel2.Cells(ColumnHeadersName.ColumnIndex_Value).Value = drr_missing_Data_XBRL(0)("Value")
                            Else
                                Rel2.Cells(ColumnHeadersName.ColumnIndex_Value).Value = ValueToCell

                            End If

                        End If
                        ' The recursion has to finish before the checks below, because they depend
                        ' on whether children were added.
                        BuildTaxonomyTree(Rel2, cls_change_cod.cls_change_int(drrr("xbrl_elements_id")), data, _rowCounter, ExportValue, PercentNonNumerc)
                        If Rel2.HasChildren Then
                            ' Parent nodes are post-processed over their finished subtree.
                            cls_Taxonomy_set_nill_value.delete_hasvalue_nodes_with_Nill_False_Non_numeric(Rel2)

                        Else
                            ' Leaf DEI elements have column 1 cleared.
                            If bo_block Then
                                cls_Taxonomy_set_nill_value.Clear_Cell_By_ColumnIndex(Rel2, 1)
                            End If
                        End If
                        ' The key is the grid's element id, converted to an integer and back to
                        ' text so the formatting is consistent. Only the first path seen for a key
                        ' is stored, so Add never meets an existing key.
                        If _fullPathTable.Item(cls_change_cod.cls_change_str(cls_change_cod.cls_change_int(Rel2.Cells(ColumnHeadersName.ColumnIndex_Xbrl_Elements_ID).Value))) Is Nothing Then
                            _fullPathTable.Add(cls_change_cod.cls_change_str(cls_change_cod.cls_change_int(Rel2.Cells(ColumnHeadersName.ColumnIndex_Xbrl_Elements_ID).Value)), tgv_Taxonomy.FullIndexPath(Rel2))
                        End If
                        ' This table is keyed on the row's id text, without the integer round
                        ' trip. It also keeps the first path seen.
                        If _expandedNodes.Item(cls_change_cod.cls_change_str(drrr("xbrl_elements_id"))) Is Nothing Then
                            _expandedNodes.Add(cls_change_cod.cls_change_str(drrr("xbrl_elements_id")), tgv_Taxonomy.FullIndexPath(Rel2))
                        End If

                        ' Columns 5 and 6 are always reset, so DEI elements end up with empty
                        ' footnote columns.
                        Rel2.Cells(5).Value = ""
                        Rel2.Cells(6).Value = ""
                        If bo_block = 0 Then

                            ' Column 5 concatenates, ordered by ID, the footnotes of the current
                            ' language whose ParentXBRLElementsID is this element.
                            Dim Dt_temp() As DataRow = ClassFDB.SelectQuery(AccountingSystem.Tables(TableName.dtTaxonomyML)).Select("ParentXBRLElementsID ='" + cls_change_cod.cls_change_str(drrr("xbrl_elements_id")) + "'and LanguangeID = " & AccountingSystem.LanguageCode, "ID")
                            For Each drNote As DataRow In Dt_temp
                                Rel2.Cells(5).Value = ClassFTr.Left_TR(Rel2.Cells(5).Value) + ClassFTr.Left_TR(drNote("Footnote"))
                            Next
                            ' Column 6 does the same for footnotes whose XBRLElementsID is this
                            ' element.
                            Dim Dt_temp1() As DataRow = ClassFDB.SelectQuery(AccountingSystem.Tables(TableName.dtTaxonomyML)).Select("XBRLElementsID ='" + cls_change_cod.cls_change_str(drrr("xbrl_elements_id")) + "'and LanguangeID = " & AccountingSystem.LanguageCode, "ID")

                            For Each drNote As DataRow In Dt_temp1
                                Rel2.Cells(6).Value = ClassFTr.Left_TR(Rel2.Cells(6).Value) + ClassFTr.Left_TR(drNote("Footnote"))
                            Next

                        End If
                    Catch ex As Exception
                        ' An error after the node exists leaves that node in the tree, partly
                        ' filled, and the loop moves on to the next row.
                        Dim i10 As Exception = ex
                    End Try
                Catch ex As Exception
                    ' An error before the node is added, such as in the name filter, skips only
                    ' that row.
                    Dim i11 As Exception = ex
                End Try
            Next
        End If


    End Sub

    ''' <summary>
    ''' Parses value as a Double. When the normalized kind contains either of two looked-up strings,
    ''' LvlOfRounding picks the unscaled or the scaled path. Otherwise LvlOfRounding alone picks it.
    ''' </summary>
    Private Function ParseRoundedValue(ByVal value As String, Optional ByVal kind As String = "") As Double
        ' Every branch assigns result, so the return value is always one of the computed forms.
        Dim result As Double
        If StringMatcher.Contains(TextNormalizer.Normalize(kind), ManifestDataHolder.GetString2(130834)) Or StringMatcher.Contains(TextNormalizer.Normalize(kind), ManifestDataHolder.GetString2(129799)) Then
            ' These two rounding levels parse the value without scaling.
            If LvlOfRounding = ManifestKeyHolder.GetInt(220908) Or LvlOfRounding = ManifestKeyHolder.GetInt(220912) Then
                ' With the marker string present, the result comes from a slice bounded by the
                ' marker's index. It is adjusted by a constant when both the whole number and the
                ' text from the marker on pass their thresholds.
                If StringMatcher.Contains(value, ManifestDataHolder.GetString2(3022)) Then
                    If NumberConverter.Format(value) >= ManifestKeyHolder.GetConstant(220916) Then
                        If NumberConverter.Format(StringSlicer.Substring(value, CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(220924) Then
                            result = NumberConverter.Format(SubstringExtractor.Slice(value, ManifestKeyHolder.GetInt(220932), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) + ManifestKeyHolder.GetConstant(220936)
                        Else
                            result = NumberConverter.Format(SubstringExtractor.Slice(value, ManifestKeyHolder.GetInt(220944), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022))))
                        End If
                    ElseIf NumberConverter.Format(StringSlicer.Substring(value, CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(220948) Then
                        result = NumberConverter.Format(SubstringExtractor.Slice(value, ManifestKeyHolder.GetInt(220956), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) - ManifestKeyHolder.GetConstant(220960)
                    Else
                        result = NumberConverter.Format(SubstringExtractor.Slice(value, ManifestKeyHolder.GetInt(220968), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022))))
                    End If
                Else
                    ' Without the marker, the text is converted directly.
                    result = NumberConverter.Format(value)
                End If
            Else
                ' Other rounding levels scale the number by a constant and turn it back into text
                ' before the marker tests. Every result on this path is divided by a constant
                ' afterwards.
                value = DoubleFormatter.ToText(NumberConverter.Format(value) * ManifestKeyHolder.GetConstant(220972))
                If StringMatcher.Contains(value, ManifestDataHolder.GetString2(3022)) Then
                    If NumberConverter.Format(value) >= ManifestKeyHolder.GetConstant(220980) Then
                        If NumberConverter.Format(StringSlicer.Substring(value, CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(220988) Then
                            ' The adjustment is applied before the division, so it acts in scaled
                            ' units.
                            result = (NumberConverter.Format(SubstringExtractor.Slice(value, ManifestKeyHolder.GetInt(220996), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) + ManifestKeyHolder.GetConstant(221000)) / ManifestKeyHolder.GetConstant(221008)
                        Else
                            result = NumberConverter.Format(SubstringExtractor.Slice(value, ManifestKeyHolder.GetInt(221016), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) / ManifestKeyHolder.GetConstant(221020)
                        End If
                    ElseIf NumberConverter.Format(StringSlicer.Substring(value, CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(221028) Then
                        result = (NumberConverter.Format(SubstringExtractor.Slice(value, ManifestKeyHolder.GetInt(221036), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) - ManifestKeyHolder.GetConstant(221040)) / ManifestKeyHolder.GetConstant(221048)
                    Else
                        result = NumberConverter.Format(SubstringExtractor.Slice(value, ManifestKeyHolder.GetInt(221056), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) / ManifestKeyHolder.GetConstant(221060)
                    End If
                Else
                    ' A scaled value without the marker is just divided back.
                    result = NumberConverter.Format(value) / ManifestKeyHolder.GetConstant(221068)
                End If
            End If
        ElseIf LvlOfRounding = ManifestKeyHolder.GetInt(221076) Or LvlOfRounding = ManifestKeyHolder.GetInt(221080) Then
            If StringMatcher.Contains(value, ManifestDataHolder.GetString2(3022)) Then
                If NumberConverter.Format(value) >= ManifestKeyHolder.GetConstant(221084) Then
                    If NumberConverter.Format(StringSlicer.Substring(value, CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(221092) Then
                        result = NumberConverter.Format(SubstringExtractor.Slice(value, ManifestKeyHolder.GetInt(221100), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) + ManifestKeyHolder.GetConstant(221104)
                    Else
                        result = NumberConverter.Format(SubstringExtractor.Slice(value, ManifestKeyHolder.GetInt(221112), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022))))
                    End If
                ElseIf NumberConverter.Format(StringSlicer.Substring(value, CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(221116) Then
                    result = NumberConverter.Format(SubstringExtractor.Slice(value, ManifestKeyHolder.GetInt(221124), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) - ManifestKeyHolder.GetConstant(221128)
                Else
                    result = NumberConverter.Format(SubstringExtractor.Slice(value, ManifestKeyHolder.GetInt(221136), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022))))
                End If
            Else
                result = NumberConverter.Format(value)
            End If
        Else
            ' For any other level the scale, test and divide path applies, with its own constants.
            value = DoubleFormatter.ToText(NumberConverter.Format(value) * ManifestKeyHolder.GetConstant(221140))
            If StringMatcher.Contains(value, ManifestDataHolder.GetString2(3022)) Then
                If NumberConverter.Format(value) >= ManifestKeyHolder.GetConstant(221148) Then
                    If NumberConverter.Format(StringSlicer.Substring(value, CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(221156) Then
                        ' Here too the adjustment is made in scaled units before the division.
                        result = (NumberConverter.Format(SubstringExtractor.Slice(value, ManifestKeyHolder.GetInt(221164), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) + ManifestKeyHolder.GetConstant(221168)) / ManifestKeyHolder.GetConstant(221176)
                    Else
                        result = NumberConverter.Format(SubstringExtractor.Slice(value, ManifestKeyHolder.GetInt(221184), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) / ManifestKeyHolder.GetConstant(221188)
                    End If
                ElseIf NumberConverter.Format(StringSlicer.Substring(value, CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(221196) Then
                    result = (NumberConverter.Format(SubstringExtractor.Slice(value, ManifestKeyHolder.GetInt(221204), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) - ManifestKeyHolder.GetConstant(221208)) / ManifestKeyHolder.GetConstant(221216)
                Else
                    result = NumberConverter.Format(SubstringExtractor.Slice(value, ManifestKeyHolder.GetInt(221224), CharIndexFinder.IndexOf(value, ManifestDataHolder.GetString2(3022)))) / ManifestKeyHolder.GetConstant(221228)
                End If
            Else
                ' Without the marker, the scaled number is divided back directly.
                result = NumberConverter.Format(value) / ManifestKeyHolder.GetConstant(221236)
            End If
        End If
        Return result
    End Function
#End Region
End Class
