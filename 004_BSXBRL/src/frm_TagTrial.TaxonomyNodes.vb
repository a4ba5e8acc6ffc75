' Builds and maintains a tree grid of taxonomy elements taken from DataTables in mdl_ds.
' PopulateTreeNodes takes the child rows of one taxonomy row and adds one node per row under a
' parent node. It fills each node's cells from the row, a detail table and an amounts table, and
' appends a record to dt_taxonomy. It then recurses depth-first into the node's own children, and
' finally styles, removes or indexes the node. Shared form state (_nodeCounter, _lastTaxonomyPath,
' _lastNodeCode, _nodeIndexPaths, ht_TaxonomyNodePath) carries across calls. RefreshNodeCells
' re-sums the amount cells of a subtree, and the two functions look up element ids and resolve an
' element's nature by walking up its parents.
Imports App

Partial Public Class frm_TagTrial
    Inherits Form

    ''' <summary>
    ''' This Function is used to add taxonomy in treegridview
    ''' </summary>
    ''' <param name="i_DataRow">selected row reference in taxonomy </param>
    ''' <param name="i_ParentNode">Parent node reference</param>
    ''' <param name="str_DtTaxonomy">Taxonomy table</param>
    ''' <param name="str_AbsFilePath">FileName</param>
    ''' <param name="int_Order">Order of the parent node</param>
    ''' <remarks> Use  for find child node of involved Taxonomy</remarks>
    Private Sub PopulateTreeNodes(ByVal i_DataRow As DataRow, ByVal i_ParentNode As AdvancedDataGridView.TreeGridNode, ByVal str_DtTaxonomy As DataTable, Optional ByVal str_AbsFilePath As String = "", Optional ByVal int_Order As Integer = 0)
        ' The outer Try only catches failures of the child-row selection or of the loop itself.
        ' Each row also has its own Try, so one failing row is logged and skipped while its
        ' siblings are still added.
        Try
            Dim dr_tax As DataRow()
            ' Recursive calls pass an empty path, so only the top-level call can narrow the
            ' selection by file. With an empty path, child rows are found only by the parent id
            ' taken from i_DataRow. Otherwise the filter also carries a clause built around
            ' str_AbsFilePath. Both branches pass the same third argument to SelectRows.
            If App.StringComparer.CompareString(str_AbsFilePath, "", ManifestKeyHolder.GetInt(348168) <> 0) = 0 Then
                dr_tax = RowSelector.SelectRows(str_DtTaxonomy, StringConverter.ToText(StringJoiner2.Join(ManifestDataHolder.GetString2(26021), RowFieldReader.GetColumnValue(i_DataRow, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
            Else
                dr_tax = RowSelector.SelectRows(str_DtTaxonomy, StringConverter.ToText(StringJoiner2.Join(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(219526), str_AbsFilePath, ManifestDataHolder.GetString2(394337)), RowFieldReader.GetColumnValue(i_DataRow, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
            End If

            ' Each selected row yields at most one node. A row can be skipped before any node
            ' exists, and a childless node can be removed after it was built.
            For Each dr As DataRow In dr_tax
                Dim cellsObj As Object = NodeAccessor.GetCells(i_ParentNode)
                Dim idxArgs As Object() = New Object(ManifestKeyHolder.GetInt(348176) - 1) {}
                idxArgs(ManifestKeyHolder.GetInt(348180)) = ManifestKeyHolder.GetInt(348184)
                Dim isTopLevel As Boolean = ConditionalEqualityChecker.ObjectEquals(App.LateIndexReader.InvokeGet(cellsObj, idxArgs, Nothing), ManifestKeyHolder.GetInt(348188), ManifestKeyHolder.GetInt(348192) <> 0)
                Try
                    ' removeEmpty starts from a configured flag. It is read only at the end, where
                    ' it decides whether a node that got no children is dropped from the parent.
                    Dim removeEmpty As Boolean = CByte(ManifestKeyHolder.GetInt(348196)) <> 0
                    ' The same normalized column of dr is tested against seven markers. Each
                    ' containment result is turned into 1 or 0 and compared with its own
                    ' configured expected value. The plain And operator evaluates all seven tests,
                    ' and only when every one matches does the row get the second removeEmpty
                    ' value and the skip rule below.
                    If (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(348200)) And
                        (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(348204)) And
                        (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(158501)), 1, 0) = ManifestKeyHolder.GetInt(348208)) And
                        (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135311))), 1, 0) = ManifestKeyHolder.GetInt(348212)) And
                        (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135176))), 1, 0) = ManifestKeyHolder.GetInt(348216)) And
                        (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158534))), 1, 0) = ManifestKeyHolder.GetInt(348220)) And
                        (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158565))), 1, 0) = ManifestKeyHolder.GetInt(348224)) Then
                        ' Rows that pass the seven tests switch removeEmpty to a second configured
                        ' flag, so childless nodes of this kind can be treated differently from
                        ' the rest.
                        removeEmpty = CByte(ManifestKeyHolder.GetInt(348228)) <> 0
                        ' ruleMatch joins two tests. The first is that the number of rows in the
                        ' lookup table matching this row's id is below a configured threshold. The
                        ' second is that the row's formatted numeric column equals a configured
                        ' constant. Each test is reduced to 1 or 0 and compared with its own
                        ' expected value before they are combined.
                        Dim ruleMatch As Object = (If(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(mdl_ds), ManifestDataHolder.GetString2(26277)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26326), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(26016))))))).Length < ManifestKeyHolder.GetInt(348232), 1, 0) = ManifestKeyHolder.GetInt(348236)) And (If(NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(128456))))) = ManifestKeyHolder.GetConstant(348240), 1, 0) = ManifestKeyHolder.GetInt(348248))
                        Dim ruleCells As Object = NodeAccessor.GetCells(i_ParentNode)
                        Dim ruleArgs As Object() = New Object(ManifestKeyHolder.GetInt(348252) - 1) {}
                        ruleArgs(ManifestKeyHolder.GetInt(348256)) = ManifestKeyHolder.GetInt(348260)
                        ' The row is skipped outright when ruleMatch holds, the parent's indexed
                        ' cell equals a configured value, and the name column contains one more
                        ' marker. Continue For runs before any node is added, so neither this
                        ' element nor any of its descendants reaches the grid or dt_taxonomy.
                        If BoolConverter2.ToBoolean(BoolPairOperator.AndObject(BoolPairOperator.AndObject(ruleMatch, FlagComparer.CompareEqual(App.LateIndexReader.InvokeGet(ruleCells, ruleArgs, Nothing), ManifestKeyHolder.GetInt(348264), ManifestKeyHolder.GetInt(348268) <> 0)), If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(213846))), 1, 0) = ManifestKeyHolder.GetInt(348272))) Then
                            Continue For
                        End If
                    End If
                    Dim hasMarker As Boolean = StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(21130)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(459326)))
                    ' _lastTaxonomyPath changes only when this row's path column is non-empty, so
                    ' rows with an empty path keep the last path seen. The hash entries further
                    ' down are written after the recursive call. As a result, the path stored for
                    ' a node with children is whatever _lastTaxonomyPath holds after its
                    ' descendants were processed.
                    If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(157765))))), "", ManifestKeyHolder.GetInt(348276) <> 0) <> 0 Then
                        _lastTaxonomyPath = StringConverter.ToText(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(157765)))
                    End If

                    ' An empty node is appended. tgnNew is then read back from the parent's Nodes
                    ' by an index counted back from Count, and every later cell write and the
                    ' recursion target tgnNew.
                    Dim tgn As AdvancedDataGridView.TreeGridNode = i_ParentNode.Nodes.Add("")
                    Dim tgnNew As AdvancedDataGridView.TreeGridNode = i_ParentNode.Nodes(i_ParentNode.Nodes.Count - ManifestKeyHolder.GetInt(348280))
                    Dim str_Name As String = StringConverter.ToText(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(21130)))
                    Dim parentCells As Object = NodeAccessor.GetCells(tgnNew.Parent)
                    Dim parentArgs As Object() = New Object(ManifestKeyHolder.GetInt(348284) - 1) {}
                    parentArgs(ManifestKeyHolder.GetInt(348288)) = ManifestKeyHolder.GetInt(348292)
                    ' This runs only when the new node's parent has a configured value in its
                    ' indexed cell. It records the row's code in _lastNodeCode and shortens the
                    ' displayed name when the name contains a marker.
                    If ConditionalEqualityChecker.ObjectEquals(App.LateIndexReader.InvokeGet(parentCells, parentArgs, Nothing), ManifestKeyHolder.GetInt(348296), ManifestKeyHolder.GetInt(348300) <> 0) Then
                        _lastNodeCode = StringConverter.ToText(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(27604)))
                        If Checks.ContainsText(str_Name, ManifestDataHolder.GetString2(26358)) Then
                            ' The name is cut to the text that starts a configured offset past the
                            ' position where a marker string is found. The part before the marker
                            ' is no longer shown.
                            str_Name = StringConverter2.AsString(StringSlicer.Substring(str_Name, IndexFinder.IndexOf(str_Name, ManifestDataHolder.GetString2(26361)) + ManifestKeyHolder.GetInt(348304)))
                        End If
                    End If
                    ' The trimmed name goes into one cell here and into another cell again inside
                    ' the Try below. Both cells therefore hold the same text unless that Try fails
                    ' first.
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgnNew.Cells, ManifestKeyHolder.GetInt(348308)), str_Name)
                    NodeTagSetter.SetTag(tgnNew, ListFactory.CreateStyle())

                    Dim nodeCells As Object = NodeAccessor.GetCells(tgnNew)
                    ' The member named by str_Member is called on the node's cells at run time
                    ' with the row's id as its argument. The copyBack array lets the call write
                    ' that argument back, as a ByRef parameter would. When the flag is still set
                    ' after the call, the returned value is stored into dr's id column.
                    Dim str_Member As String = ManifestDataHolder.GetString2(218048)
                    Dim callArgs As Object() = New Object(ManifestKeyHolder.GetInt(348312) - 1) {}
                    Dim str_Code As String
                    Dim drRef As DataRow
                    drRef = dr
                    callArgs(ManifestKeyHolder.GetInt(348316)) = RowFieldReader.GetColumnValue(drRef, ManifestDataHolder.GetString2(26016))
                    Dim argsRef As Object() = callArgs
                    Dim copyBack As Boolean() = New Boolean(ManifestKeyHolder.GetInt(348320) - 1) {}
                    copyBack(ManifestKeyHolder.GetInt(348324)) = ManifestKeyHolder.GetInt(348328) <> 0
                    Dim copyFlags As Boolean() = copyBack
                    Dim callResult As Object = MemberInvoker.CallMember(nodeCells, Nothing, str_Member, callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(348332) <> 0)
                    If copyFlags(ManifestKeyHolder.GetInt(348336)) Then
                        RowValueWriter.SetRowValue(drRef, ManifestDataHolder.GetString2(26016), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(argsRef(ManifestKeyHolder.GetInt(348340)))))
                    End If
                    ' str_Code is read after the write-back and is the key used to find this
                    ' element in the detail table.
                    str_Code = StringConverter.ToText(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(21113)))

                    ' Everything up to LoadNodeCellValue sits in its own Try. A failure here is
                    ' logged, but the node stays and the amount cells and dt_taxonomy record are
                    ' still built.
                    Try
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(tgnNew.Cells, ManifestKeyHolder.GetInt(348344)), str_Name)
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(tgnNew.Cells, ManifestKeyHolder.GetInt(348348)), TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(27604))))))
                        ' The detail table is filtered by str_Code twice: once to test whether any
                        ' row matches and once to take the first match. Both filters are built the
                        ' same way, so they select the same rows.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(mdl_ds), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(str_Code), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(348352) Then
                            Dim drDetail As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(mdl_ds), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(str_Code), ManifestDataHolder.GetString2(12688)))(ManifestKeyHolder.GetInt(348356))
                            Dim detailCells As Object = NodeAccessor.GetCells(tgnNew)
                            Dim detailMember As String = ManifestDataHolder.GetString2(218048)
                            Dim detailArgs As Object() = New Object(ManifestKeyHolder.GetInt(348360) - 1) {}
                            detailArgs(ManifestKeyHolder.GetInt(348364)) = str_Code
                            argsRef = detailArgs
                            Dim detailCopy As Boolean() = New Boolean(ManifestKeyHolder.GetInt(348368) - 1) {}
                            detailCopy(ManifestKeyHolder.GetInt(348372)) = ManifestKeyHolder.GetInt(348376) <> 0
                            copyFlags = detailCopy
                            ' The call gets str_Code as its argument. When the write-back flag is
                            ' set afterwards, the returned value is converted to String and
                            ' replaces str_Code.
                            Dim detailResult As Object = MemberInvoker.CallMember(detailCells, Nothing, detailMember, detailArgs, Nothing, Nothing, detailCopy, ManifestKeyHolder.GetInt(348380) <> 0)
                            If copyFlags(ManifestKeyHolder.GetInt(348384)) Then
                                str_Code = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(argsRef(ManifestKeyHolder.GetInt(348388))), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If
                            Dim descCells As Object = NodeAccessor.GetCells(tgnNew)
                            Dim descMember As String = ManifestDataHolder.GetString2(32923)
                            Dim descArgs As Object() = New Object(ManifestKeyHolder.GetInt(348392) - 1) {}
                            ' This description call takes the row's column value with no copy-back
                            ' array, so nothing is written back to dr.
                            descArgs(ManifestKeyHolder.GetInt(348396)) = SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(128439))))
                            Dim descResult As Object = MemberInvoker.CallMember(descCells, Nothing, descMember, descArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(348400) <> 0)
                            ' A non-empty label in the detail row goes straight into the cell.
                            ' Otherwise the cell's current text has five configured substrings
                            ' removed one after another, and the result is written back.
                            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(drDetail, ManifestDataHolder.GetString2(27604))))), "", ManifestKeyHolder.GetInt(348404) <> 0) <> 0 Then
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(tgnNew.Cells, ManifestKeyHolder.GetInt(348408)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(drDetail, ManifestDataHolder.GetString2(27604))))))
                            Else
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(tgnNew.Cells, ManifestKeyHolder.GetInt(348412)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgnNew.Cells, ManifestKeyHolder.GetInt(348416)))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                            End If
                        Else
                            ' No detail row exists for this code, so the same member call is made
                            ' with str_Code. The description argument then comes from dr itself
                            ' and may be written back into dr's column, unlike the detail branch
                            ' where it is not.
                            Dim detailCells As Object = NodeAccessor.GetCells(tgnNew)
                            Dim detailMember As String = ManifestDataHolder.GetString2(218048)
                            Dim detailArgs As Object() = New Object(ManifestKeyHolder.GetInt(348420) - 1) {}
                            detailArgs(ManifestKeyHolder.GetInt(348424)) = str_Code
                            argsRef = detailArgs
                            Dim detailCopy As Boolean() = New Boolean(ManifestKeyHolder.GetInt(348428) - 1) {}
                            detailCopy(ManifestKeyHolder.GetInt(348432)) = ManifestKeyHolder.GetInt(348436) <> 0
                            copyFlags = detailCopy
                            Dim detailResult As Object = MemberInvoker.CallMember(detailCells, Nothing, detailMember, detailArgs, Nothing, Nothing, detailCopy, ManifestKeyHolder.GetInt(348440) <> 0)
                            If copyFlags(ManifestKeyHolder.GetInt(348444)) Then
                                str_Code = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(argsRef(ManifestKeyHolder.GetInt(348448))), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If
                            Dim descCells As Object = NodeAccessor.GetCells(tgnNew)
                            Dim descMember As String = ManifestDataHolder.GetString2(32923)
                            Dim descArgs As Object() = New Object(ManifestKeyHolder.GetInt(348452) - 1) {}
                            drRef = dr
                            descArgs(ManifestKeyHolder.GetInt(348456)) = RowFieldReader.GetColumnValue(drRef, ManifestDataHolder.GetString2(128439))
                            argsRef = descArgs
                            Dim descCopy As Boolean() = New Boolean(ManifestKeyHolder.GetInt(348460) - 1) {}
                            descCopy(ManifestKeyHolder.GetInt(348464)) = ManifestKeyHolder.GetInt(348468) <> 0
                            copyFlags = descCopy
                            Dim descResult As Object = MemberInvoker.CallMember(descCells, Nothing, descMember, descArgs, Nothing, Nothing, descCopy, ManifestKeyHolder.GetInt(348472) <> 0)
                            If copyFlags(ManifestKeyHolder.GetInt(348476)) Then
                                RowValueWriter.SetRowValue(drRef, ManifestDataHolder.GetString2(128439), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(argsRef(ManifestKeyHolder.GetInt(348480)))))
                            End If
                            ' The same five-substring cleanup as in the detail branch, applied to
                            ' the cell's current text since no detail label exists.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(tgnNew.Cells, ManifestKeyHolder.GetInt(348484)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgnNew.Cells, ManifestKeyHolder.GetInt(348488)))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                        End If
                        ' The nature column, after normalization, is compared exactly with two
                        ' configured values. Each match writes a fixed replacement, and these
                        ' pairs are the same ones ResolveNodeNature produces when the sign does
                        ' not reverse them. Any other value is passed through as it is, with
                        ' write-back into dr.
                        If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(348492) <> 0) = 0 Then
                            Dim natureCells As Object = NodeAccessor.GetCells(tgnNew)
                            Dim natureMember As String = ManifestDataHolder.GetString2(32923)
                            Dim natureArgs As Object() = New Object(ManifestKeyHolder.GetInt(348496) - 1) {}
                            natureArgs(ManifestKeyHolder.GetInt(348500)) = ManifestDataHolder.GetString2(218210)
                            Dim natureResult As Object = MemberInvoker.CallMember(natureCells, Nothing, natureMember, natureArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(348504) <> 0)
                        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(348508) <> 0) = 0 Then
                            Dim natureCells As Object = NodeAccessor.GetCells(tgnNew)
                            Dim natureMember As String = ManifestDataHolder.GetString2(32923)
                            Dim natureArgs As Object() = New Object(ManifestKeyHolder.GetInt(348512) - 1) {}
                            natureArgs(ManifestKeyHolder.GetInt(348516)) = ManifestDataHolder.GetString2(218228)
                            Dim natureResult As Object = MemberInvoker.CallMember(natureCells, Nothing, natureMember, natureArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(348520) <> 0)
                        Else
                            Dim natureCells As Object = NodeAccessor.GetCells(tgnNew)
                            Dim natureMember As String = ManifestDataHolder.GetString2(32923)
                            Dim natureArgs As Object() = New Object(ManifestKeyHolder.GetInt(348524) - 1) {}
                            drRef = dr
                            natureArgs(ManifestKeyHolder.GetInt(348528)) = RowFieldReader.GetColumnValue(drRef, ManifestDataHolder.GetString2(218176))
                            argsRef = natureArgs
                            Dim natureCopy As Boolean() = New Boolean(ManifestKeyHolder.GetInt(348532) - 1) {}
                            natureCopy(ManifestKeyHolder.GetInt(348536)) = ManifestKeyHolder.GetInt(348540) <> 0
                            copyFlags = natureCopy
                            Dim natureResult As Object = MemberInvoker.CallMember(natureCells, Nothing, natureMember, natureArgs, Nothing, Nothing, natureCopy, ManifestKeyHolder.GetInt(348544) <> 0)
                            If copyFlags(ManifestKeyHolder.GetInt(348548)) Then
                                RowValueWriter.SetRowValue(drRef, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(argsRef(ManifestKeyHolder.GetInt(348552)))))
                            End If
                        End If
                        ' LoadNodeCellValue runs only after all the cells above were filled. If
                        ' any earlier step in this Try throws, it is skipped for this node.
                        LoadNodeCellValue(tgnNew)
                    Catch ex As Exception
                        ErrorLogger.LogException(ex)
                        Dim dbe As Exception = ex
                        ErrorHandler.Recover()
                    End Try

                    ' The two amount cells are cleared first so the loops below add onto a fresh
                    ' value rather than onto an earlier total.
                    Try
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(tgnNew.Cells, ManifestKeyHolder.GetInt(348556)), "")
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(tgnNew.Cells, ManifestKeyHolder.GetInt(348560)), "")
                        Dim tblAmounts As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(mdl_ds), ManifestDataHolder.GetString2(12130))
                        Dim str_KeyColumn As String = ManifestDataHolder.GetString2(12716)
                        Dim amtCells As Object = NodeAccessor.GetCells(tgnNew)
                        Dim amtArgs As Object() = New Object(ManifestKeyHolder.GetInt(348564) - 1) {}
                        amtArgs(ManifestKeyHolder.GetInt(348568)) = ManifestKeyHolder.GetInt(348572)
                        ' Rows of the amounts table are selected by the node's indexed cell value
                        ' in the configured key column. Each matching row's amount is added to the
                        ' cell's current value, so rows holding 100 and 250 add 350 to it.
                        Dim dr_Original As DataRow() = RowSelector2.Select(tblAmounts, FilterBuilder2.BuildFilter(str_KeyColumn, SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(amtCells, amtArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultDateFormat))
                        For Each dr_Amount As DataRow In dr_Original
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(tgnNew.Cells, ManifestKeyHolder.GetInt(348580)), DoubleConverter.ToDouble(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgnNew.Cells, ManifestKeyHolder.GetInt(348584))))) + DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr_Amount, ManifestDataHolder.GetString2(21383)))))
                        Next
                        Dim tblCurrent As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(mdl_ds), ManifestDataHolder.GetString2(12130))
                        Dim str_CurrentKey As String = ManifestDataHolder.GetString2(12716)
                        Dim curCells As Object = NodeAccessor.GetCells(tgnNew)
                        Dim curArgs As Object() = New Object(ManifestKeyHolder.GetInt(348592) - 1) {}
                        curArgs(ManifestKeyHolder.GetInt(348596)) = ManifestKeyHolder.GetInt(348600)
                        ' The second total reads the same table and key column but uses a
                        ' different middle filter argument and the number-format setting, so it
                        ' can select a different set of rows than the first loop.
                        Dim dr_Current As DataRow() = RowSelector2.Select(tblCurrent, FilterBuilder2.BuildFilter(str_CurrentKey, SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(curCells, curArgs, Nothing))), ManifestDataHolder.GetString2(372121), AppSettings.DefaultNumberFormat))
                        For Each dr_CurAmount As DataRow In dr_Current
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(tgnNew.Cells, ManifestKeyHolder.GetInt(348608)), DoubleConverter.ToDouble(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgnNew.Cells, ManifestKeyHolder.GetInt(348612))))) + DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr_CurAmount, ManifestDataHolder.GetString2(21383)))))
                        Next
                    Catch ex As Exception
                        ErrorLogger.LogException(ex)
                        Dim dbe As Exception = ex
                        ErrorHandler.Recover()
                    End Try

                    ' One cell is copied into another after the amounts are summed, so the copy
                    ' reflects the values computed above.
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgnNew.Cells, ManifestKeyHolder.GetInt(348620)), ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgnNew.Cells, ManifestKeyHolder.GetInt(348624)))))
                    ' _nodeCounter gives this node's sequence number in dt_taxonomy. It is also
                    ' passed as int_Order to the recursive call, so every child record carries its
                    ' parent's number. For example, a parent given 5 passes 5, and its first child
                    ' then gets 6.
                    _nodeCounter += ManifestKeyHolder.GetInt(348628)
                    Dim taxRows As DataRowCollection = RowCollectionProvider.GetRows(dt_taxonomy)
                    ' Values are placed by configured positions, so their order must match
                    ' dt_taxonomy's column layout or RowAdder would put them in the wrong columns.
                    Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(348632) - 1) {}
                    rowValues(ManifestKeyHolder.GetInt(348636)) = _nodeCounter
                    rowValues(ManifestKeyHolder.GetInt(348640)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(26016))))
                    rowValues(ManifestKeyHolder.GetInt(348644)) = int_Order
                    rowValues(ManifestKeyHolder.GetInt(348648)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(128536))))
                    rowValues(ManifestKeyHolder.GetInt(348652)) = RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(21130))
                    ' The parent node's cell value is stored alongside the child's own data so
                    ' each record keeps a link to its parent in the grid.
                    rowValues(ManifestKeyHolder.GetInt(348656)) = CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(i_ParentNode.Cells, ManifestKeyHolder.GetInt(348660)))
                    rowValues(ManifestKeyHolder.GetInt(348664)) = RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(28060))
                    Dim valuesRef As Object() = rowValues
                    ' valuesRef is the same array as rowValues, so writing through it sets one
                    ' more slot of the record with the node's indexed cell value.
                    Dim valueIndex As Integer = ManifestKeyHolder.GetInt(348668)
                    Dim levelCells As Object = NodeAccessor.GetCells(tgnNew)
                    Dim levelArgs As Object() = New Object(ManifestKeyHolder.GetInt(348672) - 1) {}
                    levelArgs(ManifestKeyHolder.GetInt(348676)) = ManifestKeyHolder.GetInt(348680)
                    valuesRef(valueIndex) = App.LateIndexReader.InvokeGet(levelCells, levelArgs, Nothing)
                    rowValues(ManifestKeyHolder.GetInt(348684)) = RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(81708))
                    rowValues(ManifestKeyHolder.GetInt(348688)) = RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(81691))
                    rowValues(ManifestKeyHolder.GetInt(348692)) = RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(81672))
                    rowValues(ManifestKeyHolder.GetInt(348696)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgnNew.Cells, ManifestKeyHolder.GetInt(348700))))))
                    rowValues(ManifestKeyHolder.GetInt(348704)) = RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(27604))
                    ' The record is added before the recursion, so dt_taxonomy receives parents
                    ' ahead of their descendants in depth-first order.
                    Dim newRow As DataRow = RowAdder.AddRow(taxRows, rowValues)

                    ''''GET ALL CHILD NODE OF ABOVE TAXONOMY
                    PopulateTreeNodes(dr, tgnNew, str_DtTaxonomy, "", _nodeCounter)

                    ''' avoid to add child empty node in parent node
                    If tgnNew.HasChildren Then
                        ' A node that got children receives the default style. It is then recorded
                        ' in both hashtables, keyed by its indexed cell value, and an entry is
                        ' added only when the key is absent, so the first node with a given key
                        ' keeps its entry.
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(tgnNew), NodeStyleColorProvider.CreateDefault())
                        Dim indexTable As Hashtable = _nodeIndexPaths
                        Dim indexCells As Object = NodeAccessor.GetCells(tgnNew)
                        Dim indexArgs As Object() = New Object(ManifestKeyHolder.GetInt(348708) - 1) {}
                        indexArgs(ManifestKeyHolder.GetInt(348712)) = ManifestKeyHolder.GetInt(348716)
                        If HashLookup.GetValue(indexTable, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(indexCells, indexArgs, Nothing))) Is Nothing Then
                            Dim indexAddTable As Hashtable = _nodeIndexPaths
                            Dim indexAddCells As Object = NodeAccessor.GetCells(tgnNew)
                            Dim indexAddArgs As Object() = New Object(ManifestKeyHolder.GetInt(348720) - 1) {}
                            indexAddArgs(ManifestKeyHolder.GetInt(348724)) = ManifestKeyHolder.GetInt(348728)
                            ' The stored value is the node's full index path in tgv_Taxonomy,
                            ' taken now that the node and its subtree are in place.
                            HashAdder.AddEntry(indexAddTable, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(indexAddCells, indexAddArgs, Nothing)), tgv_Taxonomy.FullIndexPath(tgnNew))
                        End If
                        Dim pathKeyTable As Hashtable = ht_TaxonomyNodePath
                        Dim pathKeyCells As Object = NodeAccessor.GetCells(tgnNew)
                        Dim pathKeyArgs As Object() = New Object(ManifestKeyHolder.GetInt(348732) - 1) {}
                        pathKeyArgs(ManifestKeyHolder.GetInt(348736)) = ManifestKeyHolder.GetInt(348740)
                        If HashLookup.GetValue(pathKeyTable, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(pathKeyCells, pathKeyArgs, Nothing))) Is Nothing Then
                            Dim pathAddTable As Hashtable = ht_TaxonomyNodePath
                            Dim pathAddCells As Object = NodeAccessor.GetCells(tgnNew)
                            Dim pathAddArgs As Object() = New Object(ManifestKeyHolder.GetInt(348744) - 1) {}
                            pathAddArgs(ManifestKeyHolder.GetInt(348748)) = ManifestKeyHolder.GetInt(348752)
                            HashAdder.AddEntry(pathAddTable, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(pathAddCells, pathAddArgs, Nothing)), _lastTaxonomyPath)
                        End If
                    ElseIf removeEmpty Then
                        ' A childless node is dropped only when removeEmpty is set. The
                        ' dt_taxonomy record added above for it is not removed here.
                        Dim removed As Boolean = i_ParentNode.Nodes.Remove(tgnNew)
                    Else
                        ' A childless node that is kept is indexed in the same two hashtables as a
                        ' parent node, but without the parent style.
                        Dim indexTable As Hashtable = _nodeIndexPaths
                        Dim indexCells As Object = NodeAccessor.GetCells(tgnNew)
                        Dim indexArgs As Object() = New Object(ManifestKeyHolder.GetInt(348756) - 1) {}
                        indexArgs(ManifestKeyHolder.GetInt(348760)) = ManifestKeyHolder.GetInt(348764)
                        If HashLookup.GetValue(indexTable, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(indexCells, indexArgs, Nothing))) Is Nothing Then
                            Dim indexAddTable As Hashtable = _nodeIndexPaths
                            Dim indexAddCells As Object = NodeAccessor.GetCells(tgnNew)
                            Dim indexAddArgs As Object() = New Object(ManifestKeyHolder.GetInt(348768) - 1) {}
                            indexAddArgs(ManifestKeyHolder.GetInt(348772)) = ManifestKeyHolder.GetInt(348776)
                            HashAdder.AddEntry(indexAddTable, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(indexAddCells, indexAddArgs, Nothing)), tgv_Taxonomy.FullIndexPath(tgnNew))
                        End If
                        Dim pathKeyTable As Hashtable = ht_TaxonomyNodePath
                        Dim pathKeyCells As Object = NodeAccessor.GetCells(tgnNew)
                        Dim pathKeyArgs As Object() = New Object(ManifestKeyHolder.GetInt(348780) - 1) {}
                        pathKeyArgs(ManifestKeyHolder.GetInt(348784)) = ManifestKeyHolder.GetInt(348788)
                        If HashLookup.GetValue(pathKeyTable, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(pathKeyCells, pathKeyArgs, Nothing))) Is Nothing Then
                            Dim pathAddTable As Hashtable = ht_TaxonomyNodePath
                            Dim pathAddCells As Object = NodeAccessor.GetCells(tgnNew)
                            Dim pathAddArgs As Object() = New Object(ManifestKeyHolder.GetInt(348792) - 1) {}
                            pathAddArgs(ManifestKeyHolder.GetInt(348796)) = ManifestKeyHolder.GetInt(348800)
                            HashAdder.AddEntry(pathAddTable, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(pathAddCells, pathAddArgs, Nothing)), _lastTaxonomyPath)
                        End If
                    End If
                Catch ex As Exception
                    ' The per-row catch logs and recovers, then the loop moves on to the next
                    ' sibling row.
                    ErrorLogger.LogException(ex)
                    Dim dbe As Exception = ex
                    ErrorHandler.Recover()
                End Try
            Next
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            Dim dbe As Exception = ex
            ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the amount cells of every child node from the stored amounts
    ''' </summary>
    ''' <param name="tgn_DataRow">Parent node whose children are refreshed</param>
    Private Sub RefreshNodeCells(ByVal tgn_DataRow As AdvancedDataGridView.TreeGridNode)
        ' Each direct child is refreshed and then recursed into, so every node below tgn_DataRow
        ' is covered. The node passed in is not refreshed itself.
        For Each tgn_Child As AdvancedDataGridView.TreeGridNode In tgn_DataRow.Nodes
            SessionState.ToStr(FilterBuilder.BuildFilter(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgn_Child.Cells, ManifestKeyHolder.GetInt(348808)))), ManifestDataHolder.GetString2(26516)), ManifestKeyHolder.GetInt(348812), ManifestKeyHolder.GetInt(348816))
            Try
                ' The two amount cells are cleared before re-summing, so a repeated refresh does
                ' not add the amounts twice.
                CellWriter.SetValue(CellCollectionAccessor.GetCell(tgn_Child.Cells, ManifestKeyHolder.GetInt(348820)), "")
                CellWriter.SetValue(CellCollectionAccessor.GetCell(tgn_Child.Cells, ManifestKeyHolder.GetInt(348824)), "")
                Dim tblAmounts As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(mdl_ds), ManifestDataHolder.GetString2(12130))
                Dim str_KeyColumn As String = ManifestDataHolder.GetString2(12716)
                Dim amtCells As Object = NodeAccessor.GetCells(tgn_Child)
                Dim amtArgs As Object() = New Object(ManifestKeyHolder.GetInt(348828) - 1) {}
                amtArgs(ManifestKeyHolder.GetInt(348832)) = ManifestKeyHolder.GetInt(348836)
                ' The same key lookup as in PopulateTreeNodes. Each matching amount row's value is
                ' added onto the cleared cell.
                Dim dr_Original As DataRow() = RowSelector2.Select(tblAmounts, FilterBuilder2.BuildFilter(str_KeyColumn, SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(amtCells, amtArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultDateFormat))
                For Each dr_Amount As DataRow In dr_Original
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgn_Child.Cells, ManifestKeyHolder.GetInt(348844)), DoubleConverter.ToDouble(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgn_Child.Cells, ManifestKeyHolder.GetInt(348848))))) + DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr_Amount, ManifestDataHolder.GetString2(21383)))))
                Next
                Dim tblCurrent As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(mdl_ds), ManifestDataHolder.GetString2(12130))
                Dim str_CurrentKey As String = ManifestDataHolder.GetString2(12716)
                Dim curCells As Object = NodeAccessor.GetCells(tgn_Child)
                Dim curArgs As Object() = New Object(ManifestKeyHolder.GetInt(348856) - 1) {}
                curArgs(ManifestKeyHolder.GetInt(348860)) = ManifestKeyHolder.GetInt(348864)
                ' This second total uses the same middle filter argument as the first loop, with
                ' the number-format setting in place of the date-format setting.
                Dim dr_Current As DataRow() = RowSelector2.Select(tblCurrent, FilterBuilder2.BuildFilter(str_CurrentKey, SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(curCells, curArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultNumberFormat))
                For Each dr_CurAmount As DataRow In dr_Current
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgn_Child.Cells, ManifestKeyHolder.GetInt(348872)), DoubleConverter.ToDouble(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgn_Child.Cells, ManifestKeyHolder.GetInt(348876))))) + DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr_CurAmount, ManifestDataHolder.GetString2(21383)))))
                Next
            Catch ex As Exception
                ErrorLogger.LogException(ex)
                Dim dbe As Exception = ex
                ErrorHandler.Recover()
            End Try
            ' The recursion sits outside the Try, so a node's children are still refreshed even
            ' when its own refresh failed.
            RefreshNodeCells(tgn_Child)
        Next
    End Sub

    ''' <summary>
    ''' Returns the id of the taxonomy element with the given code, or the default when none is found
    ''' </summary>
    ''' <param name="str_Code">Element code</param>
    Private Function FindOrdinalByCode(ByVal str_Code As String) As Integer
        Dim int_Result As Integer
        ' The element table is filtered on a code column with the given code. Only the first match
        ' is used.
        Dim dr_Match As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(mdl_ds), ManifestDataHolder.GetString2(26277)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(359714), SessionState.ToStr(str_Code), ManifestDataHolder.GetString2(12688)))
        If dr_Match.Length > ManifestKeyHolder.GetInt(348884) Then
            ' The id is read from the first matching row, formatted as a number, converted and
            ' narrowed with CInt.
            int_Result = CInt(IntegerConverter.ToNumber(NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dr_Match(ManifestKeyHolder.GetInt(348888)), ManifestDataHolder.GetString2(26016)))))))
        Else
            ' When no element has this code, a configured default is returned, so callers must
            ' check for it rather than expect an exception.
            int_Result = ManifestKeyHolder.GetInt(348892)
        End If
        Return int_Result
    End Function

    ''' <summary>
    ''' Walks up the parents of an element until its nature is known and returns it, reversed for a negative sign
    ''' </summary>
    ''' <param name="int_ID">Element id</param>
    Private Function ResolveNodeNature(ByVal int_ID As Integer) As String
        Dim str_Nature As String
        ' The sign is read once from the starting element's row and does not change while the loop
        ' walks up to ancestors. If no row has this id, indexing the empty result throws, and with
        ' no Try here the exception reaches the caller.
        Dim int_Sign As Integer = CInt(IntegerConverter.ToNumber(NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(mdl_ds), ManifestDataHolder.GetString2(26277)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(28053), IndexBoxer.Box(int_ID)))(ManifestKeyHolder.GetInt(348896)), ManifestDataHolder.GetString2(219702)))))))
        ' Each pass reads the current element's nature. A value other than the configured
        ' placeholder ends the loop. Otherwise int_ID moves to the element's parent column, the
        ' same column stored in dt_taxonomy as the parent.
        Do
            str_Nature = SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(mdl_ds), ManifestDataHolder.GetString2(26277)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(28053), IndexBoxer.Box(int_ID)))(ManifestKeyHolder.GetInt(348900)), ManifestDataHolder.GetString2(218176))))
            If App.StringComparer.CompareString(str_Nature, ManifestDataHolder.GetString2(459387), ManifestKeyHolder.GetInt(348904) <> 0) <> 0 Then
                Exit Do
            End If
            int_ID = CInt(IntegerConverter.ToNumber(NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(mdl_ds), ManifestDataHolder.GetString2(26277)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(28053), IndexBoxer.Box(int_ID)))(ManifestKeyHolder.GetInt(348908)), ManifestDataHolder.GetString2(128536)))))))
        Loop
        ' Containment is tested on the normalized nature, so a value only has to include a marker.
        ' For example, if element 7 holds the placeholder and its parent 3 holds a nature with the
        ' first marker, the loop stops at 3. The result is then one of the two replacements,
        ' chosen by element 7's sign.
        If StringMatcher.Contains(TextNormalizer.Normalize(str_Nature), ManifestDataHolder.GetString2(218199)) Then
            If int_Sign = ManifestKeyHolder.GetInt(348912) Then
                str_Nature = ManifestDataHolder.GetString2(218228)
            Else
                str_Nature = ManifestDataHolder.GetString2(218210)
            End If
        ElseIf StringMatcher.Contains(TextNormalizer.Normalize(str_Nature), ManifestDataHolder.GetString2(218215)) Then
            If int_Sign = ManifestKeyHolder.GetInt(348916) Then
                str_Nature = ManifestDataHolder.GetString2(218210)
            Else
                str_Nature = ManifestDataHolder.GetString2(218228)
            End If
        End If
        Return str_Nature
    End Function

End Class
