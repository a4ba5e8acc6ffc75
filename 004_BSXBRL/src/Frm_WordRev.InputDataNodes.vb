Imports AdvancedDataGridView
Imports App

Partial Public Class Frm_WordRev
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recursively builds the tree grid under parentNode from the rows of table that belong to row.
    ''' Besides adding nodes, each call changes shared form state. It appends rows to _resultTable
    ''' and accepts them, records first-seen paths in NodeIndex and _nodePaths, appends repeats to
    ''' _logBuilder and advances RowCounter. It may also set _isGroupType, ParentIndex and
    ''' _lastCellValue. contextId only narrows the child selection. level is only copied into the
    ''' logged rows and never limits depth. In the generic loop, recursion ends at a row whose
    ''' selection finds no children or only skipped ones.
    ''' </summary>
    Private Sub PopulateTaxonomyNodes(ByVal row As DataRow, ByVal parentNode As TreeGridNode, ByVal table As DataTable, Optional ByVal contextId As String = "", Optional ByVal level As Integer = 0)
        ' Any exception that escapes the inner handlers ends the whole call silently. Nodes
        ' and result rows added before that point stay, so the tree can be left partly built.
        Try
            ' These four argument arrays serve every late-bound call in the method. Each call
            ' builds a fresh array with New just before use, so no argument value or copy-back
            ' flag carries over from one call to the next.
            Dim argValues As Object()
            Dim copyBack As Boolean()
            Dim callArgs As Object()
            Dim indexArgs As Object()
            Dim compareResult As Integer = App.StringComparer.CompareString(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(372971)), ManifestKeyHolder.GetInt(472380) <> 0)
            ' Exactly one of the two branches below fills this. Only the generic loop at the end
            ' reads it. Both special modes exit before that loop, so for their rows the selection
            ' is made but never walked.
            Dim childRows As DataRow()
            ' An empty contextId selects children by the row's own key alone. Otherwise,
            ' contextId is also built into the filter, narrowing the children to that context.
            If App.StringComparer.CompareString(contextId, "", ManifestKeyHolder.GetInt(472384) <> 0) = 0 Then
                ' The filter is a fixed prefix joined with this row's key value, then turned into
                ' text. For a row whose key value is 12, the filter is the prefix followed by 12.
                ' Every row of table that the resulting filter matches becomes a child of this
                ' row.
                childRows = RowSelector.SelectRows(table, StringConverter.ToText(StringJoiner2.Join(ManifestDataHolder.GetString2(26021), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
            Else
                ' FilterBuilder3 places contextId between two fixed pieces, and the row's key
                ' value is appended after that result. The context and the key therefore end up in
                ' one filter string that both must satisfy.
                childRows = RowSelector.SelectRows(table, StringConverter.ToText(StringJoiner2.Join(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(219526), contextId, ManifestDataHolder.GetString2(219551)), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
            End If

            ' Only rows whose type field contains this key go through the two special modes
            ' below. Any other row falls through to the generic child loop.
            If StringMatcher.Contains(TextNormalizer.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79502))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(373060))) Then
                ' The flag is set here for every typed row, whichever mode follows. Both special
                ' modes exit without touching it again. So the value stays in the shared field,
                ' and the template check in the generic loop of later calls sees it until some
                ' call reaches the reset further down.
                _isGroupType = ManifestKeyHolder.GetInt(472388) <> 0
                ' Input-data mode: members are collected per group and handed to PopulateTree
                ' instead of being built here.
                If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(148082))))) = ManifestKeyHolder.GetConstant(472392) Then
                    ' Input data
                    Try
                        ' The parent index comes from the first row of the selection. A failed
                        ' lookup, such as an empty selection, is swallowed, and ParentIndex
                        ' keeps whatever value it held before.
                        ParentIndex = IntConverter.ToInteger(RowFieldReader.GetColumnValue(RowSelector.SelectRows(table, StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(26021), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(28330))), ManifestDataHolder.GetString2(373087))), ManifestDataHolder.GetString2(128608))(ManifestKeyHolder.GetInt(472400)), ManifestDataHolder.GetString2(26016)))
                    Catch ex As Exception
                    End Try
                    ' Groups are selected by a filter built around another field of this row,
                    ' wrapped in a prefix and a suffix. If no group matches, the loop does nothing
                    ' and no member reaches PopulateTree. The method still exits below without
                    ' visiting childRows.
                    Dim groupRows As DataRow() = RowSelector.SelectRows(table, StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(368745), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(96981))), ManifestDataHolder.GetString2(12688))), ManifestDataHolder.GetString2(128608))
                    ' Each group is handled in full, its members first and then the default-entry
                    ' check, before the next group starts.
                    For Each groupRow As DataRow In groupRows
                        ' The member list is rebuilt for every group row, so each pass handles
                        ' only that group's members, never the members of earlier groups.
                        _historyList = ListFactory.CreateStyle()
                        ' Members are the rows selected by the group row's key value. If two
                        ' groups share a member, that member is handed to PopulateTree once per
                        ' group, because nothing here drops repeats across groups.
                        Dim memberRows As DataRow() = RowSelector.SelectRows(table, StringConverter.ToText(StringJoiner2.Join(ManifestDataHolder.GetString2(26326), RowFieldReader.GetColumnValue(groupRow, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
                        For Each memberRow As DataRow In memberRows
                            ' Each member's key is unwrapped and added in the order the selection
                            ' returned it. PopulateTree is called in that same order.
                            ListIndexer.Add(_historyList, ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(memberRow, ManifestDataHolder.GetString2(26016))))
                        Next
                        ' Each collected id must convert to Integer. A value that cannot
                        ' convert throws out of this loop, and the outer handler then ends the
                        ' whole call.
                        For Each memberId As Integer In _historyList
                            ' indexArgs selects one cell of parentNode by an index from
                            ' ManifestKeyHolder for the late-bound read below. The array is
                            ' rebuilt and the cell read again for each member. So a change
                            ' PopulateTree makes to that cell shows up in the value passed for the
                            ' next member.
                            indexArgs = New Object(ManifestKeyHolder.GetInt(472416) - 1) {}
                            indexArgs(ManifestKeyHolder.GetInt(472420)) = ManifestKeyHolder.GetInt(472424)
                            ' PopulateTree receives parentNode, the member id, the same table, the
                            ' parent cell value, a flag, the current level, an empty string and
                            ' the calling row's name. An exception from it is not caught here. It
                            ' ends the whole call through the outer handler, leaving later members
                            ' and groups unbuilt.
                            PopulateTree(parentNode, memberId, table, SessionState.Clean(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(NodeAccessor.GetCells(parentNode), indexArgs, Nothing))), ManifestKeyHolder.GetInt(472428), level, "", StringConverter.ToText(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130))))
                        Next
                        ' This runs once per group row, not once per call. With several
                        ' groups, the parent node can receive the default entry more than
                        ' once.
                        If parentNode.HasChildren Then
                            ' AddNode receives the parent's default cell style and a new default
                            ' from NodeStyleColorProvider. The same pair is used further down for
                            ' item and child nodes that end up with children.
                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(parentNode), NodeStyleColorProvider.CreateDefault())
                        End If
                    Next
                    ' Input-data rows are fully handled by PopulateTree above. Returning here
                    ' keeps them out of the section branch and the generic child loop below.
                    Exit Sub
                End If
                ' Section mode: each matching section row yields item rows, and each item
                ' becomes a node under parentNode. After this branch the method returns
                ' without visiting childRows.
                If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(148082))))) = ManifestKeyHolder.GetConstant(472436) Then
                    ' This is the same filter, from the same fields, that the input-data branch
                    ' uses for ParentIndex. Here every matching row is visited rather than one. An
                    ' empty result makes the branch add nothing, and the method still exits at its
                    ' end.
                    Dim sectionRows As DataRow() = RowSelector.SelectRows(table, StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(26021), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(28330))), ManifestDataHolder.GetString2(373087))), ManifestDataHolder.GetString2(128608))
                    For Each sectionRow As DataRow In sectionRows
                        Dim sectionKey As Integer = IntConverter.ToInteger(RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(128536)))
                        ' Items are chosen by the same filter shape as the groups in input-data
                        ' mode. Here the filter is built from the section row's field instead of
                        ' the calling row's.
                        Dim itemRows As DataRow() = RowSelector.SelectRows(table, StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(368745), RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(96981))), ManifestDataHolder.GetString2(12688))), ManifestDataHolder.GetString2(128608))
                        ' Everything for one item happens inside this loop: node creation, cell
                        ' filling, indexing, logging and recursion. Only the two comparative
                        ' lookups have handlers of their own. An exception anywhere else leaves
                        ' both loops, and the outer handler swallows it, so the remaining items
                        ' and sections are not built.
                        For Each itemRow As DataRow In itemRows
                            ' isOptional starts from a flag read from ManifestKeyHolder for every
                            ' item, so one item's result never carries into the next.
                            Dim isOptional As Boolean = ManifestKeyHolder.GetInt(472452) <> 0
                            ' An item counts as optional when any of these fields contains one
                            ' of the listed markers. The first field is tested against six
                            ' markers; the other two fields are tested against one each.
                            If StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(129509)) _
                                Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(158501)) _
                                Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135311))) _
                                Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135176))) _
                                Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158534))) _
                                Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158565))) _
                                Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(128456)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(12221))) _
                                Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(388059)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(98544))) Then
                                ' From here on the item counts as optional. That changes three
                                ' later steps: the data check just below, the skipped comparative
                                ' lookups, and the removal of the node when it ends with no
                                ' children.
                                isOptional = ManifestKeyHolder.GetInt(472456) <> 0
                                ' An optional item with no rows in the data table is skipped
                                ' before any node is created. So it never reaches the result
                                ' table, the duplicate log or the indexes.
                                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(26277)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26326), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(26016))))))).Length = 0 Then
                                    ' The skip happens before RowCounter is raised. A skipped item
                                    ' therefore leaves no gap in the logged numbers and adds
                                    ' nothing to NodeIndex or _nodePaths.
                                    Continue For
                                End If
                            End If
                            ' The value array only sets the name cell; the other cells are
                            ' filled by the member calls that follow.
                            Dim nodeValues As Object() = New Object(ManifestKeyHolder.GetInt(472460) - 1) {}
                            ' Only the slot at the index from ManifestKeyHolder gets the item's
                            ' name. Every other slot stays Nothing when the array is handed to
                            ' Add.
                            nodeValues(ManifestKeyHolder.GetInt(472464)) = RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(21130))
                            parentNode.Nodes.Add(nodeValues)
                            ' This index picks the node just added, which relies on Add
                            ' putting the new node at the end of the collection.
                            Dim itemNode As TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - ManifestKeyHolder.GetInt(472468))
                            ' The Tag is set to what ListFactory.CreateStyle returns, once per
                            ' node, before any cell is filled by the member calls.
                            NodeTagSetter.SetTag(itemNode, ListFactory.CreateStyle())
                            ' The item id is the single argument. copyBack marks that slot as
                            ' by-reference according to a flag from ManifestKeyHolder. The member
                            ' named by ManifestDataHolder is then resolved on the node's cells at
                            ' run time.
                            argValues = New Object(ManifestKeyHolder.GetInt(472472) - 1) {}
                            argValues(ManifestKeyHolder.GetInt(472476)) = RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(26016))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(472480) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(472484)) = ManifestKeyHolder.GetInt(472488) <> 0
                            ' The member is resolved by name at run time. A wrong name or argument
                            ' count therefore fails only here, as an exception that the outer
                            ' handler swallows, ending the whole call.
                            MemberInvoker.CallMember(NodeAccessor.GetCells(itemNode), Nothing, ManifestDataHolder.GetString2(218048), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(472492) <> 0)
                            ' The member was called with by-reference copy-back enabled for
                            ' this argument. If the callee changed it, the changed value is
                            ' written back into the item row's field, so the row and the cell
                            ' can end up sharing a converted value.
                            If copyBack(ManifestKeyHolder.GetInt(472496)) Then
                                ' The argument slot is unwrapped twice and then written into the
                                ' id field of itemRow. Later reads of that field, including the
                                ' _nodePaths key, the logged id and the recursive call, see this
                                ' value.
                                RowValueWriter.SetRowValue(itemRow, ManifestDataHolder.GetString2(26016), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(472500)))))
                            End If
                            ' The path is read after the id cell has been written, so it
                            ' reflects the node's final place under parentNode. It is the key
                            ' for the saved-values lookup below.
                            Dim fullPath As String = tgv_Taxonomy.FullPath(itemNode, "")
                            ' A saved row for this path decides which branch runs. With a
                            ' saved row, the figures come from that row; without one, fixed
                            ' values are used. Only the first matching row is read; any
                            ' further matches are ignored.
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(fullPath), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(472504) Then
                                ' The same Select runs a second time to fetch the row, so the
                                ' table is filtered twice for one path. The row used is the one at
                                ' the index read from ManifestKeyHolder.
                                Dim pathRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(fullPath), ManifestDataHolder.GetString2(12688)))(ManifestKeyHolder.GetInt(472508))
                                ' Two special values are replaced by fixed texts. Any other
                                ' value is passed through unchanged and may come back changed
                                ' through copy-back.
                                If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(472512) <> 0) = 0 Then
                                    ' The replacement text comes from ManifestDataHolder and is
                                    ' passed by value. No copy-back follows, so the label field of
                                    ' itemRow keeps its original value.
                                    callArgs = New Object(ManifestKeyHolder.GetInt(472516) - 1) {}
                                    callArgs(ManifestKeyHolder.GetInt(472520)) = ManifestDataHolder.GetString2(218210)
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(itemNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(472524) <> 0)
                                ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(472528) <> 0) = 0 Then
                                    ' This works the same way as the branch above, for the second
                                    ' special value and with its own replacement text.
                                    callArgs = New Object(ManifestKeyHolder.GetInt(472532) - 1) {}
                                    callArgs(ManifestKeyHolder.GetInt(472536)) = ManifestDataHolder.GetString2(218228)
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(itemNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(472540) <> 0)
                                Else
                                    ' Any other label goes through the same member as the
                                    ' replacements, but by reference. This is the only case in
                                    ' which the label field of itemRow can be rewritten before it
                                    ' is read again further down.
                                    argValues = New Object(ManifestKeyHolder.GetInt(472544) - 1) {}
                                    argValues(ManifestKeyHolder.GetInt(472548)) = RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(218176))
                                    copyBack = New Boolean(ManifestKeyHolder.GetInt(472552) - 1) {}
                                    copyBack(ManifestKeyHolder.GetInt(472556)) = ManifestKeyHolder.GetInt(472560) <> 0
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(itemNode), Nothing, ManifestDataHolder.GetString2(32923), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(472564) <> 0)
                                    If copyBack(ManifestKeyHolder.GetInt(472568)) Then
                                        RowValueWriter.SetRowValue(itemRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(472572)))))
                                    End If
                                End If
                                ' The two figures from the saved path row are formatted by
                                ' NumberConverter before being written to the node.
                                callArgs = New Object(ManifestKeyHolder.GetInt(472576) - 1) {}
                                ' The first saved figure is cleaned, unwrapped and formatted, then
                                ' passed by value. pathRow is never written by any of these calls.
                                callArgs(ManifestKeyHolder.GetInt(472580)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(pathRow, ManifestDataHolder.GetString2(19812)))))
                                MemberInvoker.CallMember(NodeAccessor.GetCells(itemNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(472584) <> 0)
                                callArgs = New Object(ManifestKeyHolder.GetInt(472588) - 1) {}
                                ' The second saved figure takes the same route from another field
                                ' of pathRow, through the same member.
                                callArgs(ManifestKeyHolder.GetInt(472592)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(pathRow, ManifestDataHolder.GetString2(21098)))))
                                MemberInvoker.CallMember(NodeAccessor.GetCells(itemNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(472596) <> 0)
                                argValues = New Object(ManifestKeyHolder.GetInt(472600) - 1) {}
                                ' fullPath is the one value here whose copy-back updates a local
                                ' variable instead of a row field.
                                argValues(ManifestKeyHolder.GetInt(472604)) = fullPath
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(472608) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(472612)) = ManifestKeyHolder.GetInt(472616) <> 0
                                ' The full path is passed by reference. A value written back
                                ' by the callee replaces fullPath, converted to String, and
                                ' later code reads that replaced value.
                                MemberInvoker.CallMember(NodeAccessor.GetCells(itemNode), Nothing, ManifestDataHolder.GetString2(218048), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(472620) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(472624)) Then
                                    ' The returned value is converted to String through
                                    ' ValueTypeChanger, using the type resolved from the String
                                    ' handle. A value that cannot convert throws, and the outer
                                    ' handler then ends the call.
                                    fullPath = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(472628))), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                                End If
                                argValues = New Object(ManifestKeyHolder.GetInt(472632) - 1) {}
                                ' This field goes through the label member by reference. Any
                                ' changed value is stored back into the same field of itemRow.
                                argValues(ManifestKeyHolder.GetInt(472636)) = RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(128439))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(472640) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(472644)) = ManifestKeyHolder.GetInt(472648) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(itemNode), Nothing, ManifestDataHolder.GetString2(32923), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(472652) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(472656)) Then
                                    RowValueWriter.SetRowValue(itemRow, ManifestDataHolder.GetString2(128439), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(472660)))))
                                End If
                                argValues = New Object(ManifestKeyHolder.GetInt(472664) - 1) {}
                                ' This is the same pattern for another field of itemRow, again
                                ' through the label member with copy-back.
                                argValues(ManifestKeyHolder.GetInt(472668)) = RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(219702))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(472672) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(472676)) = ManifestKeyHolder.GetInt(472680) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(itemNode), Nothing, ManifestDataHolder.GetString2(32923), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(472684) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(472688)) Then
                                    RowValueWriter.SetRowValue(itemRow, ManifestDataHolder.GetString2(219702), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(472692)))))
                                End If
                                argValues = New Object(ManifestKeyHolder.GetInt(472696) - 1) {}
                                ' The label field is read a second time, now through the value
                                ' member. If the earlier label call wrote back a changed value,
                                ' this read sees the changed value. If a replacement text was used
                                ' instead, the field is still unchanged here.
                                argValues(ManifestKeyHolder.GetInt(472700)) = RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(472704) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(472708)) = ManifestKeyHolder.GetInt(472712) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(itemNode), Nothing, ManifestDataHolder.GetString2(218048), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(472716) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(472720)) Then
                                    RowValueWriter.SetRowValue(itemRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(472724)))))
                                End If
                                ' This trailing cell is always cleared, whichever branch set
                                ' the other values.
                                callArgs = New Object(ManifestKeyHolder.GetInt(472728) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(472732)) = ""
                                MemberInvoker.CallMember(NodeAccessor.GetCells(itemNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(472736) <> 0)
                            Else
                                ' No saved row exists for this path. The label handling is the
                                ' same as above, but fixed numeric values take the place of
                                ' the saved figures.
                                If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(472740) <> 0) = 0 Then
                                    callArgs = New Object(ManifestKeyHolder.GetInt(472744) - 1) {}
                                    callArgs(ManifestKeyHolder.GetInt(472748)) = ManifestDataHolder.GetString2(218210)
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(itemNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(472752) <> 0)
                                ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(472756) <> 0) = 0 Then
                                    callArgs = New Object(ManifestKeyHolder.GetInt(472760) - 1) {}
                                    callArgs(ManifestKeyHolder.GetInt(472764)) = ManifestDataHolder.GetString2(218228)
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(itemNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(472768) <> 0)
                                Else
                                    argValues = New Object(ManifestKeyHolder.GetInt(472772) - 1) {}
                                    argValues(ManifestKeyHolder.GetInt(472776)) = RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(218176))
                                    copyBack = New Boolean(ManifestKeyHolder.GetInt(472780) - 1) {}
                                    copyBack(ManifestKeyHolder.GetInt(472784)) = ManifestKeyHolder.GetInt(472788) <> 0
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(itemNode), Nothing, ManifestDataHolder.GetString2(32923), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(472792) <> 0)
                                    If copyBack(ManifestKeyHolder.GetInt(472796)) Then
                                        RowValueWriter.SetRowValue(itemRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(472800)))))
                                    End If
                                End If
                                ' These fixed values take the place of the figures a saved
                                ' path row would have supplied.
                                callArgs = New Object(ManifestKeyHolder.GetInt(472804) - 1) {}
                                ' A fixed number from ManifestKeyHolder goes through the same
                                ' member, in the same place in the call order, as the first saved
                                ' figure does above.
                                callArgs(ManifestKeyHolder.GetInt(472808)) = ManifestKeyHolder.GetInt(472812)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(itemNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(472816) <> 0)
                                callArgs = New Object(ManifestKeyHolder.GetInt(472820) - 1) {}
                                ' This second fixed number stands in for the second saved figure.
                                callArgs(ManifestKeyHolder.GetInt(472824)) = ManifestKeyHolder.GetInt(472828)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(itemNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(472832) <> 0)
                                argValues = New Object(ManifestKeyHolder.GetInt(472836) - 1) {}
                                ' fullPath is passed by reference here too. A value the member
                                ' writes back replaces it for the rest of this item.
                                argValues(ManifestKeyHolder.GetInt(472840)) = fullPath
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(472844) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(472848)) = ManifestKeyHolder.GetInt(472852) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(itemNode), Nothing, ManifestDataHolder.GetString2(218048), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(472856) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(472860)) Then
                                    fullPath = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(472864))), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                                End If
                                ' From this point the calls match the saved-row branch: the same
                                ' three fields, with copy-back into itemRow, and then the cleared
                                ' trailing cell.
                                argValues = New Object(ManifestKeyHolder.GetInt(472868) - 1) {}
                                argValues(ManifestKeyHolder.GetInt(472872)) = RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(128439))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(472876) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(472880)) = ManifestKeyHolder.GetInt(472884) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(itemNode), Nothing, ManifestDataHolder.GetString2(32923), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(472888) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(472892)) Then
                                    RowValueWriter.SetRowValue(itemRow, ManifestDataHolder.GetString2(128439), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(472896)))))
                                End If
                                argValues = New Object(ManifestKeyHolder.GetInt(472900) - 1) {}
                                argValues(ManifestKeyHolder.GetInt(472904)) = RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(219702))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(472908) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(472912)) = ManifestKeyHolder.GetInt(472916) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(itemNode), Nothing, ManifestDataHolder.GetString2(32923), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(472920) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(472924)) Then
                                    RowValueWriter.SetRowValue(itemRow, ManifestDataHolder.GetString2(219702), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(472928)))))
                                End If
                                ' As in the saved-row branch, this reads the label field after a
                                ' possible copy-back above, so it may already hold a changed
                                ' value.
                                argValues = New Object(ManifestKeyHolder.GetInt(472932) - 1) {}
                                argValues(ManifestKeyHolder.GetInt(472936)) = RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(472940) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(472944)) = ManifestKeyHolder.GetInt(472948) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(itemNode), Nothing, ManifestDataHolder.GetString2(218048), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(472952) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(472956)) Then
                                    RowValueWriter.SetRowValue(itemRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(472960)))))
                                End If
                                callArgs = New Object(ManifestKeyHolder.GetInt(472964) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(472968)) = ""
                                MemberInvoker.CallMember(NodeAccessor.GetCells(itemNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(472972) <> 0)
                            End If
                            ' NodeIndex keeps the first node seen for each cell key. A later
                            ' node with the same key does not overwrite the stored index path.
                            indexArgs = New Object(ManifestKeyHolder.GetInt(472976) - 1) {}
                            ' The cell index comes from ManifestKeyHolder. The cell is read twice,
                            ' once for the lookup and once for the insert. Both reads see what the
                            ' cell holds after all the member calls above.
                            indexArgs(ManifestKeyHolder.GetInt(472980)) = ManifestKeyHolder.GetInt(472984)
                            If HashLookup.GetValue(NodeIndex, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(itemNode), indexArgs, Nothing))) Is Nothing Then
                                indexArgs = New Object(ManifestKeyHolder.GetInt(472988) - 1) {}
                                indexArgs(ManifestKeyHolder.GetInt(472992)) = ManifestKeyHolder.GetInt(472996)
                                ' The stored value is the node's full index path from
                                ' tgv_Taxonomy, taken at this moment. A later removal of the node
                                ' does not take the entry out of NodeIndex.
                                HashAdder.AddEntry(NodeIndex, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(itemNode), indexArgs, Nothing)), tgv_Taxonomy.FullIndexPath(itemNode))
                            End If
                            ' The first node for each item id has its index path stored. Any
                            ' later node for the same id is not stored; instead a line with
                            ' the id, the item name and the parent's cell value is appended to
                            ' _logBuilder.
                            If HashLookup.GetValue(_nodePaths, KeyConverter.ToKey(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                                ' The item id goes through KeyConverter first. Two items whose ids
                                ' give the same key therefore count as repeats here.
                                HashAdder.AddEntry(_nodePaths, KeyConverter.ToKey(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(itemNode))
                            Else
                                ' The log line joins the id, a separator, the item name, the same
                                ' separator, a cell of the parent node, and a closing piece from
                                ' ManifestDataHolder. itemNode.Parent is parentNode, because the
                                ' node was just added under it.
                                TextAppender.Append(_logBuilder, StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(26016)), ManifestDataHolder.GetString2(43338)), RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(21130))), ManifestDataHolder.GetString2(43338)), CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(itemNode.Parent.Cells, ManifestKeyHolder.GetInt(473000)))), ManifestDataHolder.GetString2(58765)))
                            End If
                            ' Only non-optional items get comparative figures, and the two
                            ' lookups run one after the other. Each lookup sits in its own
                            ' handler, so a failure in the first does not stop the second.
                            If Not isOptional Then
                                Try
                                    ' The cell is cleared before the lookup, so a missing or
                                    ' failed match leaves it blank rather than holding a value
                                    ' from before.
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(itemNode.Cells, ManifestKeyHolder.GetInt(473004)), "")
                                    ' The key for both comparative lookups is read from one node
                                    ' cell by late-bound index, after the member calls above have
                                    ' filled the node.
                                    indexArgs = New Object(ManifestKeyHolder.GetInt(473008) - 1) {}
                                    indexArgs(ManifestKeyHolder.GetInt(473012)) = ManifestKeyHolder.GetInt(473016)
                                    ' This lookup is keyed by the node's cell value and uses
                                    ' DefaultDateFormat. The second lookup below is the same
                                    ' except that it uses DefaultNumberFormat. Only the first
                                    ' matching row is used.
                                    If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(NodeAccessor.GetCells(itemNode), indexArgs, Nothing))), ManifestDataHolder.GetString2(218233), AppSettings.DefaultDateFormat)).Length > ManifestKeyHolder.GetInt(473020) Then
                                        ' The key cell is read again with a new indexArgs, and the
                                        ' same Select runs a second time to fetch the matched row.
                                        indexArgs = New Object(ManifestKeyHolder.GetInt(473024) - 1) {}
                                        indexArgs(ManifestKeyHolder.GetInt(473028)) = ManifestKeyHolder.GetInt(473032)
                                        Dim originalRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(NodeAccessor.GetCells(itemNode), indexArgs, Nothing))), ManifestDataHolder.GetString2(218233), AppSettings.DefaultDateFormat))(ManifestKeyHolder.GetInt(473036))
                                        ' One field of the matched row is cleaned and converted to
                                        ' a string before it goes into the cell cleared above.
                                        CellWriter.SetValue(CellCollectionAccessor.GetCell(itemNode.Cells, ManifestKeyHolder.GetInt(473040)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(originalRow, ManifestDataHolder.GetString2(19943))))))
                                        ' setArgs holds an index from ManifestKeyHolder in one
                                        ' slot and, in the other, a second field of the matched
                                        ' row as cleaned text.
                                        Dim setArgs As Object() = New Object(ManifestKeyHolder.GetInt(473044) - 1) {}
                                        setArgs(ManifestKeyHolder.GetInt(473048)) = ManifestKeyHolder.GetInt(473052)
                                        setArgs(ManifestKeyHolder.GetInt(473056)) = StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(originalRow, ManifestDataHolder.GetString2(218258)))))
                                        ' This writes the second looked-up field into another
                                        ' cell of the node through the cells' indexer.
                                        LateIndexSetter.SetIndex(NodeAccessor.GetCells(itemNode), setArgs, Nothing, ManifestKeyHolder.GetInt(473060) <> 0, ManifestKeyHolder.GetInt(473064) <> 0)
                                    End If
                                Catch ex As Exception
                                End Try
                                ' This lookup runs whether the date-format lookup above matched,
                                ' found nothing or threw.
                                Try
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(itemNode.Cells, ManifestKeyHolder.GetInt(473068)), "")
                                    indexArgs = New Object(ManifestKeyHolder.GetInt(473072) - 1) {}
                                    indexArgs(ManifestKeyHolder.GetInt(473076)) = ManifestKeyHolder.GetInt(473080)
                                    If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(NodeAccessor.GetCells(itemNode), indexArgs, Nothing))), ManifestDataHolder.GetString2(218233), AppSettings.DefaultNumberFormat)).Length > ManifestKeyHolder.GetInt(473084) Then
                                        indexArgs = New Object(ManifestKeyHolder.GetInt(473088) - 1) {}
                                        indexArgs(ManifestKeyHolder.GetInt(473092)) = ManifestKeyHolder.GetInt(473096)
                                        ' As in the first lookup, the filter is built and applied
                                        ' twice, and the row at the index from ManifestKeyHolder
                                        ' is used.
                                        Dim currentRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(NodeAccessor.GetCells(itemNode), indexArgs, Nothing))), ManifestDataHolder.GetString2(218233), AppSettings.DefaultNumberFormat))(ManifestKeyHolder.GetInt(473100))
                                        CellWriter.SetValue(CellCollectionAccessor.GetCell(itemNode.Cells, ManifestKeyHolder.GetInt(473104)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(currentRow, ManifestDataHolder.GetString2(19943))))))
                                        Dim setArgs As Object() = New Object(ManifestKeyHolder.GetInt(473108) - 1) {}
                                        setArgs(ManifestKeyHolder.GetInt(473112)) = ManifestKeyHolder.GetInt(473116)
                                        setArgs(ManifestKeyHolder.GetInt(473120)) = StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(currentRow, ManifestDataHolder.GetString2(218258)))))
                                        LateIndexSetter.SetIndex(NodeAccessor.GetCells(itemNode), setArgs, Nothing, ManifestKeyHolder.GetInt(473124) <> 0, ManifestKeyHolder.GetInt(473128) <> 0)
                                    End If
                                Catch ex As Exception
                                End Try
                            End If
                            ' The counter is incremented before it is stored, so each logged
                            ' row gets a number one step past the previous call. The shared
                            ' RowCounter continues across recursive calls.
                            RowCounter += ManifestKeyHolder.GetInt(473132)
                            ' The array length and every slot index come from ManifestKeyHolder.
                            ' Any slot not assigned below stays Nothing when the row is added.
                            Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(473136) - 1) {}
                            ' RowCounter has already been raised at this point. So the number
                            ' stored is the counter after this item's step, and the recursive call
                            ' below receives that same number.
                            rowValues(ManifestKeyHolder.GetInt(473140)) = RowCounter
                            ' The item id is stored as a Double through DoubleConverter. An id
                            ' that cannot convert throws here, after the node and the index
                            ' entries were already made, and the outer handler then ends the call.
                            rowValues(ManifestKeyHolder.GetInt(473144)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(26016))))
                            ' level is the value this call received. In calls made by the generic
                            ' loop, that is the RowCounter value logged for the row that started
                            ' the call.
                            rowValues(ManifestKeyHolder.GetInt(473148)) = level
                            ' A second field of the item is stored as a Double in the same way,
                            ' with the same failure on a value that cannot convert.
                            rowValues(ManifestKeyHolder.GetInt(473152)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(128536))))
                            rowValues(ManifestKeyHolder.GetInt(473156)) = RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(21130))
                            ' The parent's cell is read at logging time, so it shows whatever that
                            ' cell holds after earlier siblings and their recursion ran.
                            rowValues(ManifestKeyHolder.GetInt(473160)) = CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(parentNode.Cells, ManifestKeyHolder.GetInt(473164)))
                            rowValues(ManifestKeyHolder.GetInt(473168)) = RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(28060))
                            indexArgs = New Object(ManifestKeyHolder.GetInt(473176) - 1) {}
                            indexArgs(ManifestKeyHolder.GetInt(473180)) = ManifestKeyHolder.GetInt(473184)
                            ' This slot takes a node cell by late-bound read, after all the member
                            ' calls and comparative lookups for the node have run.
                            rowValues(ManifestKeyHolder.GetInt(473172)) = LateIndexReader.InvokeGet(NodeAccessor.GetCells(itemNode), indexArgs, Nothing)
                            rowValues(ManifestKeyHolder.GetInt(473188)) = ""
                            rowValues(ManifestKeyHolder.GetInt(473192)) = ""
                            ' In section mode, the last text column records the calling row's
                            ' name. In the generic loop this column stays empty.
                            rowValues(ManifestKeyHolder.GetInt(473196)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130))
                            ' A fixed number from ManifestKeyHolder fills the last slot.
                            rowValues(ManifestKeyHolder.GetInt(473200)) = ManifestKeyHolder.GetInt(473204)
                            ' The row is added to _resultTable before the recursion. So an item's
                            ' row always comes before the rows of its descendants.
                            RowAdder.AddRow(RowCollectionProvider.GetRows(_resultTable), rowValues)
                            ' The item name goes into one more node cell only after the row has
                            ' been logged.
                            CellSetter.SetValue(CellCollectionAccessor.GetCell(itemNode.Cells, ManifestKeyHolder.GetInt(473208)), ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(21130))))
                            ' The result table is saved after every row, so rows logged before
                            ' a later failure are already kept.
                            TableChangesAccepter.AcceptChanges(_resultTable)
                            ' This call comes before the HasChildren check below, which only
                            ' means something once this call has tried to add children. The
                            ' recursion uses the section row's key as the context and
                            ' RowCounter as the level. So the level grows with the number of
                            ' rows logged, not with the depth in the tree.
                            PopulateTaxonomyNodes(itemNode, IntConverter.ToInteger(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(26016))), table, IntConverter.ToInteger(RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(128536))), RowCounter, "", StringConverter.ToText(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130))))
                            ' Order matters here. An optional item is removed only after the
                            ' recursion has had its chance to add children, so an optional
                            ' item that turned out to have descendants stays in the tree. A
                            ' non-optional item stays even when it has no children.
                            If itemNode.HasChildren Then
                                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(itemNode), NodeStyleColorProvider.CreateDefault())
                            ElseIf isOptional Then
                                ' Removing the node does not undo its earlier effects. Its row in
                                ' _resultTable, its entries in NodeIndex and _nodePaths, and any
                                ' log line stay.
                                parentNode.Nodes.Remove(itemNode)
                            End If
                        Next
                    Next
                    ' Section mode ends here even when no section or item matched. For such a row,
                    ' childRows is never visited.
                    Exit Sub
                End If
                ' This reset applies only when neither special mode matched. The template
                ' filter in the loop below depends on it.
                _isGroupType = ManifestKeyHolder.GetInt(473220) <> 0
            End If

            ' Each child row has its own handler, so one bad row does not stop its siblings. A
            ' failure after the node is added leaves that node in the tree, possibly only
            ' partly filled.
            For Each childRow As DataRow In childRows
                ' Every call catches its own exceptions, so the recursive call below never throws
                ' into this handler. This handler catches failures in this child's own steps. The
                ' node may then stay in the tree unlogged, and it is not removed even when
                ' optional.
                Try
                    ' Exclude template type
                    If StringMatcher.Contains(TextNormalizer.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21130))))), ManifestDataHolder.GetString2(334142)) And (If(_isGroupType, 1, 0) = ManifestKeyHolder.GetInt(473228)) Then
                        ' The skip happens before any node is made or RowCounter is raised. A
                        ' skipped child leaves no trace in the tree or the result table.
                        Continue For
                    End If
                    ' isOptional is declared inside the loop, so each child starts from the flag
                    ' value and no result carries over from a sibling.
                    Dim isOptional As Boolean = ManifestKeyHolder.GetInt(473232) <> 0
                    ' These are the same marker tests as in section mode, applied to the child
                    ' row. Or evaluates all eight calls, even after one has matched.
                    If StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(129509)) _
                        Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(158501)) _
                        Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135311))) _
                        Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135176))) _
                        Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158534))) _
                        Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(79519)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158565))) _
                        Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(128456)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(12221))) _
                        Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(388059)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(98544))) Then
                        ' Exclude template tag
                        isOptional = ManifestKeyHolder.GetInt(473236) <> 0
                        ' As in section mode, an optional child with no data rows is skipped
                        ' before a node is created.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(26277)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26326), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016))))))).Length = 0 Then
                            ' Continue moves to the next child before any node exists, so nothing
                            ' has to be removed.
                            Continue For
                        End If
                    End If

                    ' The node is added with an empty value, and its cells are filled
                    ' afterwards. The following index picks this node by assuming it was added
                    ' last.
                    parentNode.Nodes.Add("")
                    Dim childNode As TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - ManifestKeyHolder.GetInt(473240))
                    ' title starts as the full name. After the cut below, it is the value used for
                    ' the name cells and the log line.
                    Dim title As String = StringConverter.ToText(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21130)))
                    ' When this field matches, the item's value is kept in _lastCellValue, and
                    ' the title is cut to the text after the separator. If the separator is
                    ' missing, IndexOf returns -1, so the slice starts at the added offset
                    ' minus one.
                    If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(219576)))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(473244) <> 0) = 0 Then
                        ' _lastCellValue is a shared field that every matching child overwrites,
                        ' in any call. After a full build it holds the value of the last match
                        ' processed.
                        _lastCellValue = StringConverter.ToText(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(27604)))
                        title = StringConverter2.AsString(StringSlicer.Substring(title, IndexFinder.IndexOf(title, ManifestDataHolder.GetString2(26361)) + ManifestKeyHolder.GetInt(473248)))
                    End If
                    ' The title, possibly cut above, goes into a cell at once, before the id is
                    ' written.
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(473252)), title)
                    ' The Tag is set to what ListFactory.CreateStyle returns, as for item nodes in
                    ' section mode.
                    NodeTagSetter.SetTag(childNode, ListFactory.CreateStyle())
                    ' The child's id is passed by reference. The following check copies any
                    ' changed value back into childRow.
                    argValues = New Object(ManifestKeyHolder.GetInt(473256) - 1) {}
                    argValues(ManifestKeyHolder.GetInt(473260)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016))
                    copyBack = New Boolean(ManifestKeyHolder.GetInt(473264) - 1) {}
                    copyBack(ManifestKeyHolder.GetInt(473268)) = ManifestKeyHolder.GetInt(473272) <> 0
                    MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(473276) <> 0)
                    If copyBack(ManifestKeyHolder.GetInt(473280)) Then
                        ' The value is written back into childRow. Later reads of the id field
                        ' then see the changed value: the _nodePaths key, the logged id and the
                        ' recursive child filter.
                        RowValueWriter.SetRowValue(childRow, ManifestDataHolder.GetString2(26016), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(473284)))))
                    End If
                    ' This path is the key for the saved-values lookup and the value written
                    ' to the path cell, so it must be taken after the id cell is set.
                    Dim childPath As String = tgv_Taxonomy.FullPath(childNode, "")
                    ' This inner handler covers the cell filling and the index updates. A failure
                    ' skips the rest of those steps, but the comparative lookups, the logging and
                    ' the recursion that follow still run.
                    Try
                        ' title is written once more, into the cell at the index from
                        ' ManifestKeyHolder.
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(473288)), title)
                        ' The first marker field of the child row goes into a cell as cleaned
                        ' text.
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(473292)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(79519))))))

                        ' This works the same way as the section branch: the first saved row
                        ' for the path supplies the figures and labels, and without one, fixed
                        ' values are used.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(childPath), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(473296) Then
                            ' The path row is fetched with a second run of the same filter, taking
                            ' the row at the index from ManifestKeyHolder.
                            Dim pathRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(childPath), ManifestDataHolder.GetString2(12688)))(ManifestKeyHolder.GetInt(473300))
                            If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(473304) <> 0) = 0 Then
                                callArgs = New Object(ManifestKeyHolder.GetInt(473308) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(473312)) = ManifestDataHolder.GetString2(218210)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(473316) <> 0)
                            ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(473320) <> 0) = 0 Then
                                callArgs = New Object(ManifestKeyHolder.GetInt(473324) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(473328)) = ManifestDataHolder.GetString2(218228)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(473332) <> 0)
                            Else
                                ' Only this case can write back into the label field of childRow.
                                ' The two replacement texts above leave the row unchanged.
                                argValues = New Object(ManifestKeyHolder.GetInt(473336) - 1) {}
                                argValues(ManifestKeyHolder.GetInt(473340)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(473344) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(473348)) = ManifestKeyHolder.GetInt(473352) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(473356) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(473360)) Then
                                    RowValueWriter.SetRowValue(childRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(473364)))))
                                End If
                            End If
                            callArgs = New Object(ManifestKeyHolder.GetInt(473368) - 1) {}
                            ' Both saved figures are formatted by NumberConverter and passed by
                            ' value, so pathRow is never written.
                            callArgs(ManifestKeyHolder.GetInt(473372)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(pathRow, ManifestDataHolder.GetString2(19812)))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(473376) <> 0)
                            callArgs = New Object(ManifestKeyHolder.GetInt(473380) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(473384)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(pathRow, ManifestDataHolder.GetString2(21098)))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(473388) <> 0)
                            argValues = New Object(ManifestKeyHolder.GetInt(473392) - 1) {}
                            argValues(ManifestKeyHolder.GetInt(473396)) = childPath
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(473400) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(473404)) = ManifestKeyHolder.GetInt(473408) <> 0
                            ' childPath is the only local value updated by copy-back. A changed
                            ' path is converted to String. A value that cannot convert throws,
                            ' which ends this inner handler and skips the index updates.
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(473412) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(473416)) Then
                                childPath = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(473420))), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If
                            argValues = New Object(ManifestKeyHolder.GetInt(473424) - 1) {}
                            argValues(ManifestKeyHolder.GetInt(473428)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(128439))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(473432) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(473436)) = ManifestKeyHolder.GetInt(473440) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(473444) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(473448)) Then
                                RowValueWriter.SetRowValue(childRow, ManifestDataHolder.GetString2(128439), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(473452)))))
                            End If
                            argValues = New Object(ManifestKeyHolder.GetInt(473456) - 1) {}
                            argValues(ManifestKeyHolder.GetInt(473460)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(219702))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(473464) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(473468)) = ManifestKeyHolder.GetInt(473472) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(473476) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(473480)) Then
                                RowValueWriter.SetRowValue(childRow, ManifestDataHolder.GetString2(219702), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(473484)))))
                            End If
                            ' The label field is read again here. If the label call above wrote
                            ' back a changed value, this read gets it.
                            argValues = New Object(ManifestKeyHolder.GetInt(473488) - 1) {}
                            argValues(ManifestKeyHolder.GetInt(473492)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(473496) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(473500)) = ManifestKeyHolder.GetInt(473504) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(473508) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(473512)) Then
                                RowValueWriter.SetRowValue(childRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(473516)))))
                            End If
                            callArgs = New Object(ManifestKeyHolder.GetInt(473520) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(473524)) = ""
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(473528) <> 0)
                        Else
                            If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(473532) <> 0) = 0 Then
                                callArgs = New Object(ManifestKeyHolder.GetInt(473536) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(473540)) = ManifestDataHolder.GetString2(218210)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(473544) <> 0)
                            ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(473548) <> 0) = 0 Then
                                callArgs = New Object(ManifestKeyHolder.GetInt(473552) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(473556)) = ManifestDataHolder.GetString2(218228)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(473560) <> 0)
                            Else
                                argValues = New Object(ManifestKeyHolder.GetInt(473564) - 1) {}
                                argValues(ManifestKeyHolder.GetInt(473568)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(473572) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(473576)) = ManifestKeyHolder.GetInt(473580) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(473584) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(473588)) Then
                                    RowValueWriter.SetRowValue(childRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(473592)))))
                                End If
                            End If
                            callArgs = New Object(ManifestKeyHolder.GetInt(473596) - 1) {}
                            ' Fixed numbers from ManifestKeyHolder stand in for the saved figures.
                            ' They are passed in the same order and through the same member.
                            callArgs(ManifestKeyHolder.GetInt(473600)) = ManifestKeyHolder.GetInt(473604)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(473608) <> 0)
                            callArgs = New Object(ManifestKeyHolder.GetInt(473612) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(473616)) = ManifestKeyHolder.GetInt(473620)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(473624) <> 0)
                            argValues = New Object(ManifestKeyHolder.GetInt(473628) - 1) {}
                            argValues(ManifestKeyHolder.GetInt(473632)) = childPath
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(473636) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(473640)) = ManifestKeyHolder.GetInt(473644) <> 0
                            ' As in the saved-row branch, a path written back here replaces
                            ' childPath, converted to String.
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(473648) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(473652)) Then
                                childPath = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(473656))), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If
                            argValues = New Object(ManifestKeyHolder.GetInt(473660) - 1) {}
                            argValues(ManifestKeyHolder.GetInt(473664)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(128439))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(473668) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(473672)) = ManifestKeyHolder.GetInt(473676) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(473680) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(473684)) Then
                                RowValueWriter.SetRowValue(childRow, ManifestDataHolder.GetString2(128439), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(473688)))))
                            End If
                            argValues = New Object(ManifestKeyHolder.GetInt(473692) - 1) {}
                            argValues(ManifestKeyHolder.GetInt(473696)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(219702))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(473700) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(473704)) = ManifestKeyHolder.GetInt(473708) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(473712) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(473716)) Then
                                RowValueWriter.SetRowValue(childRow, ManifestDataHolder.GetString2(219702), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(473720)))))
                            End If
                            argValues = New Object(ManifestKeyHolder.GetInt(473724) - 1) {}
                            argValues(ManifestKeyHolder.GetInt(473728)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(473732) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(473736)) = ManifestKeyHolder.GetInt(473740) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), argValues, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(473744) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(473748)) Then
                                RowValueWriter.SetRowValue(childRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(argValues(ManifestKeyHolder.GetInt(473752)))))
                            End If
                            callArgs = New Object(ManifestKeyHolder.GetInt(473756) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(473760)) = ""
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(473764) <> 0)
                        End If

                        ' These are the same first-wins rules as in section mode. NodeIndex
                        ' keeps the first node per cell key, and a repeated item id is logged
                        ' rather than stored again.
                        indexArgs = New Object(ManifestKeyHolder.GetInt(473768) - 1) {}
                        indexArgs(ManifestKeyHolder.GetInt(473772)) = ManifestKeyHolder.GetInt(473776)
                        ' The key cell is read twice, once for the lookup and once for the insert,
                        ' after every member call for this child has run.
                        If HashLookup.GetValue(NodeIndex, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(childNode), indexArgs, Nothing))) Is Nothing Then
                            indexArgs = New Object(ManifestKeyHolder.GetInt(473780) - 1) {}
                            indexArgs(ManifestKeyHolder.GetInt(473784)) = ManifestKeyHolder.GetInt(473788)
                            HashAdder.AddEntry(NodeIndex, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(childNode), indexArgs, Nothing)), tgv_Taxonomy.FullIndexPath(childNode))
                        End If
                        If HashLookup.GetValue(_nodePaths, KeyConverter.ToKey(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                            HashAdder.AddEntry(_nodePaths, KeyConverter.ToKey(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(childNode))
                        Else
                            ' The log line uses title, not the raw name. A cut title therefore
                            ' appears shortened in _logBuilder.
                            TextAppender.Append(_logBuilder, StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016)), ManifestDataHolder.GetString2(43338)), title), ManifestDataHolder.GetString2(43338)), CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Parent.Cells, ManifestKeyHolder.GetInt(473792)))), ManifestDataHolder.GetString2(58765)))
                        End If
                    Catch ex As Exception
                    End Try

                    ' Comparative figures are filled only for non-optional children, from the
                    ' date-format lookup and then the number-format lookup. Each has its own
                    ' handler, and each clears its cell first.
                    If Not isOptional Then
                        ' isOptional was fixed before the inner handler ran. A failure there does
                        ' not change which children get comparative figures.
                        Try
                            ' The cell is cleared first. A child whose lookup finds nothing, or
                            ' fails, then shows a blank cell instead of an earlier value.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(473796)), "")
                            indexArgs = New Object(ManifestKeyHolder.GetInt(473800) - 1) {}
                            indexArgs(ManifestKeyHolder.GetInt(473804)) = ManifestKeyHolder.GetInt(473808)
                            ' The key is the node cell read by late-bound index. If the inner
                            ' handler stopped partway, the cell holds whatever was written before
                            ' the failure.
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(NodeAccessor.GetCells(childNode), indexArgs, Nothing))), ManifestDataHolder.GetString2(218233), AppSettings.DefaultDateFormat)).Length > ManifestKeyHolder.GetInt(473812) Then
                                indexArgs = New Object(ManifestKeyHolder.GetInt(473816) - 1) {}
                                indexArgs(ManifestKeyHolder.GetInt(473820)) = ManifestKeyHolder.GetInt(473824)
                                Dim originalRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(NodeAccessor.GetCells(childNode), indexArgs, Nothing))), ManifestDataHolder.GetString2(218233), AppSettings.DefaultDateFormat))(ManifestKeyHolder.GetInt(473828))
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(473832)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(originalRow, ManifestDataHolder.GetString2(19943))))))
                                Dim setArgs As Object() = New Object(ManifestKeyHolder.GetInt(473836) - 1) {}
                                setArgs(ManifestKeyHolder.GetInt(473840)) = ManifestKeyHolder.GetInt(473844)
                                setArgs(ManifestKeyHolder.GetInt(473848)) = StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(originalRow, ManifestDataHolder.GetString2(218258)))))
                                ' setArgs carries the index from ManifestKeyHolder and the matched
                                ' row's second field into the cells' indexer.
                                LateIndexSetter.SetIndex(NodeAccessor.GetCells(childNode), setArgs, Nothing, ManifestKeyHolder.GetInt(473852) <> 0, ManifestKeyHolder.GetInt(473856) <> 0)
                            End If
                        Catch ex As Exception
                        End Try

                        ' This lookup runs whether the date-format lookup above matched, found
                        ' nothing or threw.
                        Try
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(473860)), "")
                            indexArgs = New Object(ManifestKeyHolder.GetInt(473864) - 1) {}
                            indexArgs(ManifestKeyHolder.GetInt(473868)) = ManifestKeyHolder.GetInt(473872)
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(NodeAccessor.GetCells(childNode), indexArgs, Nothing))), ManifestDataHolder.GetString2(218233), AppSettings.DefaultNumberFormat)).Length > ManifestKeyHolder.GetInt(473876) Then
                                indexArgs = New Object(ManifestKeyHolder.GetInt(473880) - 1) {}
                                indexArgs(ManifestKeyHolder.GetInt(473884)) = ManifestKeyHolder.GetInt(473888)
                                ' As above, the filter is applied a second time, and the row at
                                ' the index from ManifestKeyHolder supplies both fields.
                                Dim currentRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(NodeAccessor.GetCells(childNode), indexArgs, Nothing))), ManifestDataHolder.GetString2(218233), AppSettings.DefaultNumberFormat))(ManifestKeyHolder.GetInt(473892))
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(473896)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(currentRow, ManifestDataHolder.GetString2(19943))))))
                                Dim setArgs As Object() = New Object(ManifestKeyHolder.GetInt(473900) - 1) {}
                                setArgs(ManifestKeyHolder.GetInt(473904)) = ManifestKeyHolder.GetInt(473908)
                                setArgs(ManifestKeyHolder.GetInt(473912)) = StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(currentRow, ManifestDataHolder.GetString2(218258)))))
                                LateIndexSetter.SetIndex(NodeAccessor.GetCells(childNode), setArgs, Nothing, ManifestKeyHolder.GetInt(473916) <> 0, ManifestKeyHolder.GetInt(473920) <> 0)
                            End If
                        Catch ex As Exception
                        End Try
                    End If

                    ' Same logging as in section mode, except the last text column is left
                    ' empty here.
                    RowCounter += ManifestKeyHolder.GetInt(473924)
                    ' The array length and slot indexes come from ManifestKeyHolder, the same
                    ' layout as the section-mode row.
                    Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(473928) - 1) {}
                    rowValues(ManifestKeyHolder.GetInt(473932)) = RowCounter
                    ' The id is read from childRow after any copy-back above. A value that cannot
                    ' become a Double is caught by this child's handler, which leaves the node in
                    ' the tree without a logged row and without recursion.
                    rowValues(ManifestKeyHolder.GetInt(473936)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016))))
                    ' level is the number this call received. For a child whose row is logged as
                    ' 7, its own children are logged with level 7, one tree level deeper.
                    rowValues(ManifestKeyHolder.GetInt(473940)) = level
                    rowValues(ManifestKeyHolder.GetInt(473944)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(128536))))
                    rowValues(ManifestKeyHolder.GetInt(473948)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21130))
                    ' The parent's cell is read now, so it reflects any changes made while earlier
                    ' siblings were handled.
                    rowValues(ManifestKeyHolder.GetInt(473952)) = CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(parentNode.Cells, ManifestKeyHolder.GetInt(473956)))
                    rowValues(ManifestKeyHolder.GetInt(473960)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(28060))
                    indexArgs = New Object(ManifestKeyHolder.GetInt(473968) - 1) {}
                    indexArgs(ManifestKeyHolder.GetInt(473972)) = ManifestKeyHolder.GetInt(473976)
                    ' This slot takes a node cell by late-bound read, after the comparative
                    ' lookups have run.
                    rowValues(ManifestKeyHolder.GetInt(473964)) = LateIndexReader.InvokeGet(NodeAccessor.GetCells(childNode), indexArgs, Nothing)
                    rowValues(ManifestKeyHolder.GetInt(473980)) = ""
                    rowValues(ManifestKeyHolder.GetInt(473984)) = ""
                    ' This slot stays empty where section mode writes the calling row's name.
                    rowValues(ManifestKeyHolder.GetInt(473988)) = ""
                    rowValues(ManifestKeyHolder.GetInt(473992)) = ManifestKeyHolder.GetInt(473996)
                    ' The row is added before the recursive call, so each child's row comes before
                    ' the rows of its descendants.
                    RowAdder.AddRow(RowCollectionProvider.GetRows(_resultTable), rowValues)
                    ' This cell receives the full name read from childRow, not the cut title, so
                    ' the cut made above does not apply here.
                    CellSetter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(474000)), ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21130))))
                    ' Each child's row is accepted before its subtree is built. Rows from children
                    ' handled earlier are already accepted if a later child fails.
                    TableChangesAccepter.AcceptChanges(_resultTable)

                    ' Recursion passes an empty contextId, so the child's own rows are
                    ' selected by the first filter form. RowCounter, not a depth count,
                    ' becomes the child's level.
                    PopulateTaxonomyNodes(childRow, childNode, table, "", RowCounter)
                    ' As with the section branch, the node is only judged empty after the
                    ' recursive call above. An optional child is removed only when nothing was
                    ' added beneath it, and non-optional leaves are always kept.
                    If childNode.HasChildren Then
                        ' The same style pair as in section mode is passed once the recursion has
                        ' left children under this node.
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(childNode), NodeStyleColorProvider.CreateDefault())
                    ElseIf isOptional Then
                        ' Remove this node from the tree.
                        parentNode.Nodes.Remove(childNode)
                    End If

                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub
End Class
