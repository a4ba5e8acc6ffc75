' Builds one level of the equity taxonomy tree and recurses for deeper levels. AddChildNodes
' selects the rows of a taxonomy table whose parent column matches the given id and adds one
' tree-grid node per row. It fills that node's cells from the row and from label, value and
' mapping tables in AppSettings.ExportData. It also records the node's index path in the shared
' PathByParentKey and PathByCode tables, appends a summary row to the form's dt_taxonomy field,
' and then calls itself with the row's own code as the new parent id. _rowSequence is a form-wide
' counter shared across every recursion level, so the order in which nodes are added sets their
' sequence numbers.
Imports App

Partial Public Class frm_GenerateXmlNewCi
    Inherits Form


    ''' <summary>
    ''' nodeeq receives the new children, and intequityid is matched against the parent column of
    ''' the dt_taxonomy parameter. That parameter is a table separate from Me.dt_taxonomy, which
    ''' only receives rows further down. labelLevel0 and labelLevel1 pass through the recursion
    ''' unchanged and are stored in each appended row. An id with no matching rows leaves the tree
    ''' and the tables untouched.
    ''' </summary>
    Private Sub AddChildNodes(nodeeq As AdvancedDataGridView.TreeGridNode, intequityid As Integer, dt_taxonomy As DataTable, Optional level1 As Integer = 0, Optional labelLevel0 As String = "", Optional labelLevel1 As String = "")

        ' The filter text is built from a column name and the id rendered as text. The same filter
        ' is evaluated twice: once here to compare the match count against a looked-up threshold,
        ' and again below to iterate the rows.
        If RowSelector2.Select(dt_taxonomy, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26021), IndexFormatter.ToText(intequityid))).Length > EnumLookup.GetInt(564892) Then

            ' Rows are visited in the order the select returns them. Each row's whole subtree is
            ' finished before the next sibling is added, because the recursive call sits inside
            ' this loop.
            For Each oDr As DataRow In RowSelector2.Select(dt_taxonomy, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26021), IndexFormatter.ToText(intequityid)))
                ' An exception anywhere in this block abandons the rest of the current row and
                ' moves on to the next sibling. A node already added to nodeeq stays in the tree,
                ' even if its cells are only partly filled.
                Try
                    ' args and copyBack are reused for every late-bound call below. They are
                    ' rebuilt before each call so that a value written back by one call cannot
                    ' leak into the next.
                    Dim args As Object()
                    Dim copyBack As Boolean()

                    ' The node's display text comes from one column of the taxonomy row.
                    Dim oNewTreeNode As AdvancedDataGridView.TreeGridNode = nodeeq.Nodes.Add(RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(21130)))
                    ' The node is read back from nodeeq.Nodes by its position counted from the end
                    ' of the collection, using a looked-up offset. That position depends on the
                    ' Add above having appended to the end.
                    Dim oChildNode As AdvancedDataGridView.TreeGridNode = nodeeq.Nodes(nodeeq.Nodes.Count - EnumLookup.GetInt(564908))
                    ' The tag gets a fresh style object for each node, so nodes never share a tag
                    ' instance.
                    NodeTagSetter.SetTag(oChildNode, ListFactory.CreateStyle())
                    ' The first numbered cell holds the current _rowSequence plus a looked-up
                    ' step. It is written before the counter is advanced further down.
                    CellSetter.SetValue(CellCollectionAccessor.GetCell(oChildNode.Cells, EnumLookup.GetInt(564912)), _rowSequence + EnumLookup.GetInt(564916))

                    ' The call below is made by name on the node's Cells collection. Because
                    ' copyBack starts as True, the argument may be written back after the call.
                    ' When the flag is still True, the possibly changed argument is unwrapped and
                    ' stored back in the same column of oDr. The same pattern repeats for every
                    ' args/copyBack pair in this method.
                    args = New Object() {RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(26016))}
                    copyBack = New Boolean() {True}
                    MemberInvoker.CallMember(NodeAccessor.GetCells(oChildNode), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, True)
                    If copyBack(0) Then
                        RowValueWriter.SetRowValue(oDr, ManifestDataHolder.GetString2(26016), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(args(0))))
                    End If

                    ' fullpath is the node's path in tgv_Taxonomy, built with an empty separator
                    ' argument. It is the key for the label lookup below, and it is also passed as
                    ' a cell value.
                    Dim fullpath As String = tgv_Taxonomy.FullPath(oChildNode, "")
                    ' The cell gets the row's key column, converted to a key, then to text, and
                    ' then normalized.
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(oChildNode.Cells, EnumLookup.GetInt(564952)), TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(27604))))))

                    Dim oDrLabel As DataRow
                    ' The label table in ExportData is filtered on the path column plus a second
                    ' fixed condition. When at least the threshold number of rows match, cells
                    ' come from the first selected label row. Otherwise the else branch fills the
                    ' same positions with looked-up defaults.
                    If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(fullpath), ManifestDataHolder.GetString2(12688))).Length > EnumLookup.GetInt(564956) Then

                        ' The select is run a second time to take one row by a looked-up index. If
                        ' the table changed between the two selects, this index could raise, and
                        ' the outer Try would then skip the row.
                        oDrLabel = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(fullpath), ManifestDataHolder.GetString2(12688)))(EnumLookup.GetInt(564960))

                        ' The normalized type column is compared with two fixed strings. Either
                        ' match passes a fixed replacement text. Any other value passes the raw
                        ' column through the copy-back pattern, so a changed value flows back into
                        ' oDr.
                        If AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218199), EnumLookup.GetInt(564964) <> 0) = 0 Then
                            MemberInvoker.CallMember(NodeAccessor.GetCells(oChildNode), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestDataHolder.GetString2(218210)}, Nothing, Nothing, Nothing, True)
                        ElseIf AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218215), EnumLookup.GetInt(564980) <> 0) = 0 Then
                            MemberInvoker.CallMember(NodeAccessor.GetCells(oChildNode), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestDataHolder.GetString2(218228)}, Nothing, Nothing, Nothing, True)
                        Else
                            args = New Object() {RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(218176))}
                            copyBack = New Boolean() {True}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(oChildNode), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, True)
                            If copyBack(0) Then
                                RowValueWriter.SetRowValue(oDr, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(args(0))))
                            End If
                        End If

                        ' Two numeric columns from the label row are cleaned and formatted before
                        ' they are passed in. They are not copied back, because the argument
                        ' arrays are built inline.
                        MemberInvoker.CallMember(NodeAccessor.GetCells(oChildNode), Nothing, ManifestDataHolder.GetString2(218048), New Object() {NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(oDrLabel, ManifestDataHolder.GetString2(19812)))))}, Nothing, Nothing, Nothing, True)
                        MemberInvoker.CallMember(NodeAccessor.GetCells(oChildNode), Nothing, ManifestDataHolder.GetString2(218048), New Object() {NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(oDrLabel, ManifestDataHolder.GetString2(21098)))))}, Nothing, Nothing, Nothing, True)

                        ' After this copy-back call, fullpath is converted to String. Any change
                        ' made during the call is therefore what later code sees, if later code
                        ' reads fullpath.
                        args = New Object() {fullpath}
                        copyBack = New Boolean() {True}
                        MemberInvoker.CallMember(NodeAccessor.GetCells(oChildNode), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            fullpath = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(0)), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        ' These two columns of oDr are passed in the same order in both branches.
                        ' Cell order is positional, so the calls must keep this sequence in both
                        ' places.
                        args = New Object() {RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(128439))}
                        copyBack = New Boolean() {True}
                        MemberInvoker.CallMember(NodeAccessor.GetCells(oChildNode), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            RowValueWriter.SetRowValue(oDr, ManifestDataHolder.GetString2(128439), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(args(0))))
                        End If

                        args = New Object() {RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(219702))}
                        copyBack = New Boolean() {True}
                        MemberInvoker.CallMember(NodeAccessor.GetCells(oChildNode), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            RowValueWriter.SetRowValue(oDr, ManifestDataHolder.GetString2(219702), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(args(0))))
                        End If

                        ' The type column is passed a second time, here through the other member
                        ' name. Any value written back by the earlier call in this branch is the
                        ' value sent now.
                        args = New Object() {RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(218176))}
                        copyBack = New Boolean() {True}
                        MemberInvoker.CallMember(NodeAccessor.GetCells(oChildNode), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            RowValueWriter.SetRowValue(oDr, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(args(0))))
                        End If

                        ' A third numeric column of the label row is formatted and passed as a
                        ' single value.
                        MemberInvoker.CallMember(NodeAccessor.GetCells(oChildNode), Nothing, ManifestDataHolder.GetString2(32923), New Object() {NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(oDrLabel, ManifestDataHolder.GetString2(148082)))))}, Nothing, Nothing, Nothing, True)

                        ' When the label row's key column is not empty after cleaning, its text
                        ' goes straight into the cell. Otherwise the cell is derived from another
                        ' cell of the same node by removing five fixed substrings, one after
                        ' another.
                        If AppHelpers.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(oDrLabel, ManifestDataHolder.GetString2(27604))))), "", EnumLookup.GetInt(565192) <> 0) <> 0 Then
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(oChildNode.Cells, EnumLookup.GetInt(565196)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(oDrLabel, ManifestDataHolder.GetString2(27604))))))
                        Else
                            ' The replacements nest, so each one works on the result of the one
                            ' inside it. Removing one substring can bring text together that a
                            ' later replacement then matches.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(oChildNode.Cells, EnumLookup.GetInt(565200)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(oChildNode.Cells, EnumLookup.GetInt(565204)))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                        End If

                    Else

                        ' With no label row, the type column is handled the same way as in the
                        ' label branch. That keeps both branches producing the same cell layout.
                        If AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218199), EnumLookup.GetInt(565208) <> 0) = 0 Then
                            MemberInvoker.CallMember(NodeAccessor.GetCells(oChildNode), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestDataHolder.GetString2(218210)}, Nothing, Nothing, Nothing, True)
                        ElseIf AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218215), EnumLookup.GetInt(565224) <> 0) = 0 Then
                            MemberInvoker.CallMember(NodeAccessor.GetCells(oChildNode), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestDataHolder.GetString2(218228)}, Nothing, Nothing, Nothing, True)
                        Else
                            args = New Object() {RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(218176))}
                            copyBack = New Boolean() {True}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(oChildNode), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, True)
                            If copyBack(0) Then
                                RowValueWriter.SetRowValue(oDr, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(args(0))))
                            End If
                        End If

                        ' In place of the label row's two formatted numbers, two looked-up
                        ' integers are passed. This keeps the argument count and order the same as
                        ' in the label branch.
                        MemberInvoker.CallMember(NodeAccessor.GetCells(oChildNode), Nothing, ManifestDataHolder.GetString2(218048), New Object() {EnumLookup.GetInt(565280)}, Nothing, Nothing, Nothing, True)
                        MemberInvoker.CallMember(NodeAccessor.GetCells(oChildNode), Nothing, ManifestDataHolder.GetString2(218048), New Object() {EnumLookup.GetInt(565296)}, Nothing, Nothing, Nothing, True)

                        ' Same path copy-back as in the label branch. From here on, the two
                        ' branches differ only in the single value passed after the type column.
                        args = New Object() {fullpath}
                        copyBack = New Boolean() {True}
                        MemberInvoker.CallMember(NodeAccessor.GetCells(oChildNode), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            fullpath = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(args(0)), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        args = New Object() {RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(128439))}
                        copyBack = New Boolean() {True}
                        MemberInvoker.CallMember(NodeAccessor.GetCells(oChildNode), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            RowValueWriter.SetRowValue(oDr, ManifestDataHolder.GetString2(128439), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(args(0))))
                        End If

                        args = New Object() {RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(219702))}
                        copyBack = New Boolean() {True}
                        MemberInvoker.CallMember(NodeAccessor.GetCells(oChildNode), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            RowValueWriter.SetRowValue(oDr, ManifestDataHolder.GetString2(219702), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(args(0))))
                        End If

                        args = New Object() {RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(218176))}
                        copyBack = New Boolean() {True}
                        MemberInvoker.CallMember(NodeAccessor.GetCells(oChildNode), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            RowValueWriter.SetRowValue(oDr, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(args(0))))
                        End If

                        MemberInvoker.CallMember(NodeAccessor.GetCells(oChildNode), Nothing, ManifestDataHolder.GetString2(32923), New Object() {EnumLookup.GetInt(565440)}, Nothing, Nothing, Nothing, True)

                        ' This branch always derives the cell by stripping the five substrings. It
                        ' has no label key to prefer over that derived text.
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(oChildNode.Cells, EnumLookup.GetInt(565448)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(oChildNode.Cells, EnumLookup.GetInt(565452)))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                    End If

                    ' FillNodeName runs after every cell position has been populated in both
                    ' branches. It sees the node's final cell values, not partial ones.
                    FillNodeName(oChildNode)

                    ' Each Contains test is turned into 1 or 0 and compared with its own looked-up
                    ' value. The results are combined with non-short-circuit And, so all three
                    ' tests run every time. The style is applied only when all three comparisons
                    ' hold.
                    If If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(129509)), 1, 0) = EnumLookup.GetInt(565456) And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(158472)), 1, 0) = EnumLookup.GetInt(565460) And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(158501)), 1, 0) = EnumLookup.GetInt(565464) Then
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(oChildNode), NodeStyleColorProvider.CreateDefault())
                    End If

                    Dim hasKeyword As Boolean = StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(oChildNode.Cells, EnumLookup.GetInt(565468))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(368631)))

                    ' PathByParentKey keeps the first index path seen for each cell key. Later
                    ' nodes with the same key leave the stored path unchanged.
                    If HashLookup.GetValue(PathByParentKey, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(oChildNode), New Object() {EnumLookup.GetInt(565480)}, Nothing))) Is Nothing Then
                        HashAdder.AddEntry(PathByParentKey, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(oChildNode), New Object() {EnumLookup.GetInt(565492)}, Nothing)), tgv_Taxonomy.FullIndexPath(oChildNode))
                    End If

                    ' PathByCode also keeps only the first node per code. A repeated code instead
                    ' adds a line to PathBuilder made of the code, the row's name column and a
                    ' parent cell value, joined by a separator and ended with a terminator. For
                    ' example, a second row with code 7 named Revenue under a parent cell Sales
                    ' appends 7, Revenue and Sales in that order.
                    If HashLookup.GetValue(PathByCode, KeyConverter.ToKey(RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                        HashAdder.AddEntry(PathByCode, KeyConverter.ToKey(RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(oChildNode))
                    Else
                        TextAppender.Append(PathBuilder, StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(26016)), ManifestDataHolder.GetString2(43338)), RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(21130))), ManifestDataHolder.GetString2(43338)), CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(oChildNode.Parent.Cells, EnumLookup.GetInt(565496)))), ManifestDataHolder.GetString2(58765)))
                    End If

                    ' The cell is cleared first, so a failed or empty lookup leaves it empty
                    ' rather than holding an earlier value. The empty Catch confines a lookup
                    ' failure to this one cell and does not abandon the row.
                    Try
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(oChildNode.Cells, EnumLookup.GetInt(565500)), "")
                        ' The value table is filtered by the node's key cell and the Original
                        ' marker. The text of a selected row's value column goes into the cell.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(NodeAccessor.GetCells(oChildNode), New Object() {EnumLookup.GetInt(565512)}, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.Original)).Length > EnumLookup.GetInt(565516) Then
                            Dim oDrOriginal As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(NodeAccessor.GetCells(oChildNode), New Object() {EnumLookup.GetInt(565528)}, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.Original))(EnumLookup.GetInt(565532))
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(oChildNode.Cells, EnumLookup.GetInt(565536)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(oDrOriginal, ManifestDataHolder.GetString2(19943))))))
                        End If
                    Catch ex As Exception
                    End Try

                    ' Same lookup as above, but filtered by the Current marker and written to its
                    ' own cell.
                    Try
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(oChildNode.Cells, EnumLookup.GetInt(565540)), "")
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(NodeAccessor.GetCells(oChildNode), New Object() {EnumLookup.GetInt(565552)}, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.Current)).Length > EnumLookup.GetInt(565556) Then
                            Dim oDrCurrent As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(NodeAccessor.GetCells(oChildNode), New Object() {EnumLookup.GetInt(565568)}, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.Current))(EnumLookup.GetInt(565572))
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(oChildNode.Cells, EnumLookup.GetInt(565576)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(oDrCurrent, ManifestDataHolder.GetString2(19943))))))
                        End If
                    Catch ex As Exception
                    End Try

                    ' Every mapping row with the node's key and the Original marker adds its
                    ' amount to a cell. The cell is read back before each addition, so the total
                    ' builds up across the loop.
                    Dim oDrOriginalMappings As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(NodeAccessor.GetCells(oChildNode), New Object() {EnumLookup.GetInt(565588)}, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.Original))
                    For Each oDrMapping As DataRow In oDrOriginalMappings
                        ' Example: if the cell holds 40 and two mapping rows carry 100 and 250,
                        ' the cell ends at 390. With no matching rows, the cell keeps whatever
                        ' value it already had.
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(oChildNode.Cells, EnumLookup.GetInt(565596)), DoubleConverter.ToDouble(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(oChildNode.Cells, EnumLookup.GetInt(565600))))) + DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(oDrMapping, ManifestDataHolder.GetString2(21383)))))
                    Next

                    ' Current mappings are totalled into their own cell in the same way,
                    ' independently of the Original total.
                    Dim oDrCurrentMappings As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(NodeAccessor.GetCells(oChildNode), New Object() {EnumLookup.GetInt(565616)}, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.Current))
                    For Each oDrMapping As DataRow In oDrCurrentMappings
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(oChildNode.Cells, EnumLookup.GetInt(565624)), DoubleConverter.ToDouble(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(oChildNode.Cells, EnumLookup.GetInt(565628))))) + DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(oDrMapping, ManifestDataHolder.GetString2(21383)))))
                    Next

                    ' The counter advances only after this node's cells are complete. The value
                    ' passed to the recursive call and the row appended next both use the advanced
                    ' number.
                    _rowSequence = _rowSequence + EnumLookup.GetInt(565636)

                    ' The row fields are positional and must match the column order of
                    ' Me.dt_taxonomy. They are: the new sequence number, the row's code as a
                    ' double, a parent cell, another numeric column, three text columns, a node
                    ' cell, labelLevel0, an empty field, labelLevel1, a formatted cell value, the
                    ' key column and a parent cell value.
                    Dim rowValues As Object() = New Object() {
                        _rowSequence,
                        DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(26016)))),
                        LateIndexReader.InvokeGet(NodeAccessor.GetCells(oChildNode.Parent), New Object() {EnumLookup.GetInt(565664)}, Nothing),
                        DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(128536)))),
                        RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(21130)),
                        RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(128399)),
                        RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(28060)),
                        LateIndexReader.InvokeGet(NodeAccessor.GetCells(oChildNode), New Object() {EnumLookup.GetInt(565696)}, Nothing),
                        labelLevel0,
                        "",
                        labelLevel1,
                        NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(oChildNode.Cells, EnumLookup.GetInt(565716)))))),
                        RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(27604)),
                        CellAccessor.GetValue(CellCollectionAccessor.GetCell(oChildNode.Parent.Cells, EnumLookup.GetInt(565728)))}
                    ' The row goes into Me.dt_taxonomy, the form's table, not into the dt_taxonomy
                    ' parameter that is being enumerated. Changes are accepted right after each
                    ' add, so every appended row is left marked unchanged.
                    RowAdder.AddRow(RowCollectionProvider.GetRows(Me.dt_taxonomy), rowValues)
                    TableChangesAccepter.AcceptChanges(Me.dt_taxonomy)

                    ' Recursion uses this row's code, converted to Integer, as the next parent id,
                    ' and passes along the same source table and labels. Example: a row with code
                    ' 42 becomes a node, and rows whose parent column reads 42 are then added
                    ' beneath it.
                    AddChildNodes(oChildNode, IntConverter.ToInteger(RowFieldReader.GetColumnValue(oDr, ManifestDataHolder.GetString2(26016))), dt_taxonomy, _rowSequence, labelLevel0, labelLevel1)

                    ' Children exist only after the recursive call returns. This second styling
                    ' step applies only to nodes that gained at least one child.
                    If oChildNode.HasChildren Then
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(oChildNode), NodeStyleColorProvider.CreateDefault())
                    End If

                Catch ex As Exception
                End Try
            Next
        End If

    End Sub


End Class
