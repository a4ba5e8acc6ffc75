' Builds the taxonomy tree grid recursively from a line-item hierarchy table, adding one node per
' row whose PARENTLINEITEMID matches the given parent and filling that node's TaxonomyNodeBundle
' tag from the ACCOUNTCALCULATION and source tables in _dataSet. Each new node is also registered
' in _indexByPath and _fieldMap by its calculation tag and gets a row in _taggingTable. Its own
' children are then added by a recursive call with the row's LINEITEMID. _rowCounter is shared
' across the whole recursion, so SRNO values run in pre-order: a node is numbered before any of
' its descendants.
Imports System.Text
Imports AdvancedDataGridView

Partial Public Class Frm_CstmTaggingWord
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' dtHierarchy must have PARENTLINEITEMID, LINEITEMID, COCCALTAG and LINEITEMNAME columns among
    ''' others. The optional category arguments are handed down unchanged, except that
    ''' parentCategory receives the current _rowCounter.
    ''' </summary>
    Private Sub AddTaggingNodes(parentNode As TreeGridNode, parentLineItemID As Integer, dtHierarchy As DataTable, Optional parentCategory As Integer = 0, Optional parentCategoryName As String = "", Optional parentLineItemCategory As String = "")
        ' When no row has this parent, nothing is added and the recursion stops here.
        If dtHierarchy.Select("PARENTLINEITEMID=" & CStr(parentLineItemID)).Length > 0 Then
            For Each rLineItems As DataRow In dtHierarchy.Select("PARENTLINEITEMID=" & CStr(parentLineItemID))
                Try
                    Dim IsExcludeCal As Boolean = False
                    ' Totals, abstracts, titles, (non) contributory markers and text blocks are
                    ' treated as excluded from calculation. They get no placeholder facts,
                    ' calculation order or grid mapping.
                    If rLineItems.Item("COCCALTAG").ToString.Contains("TOTAL.") Or rLineItems.Item("COCCALTAG").ToString.Contains("TOTALA.") Or
                            rLineItems.Item("COCCALTAG").ToString = "ABSTRACT" Or rLineItems.Item("COCCALTAG").ToString = "DOC.TITLE" Or
                            rLineItems.Item("COCCALTAG").ToString = "NON CONTRIBUTORY" Or rLineItems.Item("COCCALTAG").ToString = "CONTRIBUTORY" Or
                            rLineItems.Item("COCCALTAG").ToString = "TEXTBLOCK" Then
                        IsExcludeCal = True
                        ' An excluded row with no CALCULATIONS entry for its tag is skipped
                        ' entirely, so none of its descendants are added either.
                        If _dataSet.Tables("CALCULATIONS").Select("CALCULATION_TAG='" & rLineItems.Item("COCCALTAG").ToString & "'").Length = 0 Then
                            Continue For
                        End If
                    End If
                    Dim NchildNew As TreeGridNode = parentNode.Nodes.Add(rLineItems.Item("LINEITEMNAME"))
                    ' The node is taken back as the last child of the parent, which is the one
                    ' just added.
                    Dim NC As TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - 1)
                    Call FillNodeBundle(NC, New TaxonomyNodeBundle)
                    NC.Tag.Item("COCCALTAG") = CStr(rLineItems.Item("COCCALTAG"))
                    'For Add Fact
                    Dim FullCalculationPath As String = tgv_Taxonomy.FullPath(NC, "")
                    ' A node counts as a fact when its full tree path matches a CALCULATION_PATH
                    ' row. Because the path is built from the tree, renaming a line item or moving
                    ' a node changes this match.
                    If _dataSet.Tables("ACCOUNTCALCULATION").Select("CALCULATION_PATH=" + CommonFunctions.SingleQuoteString(CStr(FullCalculationPath))).Length > 0 Then
                        Dim drCal As DataRow = _dataSet.Tables("ACCOUNTCALCULATION").Select("CALCULATION_PATH=" + CommonFunctions.SingleQuoteString(CStr(FullCalculationPath)))(0)

                        If TagManager.IsEligibleForFactAdd(CStr(rLineItems.Item("UOM_CODE"))) = False Then
                            CType(NC.Tag, TaxonomyNodeBundle).Item("ITEMTYPE") = "STRING"
                        ElseIf TagManager.IsEligibleForFactAdd(CStr(rLineItems.Item("UOM_CODE"))) = True Then
                            CType(NC.Tag, TaxonomyNodeBundle).Item("ITEMTYPE") = "NUMBER"
                        End If
                        CType(NC.Tag, TaxonomyNodeBundle).Item("ITEMTYPE") = rLineItems.Item("ITEMTYPE")
                        CType(NC.Tag, TaxonomyNodeBundle).Item("SIGNCONVENTION") = rLineItems.Item("SIGNCONVENTION")
                        ' The stored value comes from the matched ACCOUNTCALCULATION row. The
                        ' user, period and currency come from the report globals.
                        CType(NC.Tag, TaxonomyNodeBundle).Item("VALUEOFITEM") = Me.CheckNullDble(drCal.Item("VALUEOFITEM"))
                        CType(NC.Tag, TaxonomyNodeBundle).Item("USERWITHRIGHTS") = GxpLite.BrsGlobals.UserName
                        CType(NC.Tag, TaxonomyNodeBundle).Item("STARTDATE") = Strings.Format(CDate(GxtGlobals.ReportFromPeriod), "yyyy-MM-dd")
                        CType(NC.Tag, TaxonomyNodeBundle).Item("ENDDATE") = Strings.Format(CDate(GxtGlobals.ReportToPeriod), "yyyy-MM-dd")
                        Dim CurrencyMeasure As String = GxtGlobals.ReportCurrentCurrency
                        CType(NC.Tag, TaxonomyNodeBundle).Item("MEASUREMENT") = CurrencyMeasure
                        ' The context id is "D" followed by the report end date as eight digits,
                        ' year then month then day.
                        CType(NC.Tag, TaxonomyNodeBundle).Item("CONTEXT") = "D" & Strings.Format(CDate(ReportToPeriod), "yyyyMMdd")

                        NC.Cells(1).Value = CheckNull(rLineItems.Item("UOM_CODE"))

                    Else
                        ' Non-fact rows that are not excluded get literal "NULL" placeholders and
                        ' a zero value. Excluded rows keep only COCCALTAG in their bundle.
                        If IsExcludeCal = False Then
                            CType(NC.Tag, TaxonomyNodeBundle).Item("ITEMTYPE") = "NULL"
                            CType(NC.Tag, TaxonomyNodeBundle).Item("SIGNCONVENTION") = "NULL"
                            CType(NC.Tag, TaxonomyNodeBundle).Item("VALUEOFITEM") = 0.0
                            CType(NC.Tag, TaxonomyNodeBundle).Item("USERWITHRIGHTS") = GxpLite.BrsGlobals.UserName
                            CType(NC.Tag, TaxonomyNodeBundle).Item("STARTDATE") = Strings.Format(CDate(ReportFromPeriod), "yyyy-MM-dd")
                            CType(NC.Tag, TaxonomyNodeBundle).Item("ENDDATE") = Strings.Format(CDate(ReportToPeriod), "yyyy-MM-dd")
                            CType(NC.Tag, TaxonomyNodeBundle).Item("MEASUREMENT") = "NULL"
                            CType(NC.Tag, TaxonomyNodeBundle).Item("CONTEXT") = "NULL"
                        End If
                    End If

                    Dim sourceFullPath As String = tgv_Taxonomy.FullPath(NC, "")

                    ' A row in the source table with the same full path supplies the transaction
                    ' order, page and footnote. Without one these fields are blank strings.
                    If _dataSet.Tables("source").Select("SOURCE_FULLPATH=" + CommonFunctions.SingleQuoteString(CStr(sourceFullPath))).Length > 0 Then
                        Dim RowSource As DataRow = _dataSet.Tables("source").Select("SOURCE_FULLPATH=" + CommonFunctions.SingleQuoteString(CStr(sourceFullPath)))(0)
                        ' TRNEXTRA1 is "NEGATED" when Check_DBNULL returns False for the trimmed
                        ' VALUE1_SIGN. Otherwise it is blank when the trimmed sign is empty, or
                        ' the trimmed sign itself.
                        If myDBEngine.Check_DBNULL(CommonFunctions.TrimStr(rLineItems.Item("VALUE1_SIGN"))) = False Then
                            CType(NC.Tag, TaxonomyNodeBundle).Item("TRNEXTRA1") = "NEGATED"
                        ElseIf CommonFunctions.TrimStr(rLineItems.Item("VALUE1_SIGN")) = "" Then
                            CType(NC.Tag, TaxonomyNodeBundle).Item("TRNEXTRA1") = ""
                        Else
                            CType(NC.Tag, TaxonomyNodeBundle).Item("TRNEXTRA1") = CommonFunctions.TrimStr(rLineItems.Item("VALUE1_SIGN"))
                        End If
                        CType(NC.Tag, TaxonomyNodeBundle).Item("TRNEXTRA2") = ""
                        CType(NC.Tag, TaxonomyNodeBundle).Item("TRNORDER") = RowSource.Item("TRNORDER")
                        CType(NC.Tag, TaxonomyNodeBundle).Item("TRNPAGE") = RowSource.Item("TRNPAGE")
                        CType(NC.Tag, TaxonomyNodeBundle).Item("FOOTNOTE") = RowSource.Item("FOOTNOTE")
                        CType(NC.Tag, TaxonomyNodeBundle).Item("TRNMETHOD") = "AUTO"
                    Else
                        If myDBEngine.Check_DBNULL(CommonFunctions.TrimStr(rLineItems.Item("VALUE1_SIGN"))) = False Then
                            CType(NC.Tag, TaxonomyNodeBundle).Item("TRNEXTRA1") = "NEGATED"
                        ElseIf CommonFunctions.TrimStr(rLineItems.Item("VALUE1_SIGN")) = "" Then
                            CType(NC.Tag, TaxonomyNodeBundle).Item("TRNEXTRA1") = ""
                        Else
                            CType(NC.Tag, TaxonomyNodeBundle).Item("TRNEXTRA1") = CommonFunctions.TrimStr(rLineItems.Item("VALUE1_SIGN"))
                        End If
                        CType(NC.Tag, TaxonomyNodeBundle).Item("TRNEXTRA2") = ""
                        CType(NC.Tag, TaxonomyNodeBundle).Item("TRNORDER") = ""
                        CType(NC.Tag, TaxonomyNodeBundle).Item("TRNPAGE") = ""
                        CType(NC.Tag, TaxonomyNodeBundle).Item("FOOTNOTE") = ""
                        CType(NC.Tag, TaxonomyNodeBundle).Item("TRNMETHOD") = "AUTO"
                    End If
                    'Fill in DTree the LineitemID
                    If CStr(_indexByPath.Item(CStr(CType(NC.Tag, TaxonomyNodeBundle).Item("COCCALTAG")))) Is Nothing Then
                        _indexByPath.Add(CStr(CType(NC.Tag, TaxonomyNodeBundle).Item("COCCALTAG")), tgv_Taxonomy.FullIndexPath(NC))
                    End If
                    'Add the TAG in Register with Index of Ftree
                    If CStr(_fieldMap.Item(CStr(rLineItems.Item("COCCALTAG")))) Is Nothing Then
                        _fieldMap.Add(CStr(rLineItems.Item("COCCALTAG")), tgv_Taxonomy.FullIndexPath(NC))
                    Else
                        _pathBuilder.Append(CStr(rLineItems.Item("COCCALTAG")) & "~" & CStr(rLineItems.Item("LINEITEMNAME")) & "~" & CStr(NC.Parent.Cells(0).Value) & "~END" & Chr(10))
                    End If
                    If Not IsExcludeCal Then
                        ' Any failure while setting the calculation order, grid mapping or DTree
                        ' values is ignored, and the node is still added to the tagging table.
                        Try
                            'DOC.TITLE gets no calculation order
                            If CStr(rLineItems.Item("COCCALTAG")) <> "DOC.TITLE" Then
                                CType(NC.Cells(2), TreeGridCell).Value = CommonFunctions.TrimStr(rLineItems.Item("CALCULATIONORDER"))
                            End If
                            Call CalcGridMapping(New CalcMappingBundle With {.Cell1 = NC.Cells(3), .ColNameToAssign = "ACCOUNTCALTAG", .ColNameToRewrite = "ACCOUNTCALC"})
                            If _dataSet.Tables("CALCULATIONS").Select("CALCULATION_TAG=" + CommonFunctions.SingleQuoteString(CStr(rLineItems.Item("COCCALTAG")))).Length > 0 Then
                                ' SetValuesInDTree receives the first CALCULATIONS row for the
                                ' tag, or Nothing when the tag has none.
                                Call SetValuesInDTree(_dataSet, _dataSet.Tables("CALCULATIONS").Select("CALCULATION_TAG=" + CommonFunctions.SingleQuoteString(CStr(rLineItems.Item("COCCALTAG"))))(0), NC)
                            Else
                                Call SetValuesInDTree(_dataSet, Nothing, NC)
                            End If

                        Catch ex As Exception
                        End Try
                    End If
                    ' The counter is incremented before the children are added. If this node
                    ' becomes SRNO 5, its first child becomes 6.
                    _rowCounter += 1
                    'Fill in RLTax Form Table
                    Dim drReg As DataRow = _taggingTable.NewRow()
                    ' Each column is set through DBNullToDefault, which returns the row to keep
                    ' using for the next column.
                    drReg = DBNullToDefault(_taggingTable, drReg, "SRNO", CommonFunctions.CheckNullDble(_rowCounter))
                    drReg = DBNullToDefault(_taggingTable, drReg, "ACCOUNTCALC", CommonFunctions.CheckNullStr(rLineItems.Item("COCCALTAG")))
                    drReg = DBNullToDefault(_taggingTable, drReg, "CHILDINDEX", CommonFunctions.CheckNullInt32(rLineItems.Item("CHILDINDEX")))
                    drReg = DBNullToDefault(_taggingTable, drReg, "ACCOUNTCALTAG", CommonFunctions.CheckNullStr(rLineItems.Item("COCCALTAG")))
                    drReg = DBNullToDefault(_taggingTable, drReg, "TRNLANGUAGE", CommonFunctions.CheckNullStr(rLineItems.Item("LINEITEMNAME")))
                    drReg = DBNullToDefault(_taggingTable, drReg, "VIEWFRMLA", "")
                    ' ELEMENTNAME is read from grid cell 5 after the mapping steps above have run.
                    drReg = DBNullToDefault(_taggingTable, drReg, "ELEMENTNAME", CommonFunctions.CheckNullStr(NC.Cells(5).Value))
                    drReg = DBNullToDefault(_taggingTable, drReg, "LINEITEMORDER", CommonFunctions.CheckNullStr(rLineItems.Item("LINE_ITEMORDER")))
                    drReg = DBNullToDefault(_taggingTable, drReg, "LINEITEMCOLOR", CommonFunctions.CheckNullStr(rLineItems.Item("LINEITEMCOLOR")))
                    drReg = DBNullToDefault(_taggingTable, drReg, "LINEITEMFONTSTYLE", CommonFunctions.CheckNullStr(rLineItems.Item("LINEITEMFONTSTYLE")))

                    _taggingTable.Rows.Add(drReg)
                    ' Changes are accepted after every single row, so _taggingTable carries no
                    ' pending row states afterwards.
                    Call Cal_AcceptChanges(_taggingTable)

                    ' The recursion runs after this node is fully registered, so children see
                    ' their parent's tree path and tags already in place.
                    Call AddTaggingNodes(NC, CInt(rLineItems.Item("LINEITEMID")), dtHierarchy, _rowCounter, parentCategoryName, parentLineItemCategory)
                    If NC.HasChildren Then
                        ' A node with children gets one extra empty child node appended after
                        ' them.
                        NC.Nodes.Add(New TreeGridNode)
                    Else
                        ' An excluded node that ended up with no children is taken out of the
                        ' tree. Its tagging row and map entries added above are left as they are.
                        If IsExcludeCal Then
                            Dim removed = parentNode.Nodes.Remove(NC)
                        End If
                    End If
                Catch ex As System.Exception
                    ' A failure on one row is logged and the loop goes on with the next sibling.
                    ' Any node already added for the failing row stays in the tree.
                    AuditTrailLog(ex)
                End Try

            Next
        End If
    End Sub
End Class
