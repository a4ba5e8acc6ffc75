' Fills a tree grid with taxonomy rows, one nesting level at a time, and records every node it
' creates in a flat table and a path lookup. PopulateNodes is the only entry point and calls
' itself in three ways: it re-walks nodes that already exist, it passes through a level without
' creating a node, and it builds the nodes for one level before descending into each of them. Each
' new node is filled from its taxonomy row and, when one exists, from a matching detail row in
' ModelDataSet, mostly through late-bound calls on the node's cell collection. Amounts from a
' second ModelDataSet table are then summed into the node for the combo-selected item. The
' form-level RowSequence counter, LabelPathIndex and dt_taxonomy are shared by every recursive
' call, so nodes are numbered and recorded in depth-first order.
Imports AdvancedDataGridView
Imports App

Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes one of three paths. If parentNode already has children, they are re-walked. If the row
    ''' count for levelNumber equals a configured count, the level is passed through without a node.
    ''' Otherwise a node is added under parentNode for each row at levelNumber, and the method
    ''' recurses into it. The mode, groupName and roleName arguments are handed unchanged to every
    ''' recursive call. parentId is only replaced when descending into a new node, so all nodes
    ''' created by one loop share the parentId they were given.
    ''' </summary>
    Private Sub PopulateNodes(ByVal parentNode As TreeGridNode, ByVal levelNumber As Integer, ByVal taxonomyTable As DataTable, ByVal nodeType As String, Optional ByVal mode As Integer = 2, Optional ByVal parentId As Integer = 0, Optional ByVal groupName As String = "", Optional ByVal roleName As String = "")
        ' Existing children take priority over the taxonomy table, so a parent that already has
        ' nodes gets none added here from levelNumber. Only its descendants are visited.
        If parentNode.HasChildren Then
            For Each childNode As TreeGridNode In parentNode.Nodes

                ' Every existing child receives the same levelNumber and parentId as its parent
                ' rather than a level of its own, so the leaf nodes under it all look up the same
                ' set of rows.
                PopulateNodes(childNode, levelNumber, taxonomyTable, nodeType, mode, parentId, groupName, roleName)

                ' The style call is made only after the child's subtree has been processed, so it
                ' sees any children that the recursion just added.
                If childNode.HasChildren Then
                    ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(childNode), NodeStyleColorProvider.CreateDefault())
                End If

            Next

        ElseIf RowSelector2.[Select](taxonomyTable, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26021), IndexFormatter.ToText(levelNumber))).Length = ManifestKeyHolder.GetInt(263808) Then
            ' The same filter is run twice: once to count the rows and once to pick one of them.
            ' The picked row's value in the key column becomes the new level for the same
            ' parentNode. For example, if the picked row's key is 40, the rows whose level column
            ' equals 40 are loaded directly under parentNode, and no node is created for the row
            ' itself.
            PopulateNodes(parentNode, IntConverter.ToInteger(RowFieldReader.GetColumnValue(RowSelector2.[Select](taxonomyTable, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26021), IndexFormatter.ToText(levelNumber)))(ManifestKeyHolder.GetInt(263812)), ManifestDataHolder.GetString2(26016))), taxonomyTable, nodeType, mode, parentId, groupName, roleName)
            ' The method returns only when the pass-through added children. Otherwise it falls to
            ' the end of the If block and also returns, so the two cases end the same way apart
            ' from the style call.
            If parentNode.HasChildren Then
                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(parentNode), NodeStyleColorProvider.CreateDefault())
                Exit Sub
            End If

        Else
            ' The non-short-circuit And evaluates the row count even when mode differs. The
            ' delegation happens only when both the count and mode match their configured values.
            If RowSelector2.[Select](taxonomyTable, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26021), IndexFormatter.ToText(levelNumber))).Length = ManifestKeyHolder.GetInt(263816) And mode = ManifestKeyHolder.GetInt(263820) Then
                ' Hands the whole level to PopulateTaxonomyNodes, starting from _rootIndex and
                ' using the text of one of parentNode's cells. Nothing from this method's loop
                ' runs in this case.
                PopulateTaxonomyNodes(parentNode, _rootIndex, taxonomyTable, parentId, StringConverter.ToText(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(parentNode.Cells, ManifestKeyHolder.GetInt(263824)))), roleName)
                Exit Sub
            End If

            ' Rows come from a sorted selection, so siblings are added, numbered by RowSequence
            ' and recorded in dt_taxonomy in that sort order.
            For Each taxonomyRow As DataRow In RowSelector.SelectRows(taxonomyTable, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26021), IndexFormatter.ToText(levelNumber)), ManifestDataHolder.GetString2(128608))
                ' The empty Catch skips any row that throws. Steps already taken for that row stay
                ' in place, such as the node added to the grid, the RowSequence increment or the
                ' dt_taxonomy row. The loop then moves on to the next sibling.
                Try
                    Dim isMatch As Boolean = StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(21130)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(368471))) And App.StringComparer.CompareString(roleName, ManifestDataHolder.GetString2(368508), ManifestKeyHolder.GetInt(263832) <> 0) = ManifestKeyHolder.GetInt(263836)

                    Dim childNodes As TreeGridNodeCollection = parentNode.Nodes
                    Dim nodeValues(ManifestKeyHolder.GetInt(263840) - 1) As Object
                    nodeValues(ManifestKeyHolder.GetInt(263844)) = RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(21130))
                    ' The value array only fills the one label slot. All other cells of the new
                    ' node start from whatever defaults the grid's Add gives them.
                    Dim addedNode As TreeGridNode = childNodes.Add(nodeValues)
                    ' The node just added is fetched again by its position counted back from the
                    ' end of parentNode.Nodes, rather than from the value Add returned.
                    Dim newNode As TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - ManifestKeyHolder.GetInt(263848))
                    ' The tag is set before any cells are filled, so each node carries a new
                    ' object from ListFactory.CreateStyle.
                    NodeTagSetter.SetTag(newNode, ListFactory.CreateStyle())

                    Dim callTarget As Object
                    Dim callArgs As Object()
                    Dim copyBack As Boolean()
                    Dim indexArgs As Object()
                    Dim conceptCode As String
                    Dim sourceRow As DataRow

                    ' This is the late-bound call pattern used throughout: the node's cell
                    ' collection is the target, and the member name and argument come from the
                    ' arrays. When the copy-back flag is set after the call, the possibly changed
                    ' argument is stored back into its source, here the taxonomy row's key column.
                    callTarget = NodeAccessor.GetCells(newNode)
                    callArgs = New Object(ManifestKeyHolder.GetInt(263852) - 1) {}
                    sourceRow = taxonomyRow
                    callArgs(ManifestKeyHolder.GetInt(263856)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(26016))
                    copyBack = New Boolean(ManifestKeyHolder.GetInt(263860) - 1) {}
                    copyBack(ManifestKeyHolder.GetInt(263864)) = ManifestKeyHolder.GetInt(263868) <> 0
                    ' The flag array passed here lets MemberInvoker report whether the argument
                    ' came back by reference. The If that follows writes back only in that case.
                    MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(263872) <> 0)
                    If copyBack(ManifestKeyHolder.GetInt(263876)) Then
                        RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(26016), callArgs(ManifestKeyHolder.GetInt(263880)))
                    End If

                    ' conceptCode is read back from the cells through a late-bound index get,
                    ' after the previous call. It is the key used next to look up the detail row.
                    callTarget = NodeAccessor.GetCells(newNode)
                    indexArgs = New Object(ManifestKeyHolder.GetInt(263884) - 1) {}
                    indexArgs(ManifestKeyHolder.GetInt(263888)) = ManifestKeyHolder.GetInt(263892)
                    ' StringConverter.ToText turns the indexed cell content into text. Both the
                    ' detail-table filter and the later cell call use this string.
                    conceptCode = StringConverter.ToText(LateIndexReader.InvokeGet(callTarget, indexArgs, Nothing))
                    ' The cell is set from the row's column in normalized key form. The detail
                    ' branch below may overwrite it with the detail row's own value.
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(newNode.Cells, ManifestKeyHolder.GetInt(263896)), TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(27604))))))

                    Dim detailRow As DataRow
                    ' The detail filter combines a column name, the quoted concept code and a
                    ' trailing fragment. The detail branch runs only when more matches exist than
                    ' the configured threshold.
                    If RowSelector2.[Select](TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(conceptCode), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(263900) Then
                        ' The same query is run a second time to pick one of its matches by a
                        ' configured position. If the two queries disagreed, the index could fall
                        ' outside the array, and the row would end in the Catch.
                        detailRow = RowSelector2.[Select](TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(conceptCode), ManifestDataHolder.GetString2(12688)))(ManifestKeyHolder.GetInt(263904))

                        ' The taxonomy row's formatted value in this column is compared with a
                        ' configured constant. On a match, the incoming nodeType is passed through
                        ' unchanged in place of one of the two fixed strings below.
                        If NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(219702)))) = ManifestKeyHolder.GetConstant(263908) Then
                            callTarget = NodeAccessor.GetCells(newNode)
                            callArgs = New Object(ManifestKeyHolder.GetInt(263916) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(263920)) = nodeType
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(263924) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(263928)) = ManifestKeyHolder.GetInt(263932) <> 0
                            MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(263936) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(263940)) Then
                                ' Because nodeType is a ByVal parameter, a copied-back value
                                ' replaces it for all later rows in this loop, not just for this
                                ' node. The new value also feeds the recursive call.
                                nodeType = DirectCast(ValueTypeChanger.ChangeType(callArgs(ManifestKeyHolder.GetInt(263944)), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If
                        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(nodeType)), ManifestDataHolder.GetString2(368621), ManifestKeyHolder.GetInt(263948) <> 0) = 0 Then
                            callTarget = NodeAccessor.GetCells(newNode)
                            callArgs = New Object(ManifestKeyHolder.GetInt(263952) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(263956)) = ManifestDataHolder.GetString2(218228)
                            ' No copy-back array is passed here, so this fixed-string call cannot
                            ' change nodeType.
                            MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(263960) <> 0)
                        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(nodeType)), ManifestDataHolder.GetString2(368626), ManifestKeyHolder.GetInt(263964) <> 0) = 0 Then
                            callTarget = NodeAccessor.GetCells(newNode)
                            callArgs = New Object(ManifestKeyHolder.GetInt(263968) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(263972)) = ManifestDataHolder.GetString2(218210)
                            MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(263976) <> 0)
                        Else
                            ' The fallback forwards the current nodeType, and a value copied back
                            ' replaces it for the rest of the loop.
                            callTarget = NodeAccessor.GetCells(newNode)
                            callArgs = New Object(ManifestKeyHolder.GetInt(263980) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(263984)) = nodeType
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(263988) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(263992)) = ManifestKeyHolder.GetInt(263996) <> 0
                            MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(264000) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(264004)) Then
                                nodeType = DirectCast(ValueTypeChanger.ChangeType(callArgs(ManifestKeyHolder.GetInt(264008)), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If
                        End If

                        ' The two numeric columns of the detail row are formatted after cleaning.
                        ' They go to the cells through a call that has no copy-back, so the detail
                        ' row itself is never written here.
                        callTarget = NodeAccessor.GetCells(newNode)
                        callArgs = New Object(ManifestKeyHolder.GetInt(264012) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(264016)) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(detailRow, ManifestDataHolder.GetString2(19812))))
                        MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(264020) <> 0)

                        callTarget = NodeAccessor.GetCells(newNode)
                        callArgs = New Object(ManifestKeyHolder.GetInt(264024) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(264028)) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(detailRow, ManifestDataHolder.GetString2(21098))))
                        MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(264032) <> 0)

                        ' A value copied back from this call replaces conceptCode. Only the later
                        ' cell writes in this block see the change, because the detail row was
                        ' already chosen.
                        callTarget = NodeAccessor.GetCells(newNode)
                        callArgs = New Object(ManifestKeyHolder.GetInt(264036) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(264040)) = conceptCode
                        copyBack = New Boolean(ManifestKeyHolder.GetInt(264044) - 1) {}
                        copyBack(ManifestKeyHolder.GetInt(264048)) = ManifestKeyHolder.GetInt(264052) <> 0
                        MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(264056) <> 0)
                        If copyBack(ManifestKeyHolder.GetInt(264060)) Then
                            conceptCode = DirectCast(ValueTypeChanger.ChangeType(callArgs(ManifestKeyHolder.GetInt(264064)), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        ' When the callee returns the argument by reference, this column of the
                        ' taxonomy row is overwritten, so the source table can change while its
                        ' rows are being loaded.
                        callTarget = NodeAccessor.GetCells(newNode)
                        callArgs = New Object(ManifestKeyHolder.GetInt(264068) - 1) {}
                        sourceRow = taxonomyRow
                        callArgs(ManifestKeyHolder.GetInt(264072)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(128439))
                        copyBack = New Boolean(ManifestKeyHolder.GetInt(264076) - 1) {}
                        copyBack(ManifestKeyHolder.GetInt(264080)) = ManifestKeyHolder.GetInt(264084) <> 0
                        MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(264088) <> 0)
                        If copyBack(ManifestKeyHolder.GetInt(264092)) Then
                            RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(128439), callArgs(ManifestKeyHolder.GetInt(264096)))
                        End If

                        ' The same write-back rule applies to this column, which is also the one
                        ' the constant test above reads. A copied-back value is therefore what a
                        ' later reading of this row sees.
                        callTarget = NodeAccessor.GetCells(newNode)
                        callArgs = New Object(ManifestKeyHolder.GetInt(264100) - 1) {}
                        sourceRow = taxonomyRow
                        callArgs(ManifestKeyHolder.GetInt(264104)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(219702))
                        copyBack = New Boolean(ManifestKeyHolder.GetInt(264108) - 1) {}
                        copyBack(ManifestKeyHolder.GetInt(264112)) = ManifestKeyHolder.GetInt(264116) <> 0
                        MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(264120) <> 0)
                        If copyBack(ManifestKeyHolder.GetInt(264124)) Then
                            RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(219702), callArgs(ManifestKeyHolder.GetInt(264128)))
                        End If

                        ' nodeType goes through the cells once more, and a value copied back again
                        ' replaces it for later siblings.
                        callTarget = NodeAccessor.GetCells(newNode)
                        callArgs = New Object(ManifestKeyHolder.GetInt(264132) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(264136)) = nodeType
                        copyBack = New Boolean(ManifestKeyHolder.GetInt(264140) - 1) {}
                        copyBack(ManifestKeyHolder.GetInt(264144)) = ManifestKeyHolder.GetInt(264148) <> 0
                        MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(264152) <> 0)
                        If copyBack(ManifestKeyHolder.GetInt(264156)) Then
                            nodeType = DirectCast(ValueTypeChanger.ChangeType(callArgs(ManifestKeyHolder.GetInt(264160)), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        ' The detail row's remaining numeric column is cleaned and formatted like
                        ' the other detail values before the call.
                        callTarget = NodeAccessor.GetCells(newNode)
                        callArgs = New Object(ManifestKeyHolder.GetInt(264164) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(264168)) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(detailRow, ManifestDataHolder.GetString2(148082))))
                        MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(264172) <> 0)

                        ' A non-empty detail value takes precedence for this cell. Only an empty
                        ' one leads to the derived text in the Else branch.
                        If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(detailRow, ManifestDataHolder.GetString2(27604)))), "", ManifestKeyHolder.GetInt(264176) <> 0) <> 0 Then
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(newNode.Cells, ManifestKeyHolder.GetInt(264180)), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(detailRow, ManifestDataHolder.GetString2(27604)))))
                        Else
                            ' The text is derived from another of the node's cells by removing
                            ' five configured substrings in turn. For example, if that cell holds
                            ' a label plus two of those substrings, only the label remains.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(newNode.Cells, ManifestKeyHolder.GetInt(264184)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(newNode.Cells, ManifestKeyHolder.GetInt(264188))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                        End If
                    Else
                        ' Without a detail row, the same three-way choice is made on nodeType, but
                        ' the numeric cells are filled with configured constants in place of
                        ' detail values.
                        If NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(219702)))) = ManifestKeyHolder.GetConstant(264192) Then
                            callTarget = NodeAccessor.GetCells(newNode)
                            callArgs = New Object(ManifestKeyHolder.GetInt(264200) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(264204)) = nodeType
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(264208) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(264212)) = ManifestKeyHolder.GetInt(264216) <> 0
                            MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(264220) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(264224)) Then
                                nodeType = DirectCast(ValueTypeChanger.ChangeType(callArgs(ManifestKeyHolder.GetInt(264228)), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If
                        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(nodeType)), ManifestDataHolder.GetString2(368621), ManifestKeyHolder.GetInt(264232) <> 0) = 0 Then
                            callTarget = NodeAccessor.GetCells(newNode)
                            callArgs = New Object(ManifestKeyHolder.GetInt(264236) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(264240)) = ManifestDataHolder.GetString2(218228)
                            MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(264244) <> 0)
                        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(nodeType)), ManifestDataHolder.GetString2(368626), ManifestKeyHolder.GetInt(264248) <> 0) = 0 Then
                            callTarget = NodeAccessor.GetCells(newNode)
                            callArgs = New Object(ManifestKeyHolder.GetInt(264252) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(264256)) = ManifestDataHolder.GetString2(218210)
                            MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(264260) <> 0)
                        Else
                            callTarget = NodeAccessor.GetCells(newNode)
                            callArgs = New Object(ManifestKeyHolder.GetInt(264264) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(264268)) = nodeType
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(264272) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(264276)) = ManifestKeyHolder.GetInt(264280) <> 0
                            MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(264284) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(264288)) Then
                                nodeType = DirectCast(ValueTypeChanger.ChangeType(callArgs(ManifestKeyHolder.GetInt(264292)), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If
                        End If

                        ' Configured numbers take the place of the two detail columns used in the
                        ' other branch.
                        callTarget = NodeAccessor.GetCells(newNode)
                        callArgs = New Object(ManifestKeyHolder.GetInt(264296) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(264300)) = ManifestKeyHolder.GetInt(264304)
                        MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(264308) <> 0)

                        callTarget = NodeAccessor.GetCells(newNode)
                        callArgs = New Object(ManifestKeyHolder.GetInt(264312) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(264316)) = ManifestKeyHolder.GetInt(264320)
                        MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(264324) <> 0)

                        ' conceptCode can still be replaced by copy-back, even though no detail
                        ' row depends on it in this branch.
                        callTarget = NodeAccessor.GetCells(newNode)
                        callArgs = New Object(ManifestKeyHolder.GetInt(264328) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(264332)) = conceptCode
                        copyBack = New Boolean(ManifestKeyHolder.GetInt(264336) - 1) {}
                        copyBack(ManifestKeyHolder.GetInt(264340)) = ManifestKeyHolder.GetInt(264344) <> 0
                        MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(264348) <> 0)
                        If copyBack(ManifestKeyHolder.GetInt(264352)) Then
                            conceptCode = DirectCast(ValueTypeChanger.ChangeType(callArgs(ManifestKeyHolder.GetInt(264356)), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        ' As in the detail branch, the two taxonomy columns are written back to
                        ' the row when the callee changes them.
                        callTarget = NodeAccessor.GetCells(newNode)
                        callArgs = New Object(ManifestKeyHolder.GetInt(264360) - 1) {}
                        sourceRow = taxonomyRow
                        callArgs(ManifestKeyHolder.GetInt(264364)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(128439))
                        copyBack = New Boolean(ManifestKeyHolder.GetInt(264368) - 1) {}
                        copyBack(ManifestKeyHolder.GetInt(264372)) = ManifestKeyHolder.GetInt(264376) <> 0
                        MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(264380) <> 0)
                        If copyBack(ManifestKeyHolder.GetInt(264384)) Then
                            RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(128439), callArgs(ManifestKeyHolder.GetInt(264388)))
                        End If

                        callTarget = NodeAccessor.GetCells(newNode)
                        callArgs = New Object(ManifestKeyHolder.GetInt(264392) - 1) {}
                        sourceRow = taxonomyRow
                        callArgs(ManifestKeyHolder.GetInt(264396)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(219702))
                        copyBack = New Boolean(ManifestKeyHolder.GetInt(264400) - 1) {}
                        copyBack(ManifestKeyHolder.GetInt(264404)) = ManifestKeyHolder.GetInt(264408) <> 0
                        MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(264412) <> 0)
                        If copyBack(ManifestKeyHolder.GetInt(264416)) Then
                            RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(219702), callArgs(ManifestKeyHolder.GetInt(264420)))
                        End If

                        ' This is the last point where nodeType can change for this row. The
                        ' recursive call below reads its type from a cell rather than from this
                        ' variable.
                        callTarget = NodeAccessor.GetCells(newNode)
                        callArgs = New Object(ManifestKeyHolder.GetInt(264424) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(264428)) = nodeType
                        copyBack = New Boolean(ManifestKeyHolder.GetInt(264432) - 1) {}
                        copyBack(ManifestKeyHolder.GetInt(264436)) = ManifestKeyHolder.GetInt(264440) <> 0
                        MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(264444) <> 0)
                        If copyBack(ManifestKeyHolder.GetInt(264448)) Then
                            nodeType = DirectCast(ValueTypeChanger.ChangeType(callArgs(ManifestKeyHolder.GetInt(264452)), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        callTarget = NodeAccessor.GetCells(newNode)
                        callArgs = New Object(ManifestKeyHolder.GetInt(264456) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(264460)) = ManifestKeyHolder.GetInt(264464)
                        MemberInvoker.CallMember(callTarget, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(264468) <> 0)

                        ' With no detail row there is no alternative source, so this cell always
                        ' receives the derived text with the five substrings removed.
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(newNode.Cells, ManifestKeyHolder.GetInt(264472)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(newNode.Cells, ManifestKeyHolder.GetInt(264476))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                    End If

                    ' Runs after all cells are filled and before the amounts are summed, so it
                    ' sees the cell values from the row and detail data only.
                    RefreshNodeValue(newNode)

                    ' The same column is cleaned and normalized three times, and each Contains
                    ' result is turned into 1 or 0 and compared with its own configured value. The
                    ' style call runs only when all three comparisons hold, and the
                    ' non-short-circuit And evaluates all three.
                    If (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(264480)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(264484)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(158501)), 1, 0) = ManifestKeyHolder.GetInt(264488)) Then
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(newNode), NodeStyleColorProvider.CreateDefault())
                    End If

                    Dim isTagged As Boolean = StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(newNode.Cells, ManifestKeyHolder.GetInt(264492))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(368631)))

                    ' LabelPathIndex maps a cell's key to the node's full index path in
                    ' tgv_Taxonomy.
                    Dim pathIndex As Hashtable = LabelPathIndex
                    callTarget = NodeAccessor.GetCells(newNode)
                    indexArgs = New Object(ManifestKeyHolder.GetInt(264496) - 1) {}
                    indexArgs(ManifestKeyHolder.GetInt(264500)) = ManifestKeyHolder.GetInt(264504)
                    ' An entry is added only when the key is absent, so the first node seen with a
                    ' given key keeps its path. Later duplicates do not replace it.
                    If HashLookup.GetValue(pathIndex, KeyConverter.ToKey(LateIndexReader.InvokeGet(callTarget, indexArgs, Nothing))) Is Nothing Then
                        pathIndex = LabelPathIndex
                        callTarget = NodeAccessor.GetCells(newNode)
                        indexArgs = New Object(ManifestKeyHolder.GetInt(264508) - 1) {}
                        indexArgs(ManifestKeyHolder.GetInt(264512)) = ManifestKeyHolder.GetInt(264516)
                        ' FullIndexPath is taken after the node has been added to the grid, so the
                        ' path stored already includes this node's position.
                        HashAdder.AddEntry(pathIndex, KeyConverter.ToKey(LateIndexReader.InvokeGet(callTarget, indexArgs, Nothing)), tgv_Taxonomy.FullIndexPath(newNode))
                    End If

                    ' The filter is built from seven parts joined in order: a fragment, the node's
                    ' key, a fragment, the selected item's data, a fragment and the scenario
                    ' value.
                    Dim amountTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130))
                    Dim filterParts(ManifestKeyHolder.GetInt(264520) - 1) As String
                    filterParts(ManifestKeyHolder.GetInt(264524)) = ManifestDataHolder.GetString2(12716)
                    Dim partIndex As Integer = ManifestKeyHolder.GetInt(264528)
                    callTarget = NodeAccessor.GetCells(newNode)
                    indexArgs = New Object(ManifestKeyHolder.GetInt(264532) - 1) {}
                    indexArgs(ManifestKeyHolder.GetInt(264536)) = ManifestKeyHolder.GetInt(264540)
                    filterParts(partIndex) = SessionState.ToStr(LateIndexReader.InvokeGet(callTarget, indexArgs, Nothing))
                    filterParts(ManifestKeyHolder.GetInt(264544)) = ManifestDataHolder.GetString2(387351)
                    ' The selected item in cmb_Name sets the scope of both amount queries, so
                    ' changing the selection changes the sums of nodes built afterwards.
                    filterParts(ManifestKeyHolder.GetInt(264548)) = KeyConverter.ToKey(IndexedItemReader.GetItemData(cmb_Name.ItemData1, ComboSelectedIndexReader.GetSelectedIndex(cmb_Name)))
                    filterParts(ManifestKeyHolder.GetInt(264552)) = ManifestDataHolder.GetString2(21329)
                    ' The first query matches rows tagged with AppSettings.Original. The second,
                    ' below, matches rows tagged with AppSettings.Current.
                    filterParts(ManifestKeyHolder.GetInt(264556)) = AppSettings.Original
                    Dim amountRow As DataRow
                    For Each amountRow In RowSelector2.[Select](amountTable, ArrayJoiner.JoinValues(filterParts))
                        ' Each match adds its amount to the number already in the cell, so this is
                        ' a running sum. For example, a cell holding 0 with two matching rows of
                        ' 100 and 250 ends at 350, and a cell that already held a value keeps it
                        ' as the starting point.
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(newNode.Cells, ManifestKeyHolder.GetInt(264564)), DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(newNode.Cells, ManifestKeyHolder.GetInt(264568)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(amountRow, ManifestDataHolder.GetString2(21383))))
                    Next

                    ' Same filter shape as above, with only the last part changed. The sum goes
                    ' into whichever cell the configured index selects.
                    amountTable = TableLookup.GetTable(DataSetAccessor.GetTables(ModelDataSet), ManifestDataHolder.GetString2(12130))
                    filterParts = New String(ManifestKeyHolder.GetInt(264576) - 1) {}
                    filterParts(ManifestKeyHolder.GetInt(264580)) = ManifestDataHolder.GetString2(12716)
                    partIndex = ManifestKeyHolder.GetInt(264584)
                    callTarget = NodeAccessor.GetCells(newNode)
                    indexArgs = New Object(ManifestKeyHolder.GetInt(264588) - 1) {}
                    indexArgs(ManifestKeyHolder.GetInt(264592)) = ManifestKeyHolder.GetInt(264596)
                    filterParts(partIndex) = SessionState.ToStr(LateIndexReader.InvokeGet(callTarget, indexArgs, Nothing))
                    filterParts(ManifestKeyHolder.GetInt(264600)) = ManifestDataHolder.GetString2(387351)
                    filterParts(ManifestKeyHolder.GetInt(264604)) = KeyConverter.ToKey(IndexedItemReader.GetItemData(cmb_Name.ItemData1, ComboSelectedIndexReader.GetSelectedIndex(cmb_Name)))
                    filterParts(ManifestKeyHolder.GetInt(264608)) = ManifestDataHolder.GetString2(21329)
                    ' The join order matters: the value is placed in the part that comes right
                    ' after the fragment before it.
                    filterParts(ManifestKeyHolder.GetInt(264612)) = AppSettings.Current
                    For Each currentRow As DataRow In RowSelector2.[Select](amountTable, ArrayJoiner.JoinValues(filterParts))
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(newNode.Cells, ManifestKeyHolder.GetInt(264620)), DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(newNode.Cells, ManifestKeyHolder.GetInt(264624)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(currentRow, ManifestDataHolder.GetString2(21383))))
                    Next

                    ' RowSequence is a form-level counter. Nested calls advance it before a
                    ' parent's later siblings are numbered, so numbers follow depth-first order.
                    RowSequence += ManifestKeyHolder.GetInt(264632)
                    Dim taxonomyRows As DataRowCollection = RowCollectionProvider.GetRows(dt_taxonomy)
                    Dim rowValues(ManifestKeyHolder.GetInt(264636) - 1) As Object
                    rowValues(ManifestKeyHolder.GetInt(264640)) = RowSequence
                    ' Key and parent-key values are stored as Double, although childKey below
                    ' reads the same key column as an Integer.
                    rowValues(ManifestKeyHolder.GetInt(264644)) = DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(26016)))
                    ' parentId is the sequence number of the node whose loop created this one.
                    ' Top-level rows get the argument given by the first caller, which defaults to
                    ' 0.
                    rowValues(ManifestKeyHolder.GetInt(264648)) = parentId
                    rowValues(ManifestKeyHolder.GetInt(264652)) = DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(128536)))
                    rowValues(ManifestKeyHolder.GetInt(264656)) = RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(21130))
                    rowValues(ManifestKeyHolder.GetInt(264660)) = RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(128399))
                    rowValues(ManifestKeyHolder.GetInt(264664)) = RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(28060))
                    Dim valueIndex As Integer = ManifestKeyHolder.GetInt(264668)
                    callTarget = NodeAccessor.GetCells(newNode)
                    indexArgs = New Object(ManifestKeyHolder.GetInt(264672) - 1) {}
                    indexArgs(ManifestKeyHolder.GetInt(264676)) = ManifestKeyHolder.GetInt(264680)
                    ' The row stores the node's cell content as it stands after the amount sums,
                    ' read through the late-bound index.
                    rowValues(valueIndex) = LateIndexReader.InvokeGet(callTarget, indexArgs, Nothing)
                    rowValues(ManifestKeyHolder.GetInt(264684)) = ""
                    rowValues(ManifestKeyHolder.GetInt(264688)) = groupName
                    rowValues(ManifestKeyHolder.GetInt(264692)) = roleName
                    rowValues(ManifestKeyHolder.GetInt(264696)) = NumberConverter.Format(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(newNode.Cells, ManifestKeyHolder.GetInt(264700)))))
                    rowValues(ManifestKeyHolder.GetInt(264704)) = RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(27604))
                    ' The row is appended to dt_taxonomy, not to taxonomyTable, so the rows this
                    ' method reads are not changed by this insert.
                    Dim addedRow As DataRow = RowAdder.AddRow(taxonomyRows, rowValues)
                    ' AcceptChanges runs after every insert, so each added row is committed at
                    ' once rather than left pending until the load ends.
                    TableChangesAccepter.AcceptChanges(dt_taxonomy)

                    ' The child level is this row's value from the same column stored at 328 (read
                    ' with ToInteger here and ToDouble there). Child rows are those whose
                    ' level-filter column equals that value, so this key is what links a row to
                    ' its children.
                    Dim childKey As Integer = IntConverter.ToInteger(RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(26016)))
                    callTarget = NodeAccessor.GetCells(newNode)
                    indexArgs = New Object(ManifestKeyHolder.GetInt(264708) - 1) {}
                    indexArgs(ManifestKeyHolder.GetInt(264712)) = ManifestKeyHolder.GetInt(264716)
                    ' Passing RowSequence gives every child the sequence number just stored for
                    ' this row as its parentId. The child's nodeType comes from a cleaned cell
                    ' value of the new node rather than from the loop's nodeType variable.
                    PopulateNodes(newNode, childKey, taxonomyTable, SessionState.Clean(LateIndexReader.InvokeGet(callTarget, indexArgs, Nothing)), mode, RowSequence, groupName, roleName)
                    ' Checked after the recursion returns, so the style call runs only when the
                    ' descent actually added nodes under this one.
                    If newNode.HasChildren Then
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(newNode), NodeStyleColorProvider.CreateDefault())
                    End If
                Catch ex As Exception
                End Try
            Next
        End If
    End Sub

End Class
