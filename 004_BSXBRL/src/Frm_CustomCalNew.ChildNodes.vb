' Builds the tree in tgv_taxonomy from a flat DataTable whose rows are linked by key, and recurses
' from each new node into the rows that its own key selects. Every new node gets an ArrayList Tag,
' and later code reads that Tag by position, so the order in which values are appended matters.
' Every new node also adds a row to _taxonomyTable, numbered by the shared counter _nodeSequence.
' That number is then passed to the node's children as their parentCateId. AddNestedTaxonomyNodes
' can pass group members to AddChildTaxonomyNodes, which can in turn pass work to
' AddNestedTaxonomyRows.
Imports App

Partial Public Class Frm_CustomCalNew
    Inherits Form

    ''' <summary>
    ''' Adds nodes under parentNode for the rows that agId selects. The filter is the prefix from
    ''' GetString2(26021) followed by agId. A row's value in column GetString2(26016) becomes the
    ''' agId for its own children. For example, with agId 5 the filter ends in 5, and a matching row
    ''' whose key column holds 12 is recursed into with agId 12.
    ''' </summary>
    Private Sub AddChildTaxonomyNodes(ByVal parentNode As AdvancedDataGridView.TreeGridNode,
                            ByVal agId As Integer,
                                       ByVal dtDataQuery As DataTable,
                                       ByVal parentKey As String,
                                       Optional ByVal groupOption As Integer = 2, Optional ByVal parentCateId As Integer = 0, Optional ByVal parentLn As String = "", Optional ByVal parentCid As String = "")
        ' When the node already has children, no rows are read at this level. Each existing child
        ' is descended with the same agId, so the new rows are attached below the existing leaves.
        If parentNode.HasChildren Then
            For Each child As AdvancedDataGridView.TreeGridNode In parentNode.Nodes
                AddChildTaxonomyNodes(child, agId, dtDataQuery, parentKey, groupOption, parentCateId, parentLn, parentCid)
                If (child.HasChildren) Then
                    ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(child), NodeStyleColorProvider.CreateDefault())
                End If
            Next
        ElseIf dtDataQuery.Select(ManifestDataHolder.GetString2(26021) & agId).Length = ManifestKeyHolder.GetInt(437024) Then
            ' When the number of matching rows equals GetInt(437024), the first match's key
            ' becomes the new agId and the same parentNode is reused. That level is skipped
            ' without adding a node.
            AddChildTaxonomyNodes(parentNode, CInt(dtDataQuery.Select(ManifestDataHolder.GetString2(26021) & agId)(0)(ManifestDataHolder.GetString2(26016))), dtDataQuery, parentKey, groupOption, parentCateId, parentLn, parentCid)
            If parentNode.HasChildren Then
                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(parentNode), NodeStyleColorProvider.CreateDefault())
            End If
        ElseIf (dtDataQuery.Select(ManifestDataHolder.GetString2(26021) & agId).Length = ManifestKeyHolder.GetInt(437032)) And (groupOption = ManifestKeyHolder.GetInt(437036)) Then
            ' Only this combination of match count and groupOption goes to AddNestedTaxonomyRows.
            ' It passes the current row index and the text of the parent's cell.
            AddNestedTaxonomyRows(parentNode, _currentRowIndex, dtDataQuery, parentCateId, CStr(parentNode.Cells(ManifestKeyHolder.GetInt(437040)).Value), parentCid)
        Else

            ' If any step for a row throws, the Catch below discards the exception. That row's
            ' node, Tag or table row may be left partly built, and the loop moves on to the next
            ' row.
            For Each dataRowMap As DataRow In dtDataQuery.Select(ManifestDataHolder.GetString2(26021) & agId)
                Try
                    With parentNode.Nodes

                        Dim mapNode As AdvancedDataGridView.TreeGridNode

                        mapNode = .Add(dataRowMap(ManifestDataHolder.GetString2(21130)))

                        ' The node is taken back as the last entry of the collection, which is the
                        ' one just added, before its Tag is built.
                        mapNode = parentNode.Nodes(parentNode.Nodes.Count - 1)
                        mapNode.Tag = New ArrayList

                        mapNode.Tag.Add(dataRowMap(ManifestDataHolder.GetString2(26016)))

                        ' Chooses the key for Tag position 1. When the formatted column
                        ' GetString2(219702) equals the constant, parentKey is inherited
                        ' unchanged. Otherwise, two specific normalized parentKey values are each
                        ' replaced with a fixed string, and any other value is kept.
                        If NumberConverter.Format(CStr(dataRowMap(ManifestDataHolder.GetString2(219702)))) = ManifestKeyHolder.GetConstant(437092) Then
                            mapNode.Tag.Add(parentKey)
                        ElseIf TextNormalizer.Normalize(StringConverter2.AsString(parentKey)) = ManifestDataHolder.GetString2(368621) Then
                            mapNode.Tag.Add(ManifestDataHolder.GetString2(218228))
                        ElseIf TextNormalizer.Normalize(StringConverter2.AsString(parentKey)) = ManifestDataHolder.GetString2(368626) Then
                            mapNode.Tag.Add(ManifestDataHolder.GetString2(218210))
                        Else
                            mapNode.Tag.Add(parentKey)
                        End If

                        ' The two empty entries hold Tag positions 2 and 3, so that the full path,
                        ' column 128439 and column 219702 land at positions 4, 5 and 6.
                        mapNode.Tag.Add("")
                        mapNode.Tag.Add("")
                        mapNode.Tag.Add(tgv_taxonomy.FullPath(mapNode, ""))
                        mapNode.Tag.Add(dataRowMap(ManifestDataHolder.GetString2(128439)))
                        mapNode.Tag.Add(dataRowMap(ManifestDataHolder.GetString2(219702)))

                        ' AddNode runs for the new node only when the normalized text of column
                        ' 79519 contains neither of the two marker strings.
                        If StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(CStr(dataRowMap(ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(129509)) = False And StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(CStr(dataRowMap(ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(158472)) = False Then
                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(mapNode), NodeStyleColorProvider.CreateDefault())
                        End If

                        ' The path is added only when the lookup returns Nothing, so Add is never
                        ' reached for an entry that is already present.
                        If _parentNodePaths(mapNode.Tag(ManifestKeyHolder.GetInt(437312))) Is Nothing Then
                            _parentNodePaths.Add(mapNode.Tag(ManifestKeyHolder.GetInt(437324)), tgv_taxonomy.FullIndexPath(mapNode))
                        End If

                        ' The counter is incremented before the row is added. For example, if
                        ' _nodeSequence is 7, this row gets 8, and the recursive call below passes
                        ' 8 as the children's parentCateId.
                        _nodeSequence += 1
                        _taxonomyTable.Rows.Add(_nodeSequence,
                                                DoubleConverter.ToDouble(dataRowMap(ManifestDataHolder.GetString2(26016))),
                                                parentCateId,
                                                DoubleConverter.ToDouble(dataRowMap(ManifestDataHolder.GetString2(128536))),
                                                dataRowMap(ManifestDataHolder.GetString2(21130)),
                                                dataRowMap(ManifestDataHolder.GetString2(128399)),
                                                dataRowMap(ManifestDataHolder.GetString2(28060)),
                                                mapNode.Tag(ManifestKeyHolder.GetInt(437376)),
                                                "",
                                                parentLn,
                                                parentCid,
                                                NumberConverter.Format(CStr(mapNode.Cells(ManifestKeyHolder.GetInt(437396)).Value)))
                        TableChangesAccepter.AcceptChanges(_taxonomyTable)

                        ' Recurses with this row's key as agId and a Tag entry as the new
                        ' parentKey. This lets a key chosen at this level carry down the branch.
                        AddChildTaxonomyNodes(mapNode, CInt(dataRowMap(ManifestDataHolder.GetString2(26016))), dtDataQuery, CStr(mapNode.Tag(ManifestKeyHolder.GetInt(437408))), groupOption, _nodeSequence, parentLn, parentCid)

                        If mapNode.HasChildren Then
                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(mapNode), NodeStyleColorProvider.CreateDefault())
                        End If
                    End With
                Catch ex As Exception
                End Try
            Next

        End If
    End Sub

    ''' <summary>
    ''' A second way to add nodes. The key for Tag position 1 comes from the row's own column
    ''' GetString2(218176) rather than from a parentKey. Duplicate keys are recorded in _logBuffer.
    ''' When no rows match, it can expand the group given by groupId.
    ''' </summary>
    Private Sub AddNestedTaxonomyNodes(ByVal parentNode As AdvancedDataGridView.TreeGridNode,
                            ByVal agId As Integer,
                                       ByVal dtDataQuery As DataTable,
                                       ByVal groupId As Integer,
                                       Optional ByVal parentCateId As Integer = 0, Optional ByVal parentLn As String = "", Optional ByVal parentCid As String = "")
        If dtDataQuery.Select(ManifestDataHolder.GetString2(26021) & agId).Length > ManifestKeyHolder.GetInt(437416) Then

            For Each dataRowMap As DataRow In dtDataQuery.Select(ManifestDataHolder.GetString2(26021) & agId)
                Try
                    With parentNode.Nodes

                        Dim mapNode As AdvancedDataGridView.TreeGridNode

                        mapNode = .Add(dataRowMap(ManifestDataHolder.GetString2(21130)))

                        mapNode = parentNode.Nodes(parentNode.Nodes.Count - 1)
                        mapNode.Tag = New ArrayList

                        mapNode.Tag.Add(dataRowMap(ManifestDataHolder.GetString2(26016)))

                        ' Two specific normalized values of column 218176 are swapped for fixed
                        ' strings. Any other value is stored as it is, and the raw value is also
                        ' appended at position 7.
                        If TextNormalizer.Normalize(StringConverter2.AsString(CStr(dataRowMap(ManifestDataHolder.GetString2(218176))))) = ManifestDataHolder.GetString2(218199) Then
                            mapNode.Tag.Add(ManifestDataHolder.GetString2(218210))
                        ElseIf TextNormalizer.Normalize(StringConverter2.AsString(CStr(dataRowMap(ManifestDataHolder.GetString2(218176))))) = ManifestDataHolder.GetString2(218215) Then
                            mapNode.Tag.Add(ManifestDataHolder.GetString2(218228))
                        Else
                            mapNode.Tag.Add(dataRowMap(ManifestDataHolder.GetString2(218176)))
                        End If

                        mapNode.Tag.Add("")
                        mapNode.Tag.Add("")
                        mapNode.Tag.Add(tgv_taxonomy.FullPath(mapNode, ""))
                        mapNode.Tag.Add(dataRowMap(ManifestDataHolder.GetString2(128439)))
                        mapNode.Tag.Add(dataRowMap(ManifestDataHolder.GetString2(219702)))
                        mapNode.Tag.Add(dataRowMap(ManifestDataHolder.GetString2(218176)))

                        If StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(CStr(dataRowMap(ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(129509)) = False And StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(CStr(dataRowMap(ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(158472)) = False Then
                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(mapNode), NodeStyleColorProvider.CreateDefault())
                        End If

                        If _parentNodePaths(mapNode.Tag(ManifestKeyHolder.GetInt(437680))) Is Nothing Then
                            _parentNodePaths.Add(mapNode.Tag(ManifestKeyHolder.GetInt(437692)), tgv_taxonomy.FullIndexPath(mapNode))
                        End If

                        ' Only the first node for a key stores its index path. A later duplicate
                        ' instead appends its key, its name and its parent's cell text to
                        ' _logBuffer, using the separators from GetString2(43338) and
                        ' GetString2(58765).
                        If _nodeIndexByCode(dataRowMap(ManifestDataHolder.GetString2(26016))) Is Nothing Then
                            _nodeIndexByCode.Add(dataRowMap(ManifestDataHolder.GetString2(26016)), tgv_taxonomy.FullIndexPath(mapNode))
                        Else
                            _logBuffer.Append(dataRowMap(ManifestDataHolder.GetString2(26016)) & ManifestDataHolder.GetString2(43338) & dataRowMap(ManifestDataHolder.GetString2(21130)) & ManifestDataHolder.GetString2(43338) & mapNode.Parent.Cells(ManifestKeyHolder.GetInt(437696)).Value & ManifestDataHolder.GetString2(58765))
                        End If

                        _nodeSequence += 1
                        ' parentLn goes in the column before the empty string, which is the
                        ' reverse of the order in AddChildTaxonomyNodes.
                        _taxonomyTable.Rows.Add(_nodeSequence,
                                                DoubleConverter.ToDouble(dataRowMap(ManifestDataHolder.GetString2(26016))),
                                                parentCateId,
                                                DoubleConverter.ToDouble(dataRowMap(ManifestDataHolder.GetString2(128536))),
                                                dataRowMap(ManifestDataHolder.GetString2(21130)),
                                                dataRowMap(ManifestDataHolder.GetString2(128399)),
                                                dataRowMap(ManifestDataHolder.GetString2(28060)),
                                                mapNode.Tag(ManifestKeyHolder.GetInt(437748)),
                                                parentLn,
                                                "",
                                                parentCid,
                                                NumberConverter.Format(CStr(mapNode.Cells(ManifestKeyHolder.GetInt(437768)).Value)))
                        TableChangesAccepter.AcceptChanges(_taxonomyTable)

                        AddNestedTaxonomyNodes(mapNode, CInt(dataRowMap(ManifestDataHolder.GetString2(26016))), dtDataQuery, groupId, _nodeSequence, parentLn, parentCid)

                        If mapNode.HasChildren Then
                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(mapNode), NodeStyleColorProvider.CreateDefault())
                        End If
                    End With
                Catch ex As Exception
                End Try
            Next

        ElseIf CStr(parentNode.Tag(ManifestKeyHolder.GetInt(437784))) = ManifestDataHolder.GetString2(134871) Then
            ' Reached only when the parent's Tag entry equals GetString2(134871). Select's second
            ' argument sorts the group rows, and their members, by column 128608.
            For Each groupRow As DataRow In dtDataQuery.Select(ManifestDataHolder.GetString2(368745) & groupId & ManifestDataHolder.GetString2(368760), ManifestDataHolder.GetString2(128608))
                ' _pathKeys is a shared field that is replaced for each group row. It holds that
                ' group's member keys in sorted order before any nodes are added.
                _pathKeys = New ArrayList
                For Each childRow As DataRow In dtDataQuery.Select(ManifestDataHolder.GetString2(26326) & groupRow(ManifestDataHolder.GetString2(26016)), ManifestDataHolder.GetString2(128608))
                    _pathKeys.Add(childRow(ManifestDataHolder.GetString2(26016)))
                Next
                For Each childId As Integer In _pathKeys
                    ' Each member is added with groupOption GetInt(437816) and the parent's cell
                    ' text as parentLn. The current parentLn moves into the parentCid slot.
                    AddChildTaxonomyNodes(parentNode, childId, dtDataQuery, CStr(parentNode.Tag(ManifestKeyHolder.GetInt(437812))), ManifestKeyHolder.GetInt(437816), parentCateId, CStr(parentNode.Cells(ManifestKeyHolder.GetInt(437820)).Value), parentLn)
                Next
                If parentNode.HasChildren Then
                    ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(parentNode), NodeStyleColorProvider.CreateDefault())
                End If
            Next
        End If
    End Sub

End Class
