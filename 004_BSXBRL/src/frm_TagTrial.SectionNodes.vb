Imports App

Partial Public Class frm_TagTrial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recursively adds one grid node per child row of sourceRow under parentNode and appends a
    ''' matching row to dt_taxonomy. When parentKey is not empty it narrows the child filter.
    ''' parentId is stored as the parent id of every row this call adds. Two modes, chosen by
    ''' sourceRow's fields, build whole sections instead and return early. Every exception is
    ''' caught and ignored, so a failure stops part of the tree without any report. The parent
    ''' and child links in table must not loop back on themselves, because no depth or visited
    ''' check stops the recursion.
    ''' </summary>
    Private Sub LoadTagNodes(ByVal sourceRow As DataRow, ByVal parentNode As AdvancedDataGridView.TreeGridNode, ByVal table As DataTable, Optional ByVal parentKey As String = "", Optional ByVal parentId As Integer = 0)
        ' Any exception that reaches this level ends the whole call silently and leaves any
        ' half-built nodes in the grid.
        Try
            ' callArgs is shared by every late-bound member call in this method, across both
            ' section sub-modes and the ordinary loop. Each use allocates a new array of a stored
            ' size before filling it, so an argument left from an earlier call is never passed
            ' again. A value written back by one call is read out before the array is replaced.
            Dim callArgs As Object()
            ' copyBack pairs with callArgs on the calls that may change their argument. After such
            ' a call the code checks the flag and, only when it is set, copies the argument's new
            ' value into a row field or into elementId. Calls made with Nothing in this position
            ' never change a row.
            Dim copyBack As Boolean()
            ' indexArgs carries the index that LateIndexReader.InvokeGet uses to read a cell from
            ' a node's Cells. The same variable serves every such read in the method, including
            ' the key reads for the two path tables and for the amount filters.
            Dim indexArgs As Object()
            Dim orderCompare As Integer = Global.App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(21130))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(459392))), ManifestKeyHolder.GetInt(348920) <> 0)
            ' childRows is assigned on both branches of the If below. So whenever neither section
            ' sub-mode has returned, the ordinary loop finds it holding a selection.
            Dim childRows As DataRow()
            ' An empty parentKey selects children by sourceRow's key alone, while a non-empty
            ' one adds parentKey to the filter. Both selections are sorted by the same stored
            ' order.
            If Global.App.StringComparer.CompareString(parentKey, "", ManifestKeyHolder.GetInt(348924) <> 0) = 0 Then
                ' The filter joins a stored prefix directly with sourceRow's key field, and the
                ' result is sorted by the stored order column. That same key field is what each
                ' child later passes through the member call, stores in dt_taxonomy and hands to
                ' the recursion. The walk therefore descends by key from row to row within table.
                childRows = RowSelector.SelectRows(table, StringConverter.ToText(StringJoiner2.Join(ManifestDataHolder.GetString2(26021), RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
            Else
                ' FilterBuilder3 places parentKey between two stored pieces, and sourceRow's key
                ' is then appended, so this selection depends on both values. The recursive call
                ' in this method always passes parentKey empty, so from here this branch is
                ' reached only through an outside call.
                childRows = RowSelector.SelectRows(table, StringConverter.ToText(StringJoiner2.Join(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(219526), parentKey, ManifestDataHolder.GetString2(219551)), RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
            End If

            ' This mode applies only when the source row's field contains the stored value. It
            ' sets _isExpanding for the whole block, and the two sub-modes below return
            ' without restoring it.
            If StringMatcher.Contains(TextNormalizer.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(79502))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(373060))) Then
                ' _isExpanding is a form field, so the value stored here is what the skip test in
                ' the ordinary loop sees in any later LoadTagNodes call, not only in this one.
                ' When neither sub-mode matches, it is replaced again before this call's own loop
                ' runs.
                _isExpanding = ManifestKeyHolder.GetInt(348928) <> 0
                Dim versionText As String = StringConverter.ToText(RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(217977)))
                ' In the first sub-mode, nodes come from PopulateNodes for each group's member
                ' keys rather than from childRows.
                If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(148082))))) = ManifestKeyHolder.GetConstant(348932) Then
                    ' Only the depth lookup is guarded by this inner Try. The group and member
                    ' loops after it run under the outer Try, so an exception there ends the whole
                    ' call and leaves the nodes that PopulateNodes has already added in place.
                    Try
                        ' Indexing the selection fails when nothing matches. That exception is
                        ' ignored, and _currentDepth keeps its previous value.
                        _currentDepth = IntConverter.ToInteger(RowFieldReader.GetColumnValue(RowSelector.SelectRows(table, StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(26021), RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(28330))), ManifestDataHolder.GetString2(373087))), ManifestDataHolder.GetString2(128608))(ManifestKeyHolder.GetInt(348940)), ManifestDataHolder.GetString2(26016)))
                    Catch ex As Exception
                    End Try
                    ' Groups are selected from table by wrapping another field of sourceRow
                    ' between two stored pieces, sorted by the stored order column. When no group
                    ' matches, the loop body never runs and no node is added. _childKeys then
                    ' keeps its previous list, and the method still returns at the Exit Sub below.
                    For Each groupRow As DataRow In RowSelector.SelectRows(table, StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(368745), RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(96981))), ManifestDataHolder.GetString2(12688))), ManifestDataHolder.GetString2(128608))
                        ' A new list is created for every group, so once the loop ends
                        ' _childKeys holds only the keys of the last group.
                        _childKeys = ListFactory.CreateStyle()
                        ' A group's members are the rows matched by a stored prefix joined with
                        ' the group row's key field, in the stored order. Only their key values
                        ' are collected; the member rows themselves are not kept once the loop
                        ' ends.
                        For Each memberRow As DataRow In RowSelector.SelectRows(table, StringConverter.ToText(StringJoiner2.Join(ManifestDataHolder.GetString2(26326), RowFieldReader.GetColumnValue(groupRow, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
                            ' Keys enter the list in the member selection's sorted order. This is
                            ' the order in which PopulateNodes is called for this group.
                            ListIndexer.AddItem(_childKeys, ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(memberRow, ManifestDataHolder.GetString2(26016))))
                        Next
                        For Each childKeyValue As Object In _childKeys
                            ' Each collected key is converted to Integer and passed as the child
                            ' key argument to PopulateNodes. The table and parentId are passed
                            ' along unchanged.
                            Dim childKey As Integer = IntConverter.ToInteger(childKeyValue)
                            ' The Cells indexer is read through a named get. indexArgs carries
                            ' the index argument and is rebuilt before each read.
                            indexArgs = New Object(ManifestKeyHolder.GetInt(348956) - 1) {}
                            ' The stored index selects one of parentNode's cells. Its value is
                            ' cleaned and passed to PopulateNodes for every key in every group. As
                            ' a result, all nodes built in this sub-mode receive the same parent
                            ' cell value, with the source row's label as the last argument.
                            indexArgs(ManifestKeyHolder.GetInt(348960)) = ManifestKeyHolder.GetInt(348964)
                            ' Nodes built by PopulateNodes get this call's parentId unchanged.
                            ' Unlike the other two modes, the counter is not advanced here.
                            PopulateNodes(parentNode, childKey, table, SessionState.Clean(ValueUnwrapper.GetObject(Global.App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(parentNode), indexArgs, Nothing))), ManifestKeyHolder.GetInt(348968), parentId, "", StringConverter.ToText(RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(21130))))
                        Next
                        ' This check runs once per group. A parent that has children gets one
                        ' more default entry for each group processed.
                        If parentNode.HasChildren Then
                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(parentNode), NodeStyleColorProvider.CreateDefault())
                        End If
                    Next
                    ' Returning here skips the ordinary child loop, so childRows goes unused
                    ' in this mode. The reset of _isExpanding further down never runs, so the
                    ' flag keeps the value set at the start of this block, both for the caller
                    ' and for later calls.
                    Exit Sub
                End If

                ' The second sub-mode adds one node per tag row of every section, with its own
                ' recursion through LoadTaxonomyNodes.
                If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(148082))))) = ManifestKeyHolder.GetConstant(348976) Then
                    ' Sections use the same filter and sort as the depth lookup of the first
                    ' sub-mode: sourceRow's field between a stored prefix and suffix. Here every
                    ' matching section is walked, whereas the depth lookup reads only the row at
                    ' one stored index.
                    For Each sectionRow As DataRow In RowSelector.SelectRows(table, StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(26021), RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(28330))), ManifestDataHolder.GetString2(373087))), ManifestDataHolder.GetString2(128608))
                        Dim sectionOrder As Integer = IntConverter.ToInteger(RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(128536)))
                        ' There is no Try inside this loop. An exception on any tag row ends
                        ' the whole call, leaving later tags and sections unloaded.
                        For Each tagRow As DataRow In RowSelector.SelectRows(table, StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(368745), RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(96981))), ManifestDataHolder.GetString2(12688))), ManifestDataHolder.GetString2(128608))
                            ' Only one slot of nodeValues is set, to the tag row's label. The
                            ' array's other slots stay Nothing until the member calls and cell
                            ' writes below fill the node.
                            Dim nodeValues As Object() = New Object(ManifestKeyHolder.GetInt(348992) - 1) {}
                            nodeValues(ManifestKeyHolder.GetInt(348996)) = RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(21130))
                            ' The ordinary loop adds a node with empty text and writes the label
                            ' afterwards. This mode instead hands the label to Nodes.Add in the
                            ' values array.
                            parentNode.Nodes.Add(nodeValues)
                            ' The node is read back by position from the end of Nodes rather
                            ' than taken from the Add call. Nothing may add to
                            ' parentNode.Nodes between these two lines.
                            Dim tagNode As AdvancedDataGridView.TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - ManifestKeyHolder.GetInt(349000))
                            ' Each tag node receives a new list from ListFactory as its Tag, so no
                            ' two nodes share a Tag object. The ordinary loop does the same for
                            ' its nodes.
                            NodeTagSetter.SetTag(tagNode, ListFactory.CreateStyle())

                            callArgs = New Object(ManifestKeyHolder.GetInt(349004) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(349008)) = RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(26016))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(349012) - 1) {}
                            ' Whether the member may write the key back is decided by this stored
                            ' flag value, not by anything in the call. The check after the call
                            ' reads the flag array to see whether a change arrived.
                            copyBack(ManifestKeyHolder.GetInt(349016)) = ManifestKeyHolder.GetInt(349020) <> 0
                            ' The member named by the string is invoked on the node's Cells.
                            ' When the invocation marks the argument as written back, the new
                            ' value is stored in the key field of tagRow, so filling the grid
                            ' can change the source table.
                            MemberInvoker.CallMember(NodeAccessor.GetCells(tagNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(349024) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(349028)) Then
                                ' The written-back argument is unwrapped twice before SetRowValue
                                ' stores it in tagRow's key field. Later reads of that key see the
                                ' new value: the ht_TaxonomyNodePath lookup, the key stored in
                                ' dt_taxonomy, and the key passed to LoadTaxonomyNodes.
                                RowValueWriter.SetRowValue(tagRow, ManifestDataHolder.GetString2(26016), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(349032)))))
                            End If

                            indexArgs = New Object(ManifestKeyHolder.GetInt(349036) - 1) {}
                            indexArgs(ManifestKeyHolder.GetInt(349040)) = ManifestKeyHolder.GetInt(349044)
                            ' elementId is read from a stored cell of the tag node after the key
                            ' member call, so it reflects whatever that call placed in the cells.
                            ' It then drives the element lookup, and it is itself passed through
                            ' the member again further down.
                            Dim elementId As String = StringConverter.ToText(Global.App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(tagNode), indexArgs, Nothing))
                            ' tagRow's code field goes into a stored cell before the element
                            ' lookup. This write therefore happens whether or not an element row
                            ' is found.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(tagNode.Cells, ManifestKeyHolder.GetInt(349048)), ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(27604))))

                            ' The lookup runs twice with the same filter, once for the count
                            ' and once for the row, so keep both filters the same. When no
                            ' element row matches, the else branch writes fixed values in
                            ' place of the element's fields.
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(MainDataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(elementId), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(349052) Then
                                ' elementRow comes from a table of MainDataSet chosen by a stored
                                ' name and filtered on elementId. Its formatted and code fields
                                ' fill cells of the tag node below.
                                Dim elementRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(MainDataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(elementId), ManifestDataHolder.GetString2(12688)))(ManifestKeyHolder.GetInt(349056))
                                ' The tag row's type field is cleaned, normalized and compared
                                ' with two stored strings. A match on either writes a stored text
                                ' through the member without copy-back. Any other value is passed
                                ' as it stands, with copy-back into the same field of tagRow.
                                If Global.App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(349060) <> 0) = 0 Then
                                    callArgs = New Object(ManifestKeyHolder.GetInt(349064) - 1) {}
                                    callArgs(ManifestKeyHolder.GetInt(349068)) = ManifestDataHolder.GetString2(218210)
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(tagNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(349072) <> 0)
                                ElseIf Global.App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(349076) <> 0) = 0 Then
                                    callArgs = New Object(ManifestKeyHolder.GetInt(349080) - 1) {}
                                    callArgs(ManifestKeyHolder.GetInt(349084)) = ManifestDataHolder.GetString2(218228)
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(tagNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(349088) <> 0)
                                Else
                                    callArgs = New Object(ManifestKeyHolder.GetInt(349092) - 1) {}
                                    callArgs(ManifestKeyHolder.GetInt(349096)) = RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(218176))
                                    copyBack = New Boolean(ManifestKeyHolder.GetInt(349100) - 1) {}
                                    copyBack(ManifestKeyHolder.GetInt(349104)) = ManifestKeyHolder.GetInt(349108) <> 0
                                    ' Of the three type branches, only this fall-through one
                                    ' passes a copy-back array. It is therefore the only one that
                                    ' can change the tag row's type field at this point.
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(tagNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(349112) <> 0)
                                    If copyBack(ManifestKeyHolder.GetInt(349116)) Then
                                        RowValueWriter.SetRowValue(tagRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(349120)))))
                                    End If
                                End If

                                callArgs = New Object(ManifestKeyHolder.GetInt(349124) - 1) {}
                                ' Formatted values from the element row are written without
                                ' copy-back, so elementRow itself is never changed.
                                callArgs(ManifestKeyHolder.GetInt(349128)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(elementRow, ManifestDataHolder.GetString2(19812)))))
                                MemberInvoker.CallMember(NodeAccessor.GetCells(tagNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(349132) <> 0)

                                ' A second formatted field of elementRow goes through the same
                                ' stored member, again with no copy-back.
                                callArgs = New Object(ManifestKeyHolder.GetInt(349136) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(349140)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(elementRow, ManifestDataHolder.GetString2(21098)))))
                                MemberInvoker.CallMember(NodeAccessor.GetCells(tagNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(349144) <> 0)

                                ' elementId, read earlier from a cell, is passed back through the
                                ' stored member. This time the copy-back goes into the local
                                ' variable rather than into a row.
                                callArgs = New Object(ManifestKeyHolder.GetInt(349148) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(349152)) = elementId
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(349156) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(349160)) = ManifestKeyHolder.GetInt(349164) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(tagNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(349168) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(349172)) Then
                                    ' elementId follows the copied-back argument, converted to
                                    ' String. Later reads of the element id use the value as
                                    ' it stands after the member call.
                                    elementId = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(349176))), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                                End If

                                ' This field of tagRow is passed with copy-back. A change made by
                                ' the member is written into the same field of tagRow before the
                                ' next step reads the row.
                                callArgs = New Object(ManifestKeyHolder.GetInt(349180) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(349184)) = RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(128439))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(349188) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(349192)) = ManifestKeyHolder.GetInt(349196) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(tagNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(349200) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(349204)) Then
                                    RowValueWriter.SetRowValue(tagRow, ManifestDataHolder.GetString2(128439), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(349208)))))
                                End If

                                ' Another field of tagRow follows the same pattern: it is passed
                                ' through the member, then copied back into the same field only
                                ' when the flag is set.
                                callArgs = New Object(ManifestKeyHolder.GetInt(349212) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(349216)) = RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(219702))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(349220) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(349224)) = ManifestKeyHolder.GetInt(349228) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(tagNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(349232) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(349236)) Then
                                    RowValueWriter.SetRowValue(tagRow, ManifestDataHolder.GetString2(219702), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(349240)))))
                                End If

                                ' The type field is read from tagRow again here, after the branch
                                ' above may already have replaced it through copy-back. This time
                                ' it goes through the other stored member name.
                                callArgs = New Object(ManifestKeyHolder.GetInt(349244) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(349248)) = RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(349252) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(349256)) = ManifestKeyHolder.GetInt(349260) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(tagNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(349264) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(349268)) Then
                                    RowValueWriter.SetRowValue(tagRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(349272)))))
                                End If

                                ' A stored field of elementRow is cleaned and formatted, then
                                ' passed without copy-back. The no-element path passes a stored
                                ' number through this member name instead.
                                callArgs = New Object(ManifestKeyHolder.GetInt(349276) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(349280)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(elementRow, ManifestDataHolder.GetString2(148082)))))
                                MemberInvoker.CallMember(NodeAccessor.GetCells(tagNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(349284) <> 0)

                                ' A non-empty code from the element row takes priority.
                                ' Otherwise the code is derived from another cell by removing
                                ' five fixed substrings.
                                If Global.App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(elementRow, ManifestDataHolder.GetString2(27604))))), "", ManifestKeyHolder.GetInt(349288) <> 0) <> 0 Then
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tagNode.Cells, ManifestKeyHolder.GetInt(349292)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(elementRow, ManifestDataHolder.GetString2(27604))))))
                                Else
                                    ' The fallback reads a stored cell, removes five stored
                                    ' substrings one after another, and writes the result to a
                                    ' stored cell. Each removal works on the previous result. So
                                    ' if a later piece appears in the text only split by an
                                    ' earlier piece, removing the earlier one joins it and the
                                    ' later removal then takes it out too.
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tagNode.Cells, ManifestKeyHolder.GetInt(349296)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tagNode.Cells, ManifestKeyHolder.GetInt(349300)))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                                End If
                            Else
                                ' Without an element row, the type field gets the same handling as
                                ' on the element-found path. Two stored values map to stored
                                ' texts, and anything else passes through with copy-back into
                                ' tagRow.
                                If Global.App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(349304) <> 0) = 0 Then
                                    callArgs = New Object(ManifestKeyHolder.GetInt(349308) - 1) {}
                                    callArgs(ManifestKeyHolder.GetInt(349312)) = ManifestDataHolder.GetString2(218210)
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(tagNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(349316) <> 0)
                                ElseIf Global.App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(349320) <> 0) = 0 Then
                                    callArgs = New Object(ManifestKeyHolder.GetInt(349324) - 1) {}
                                    callArgs(ManifestKeyHolder.GetInt(349328)) = ManifestDataHolder.GetString2(218228)
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(tagNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(349332) <> 0)
                                Else
                                    callArgs = New Object(ManifestKeyHolder.GetInt(349336) - 1) {}
                                    callArgs(ManifestKeyHolder.GetInt(349340)) = RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(218176))
                                    copyBack = New Boolean(ManifestKeyHolder.GetInt(349344) - 1) {}
                                    copyBack(ManifestKeyHolder.GetInt(349348)) = ManifestKeyHolder.GetInt(349352) <> 0
                                    MemberInvoker.CallMember(NodeAccessor.GetCells(tagNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(349356) <> 0)
                                    If copyBack(ManifestKeyHolder.GetInt(349360)) Then
                                        RowValueWriter.SetRowValue(tagRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(349364)))))
                                    End If
                                End If

                                ' When there is no element row, fixed values stand in for the
                                ' element's fields.
                                callArgs = New Object(ManifestKeyHolder.GetInt(349368) - 1) {}
                                ' A stored number is passed through the member in place of the
                                ' element's formatted field, without copy-back.
                                callArgs(ManifestKeyHolder.GetInt(349372)) = ManifestKeyHolder.GetInt(349376)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(tagNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(349380) <> 0)

                                ' A second stored number stands in for the element's other
                                ' formatted field, through the same member.
                                callArgs = New Object(ManifestKeyHolder.GetInt(349384) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(349388)) = ManifestKeyHolder.GetInt(349392)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(tagNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(349396) <> 0)

                                ' As on the element-found path, elementId goes through the member
                                ' with copy-back into the local variable, converted to String.
                                callArgs = New Object(ManifestKeyHolder.GetInt(349400) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(349404)) = elementId
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(349408) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(349412)) = ManifestKeyHolder.GetInt(349416) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(tagNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(349420) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(349424)) Then
                                    elementId = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(349428))), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                                End If

                                ' The tag row's remaining fields follow the same
                                ' pass-and-copy-back steps as on the element-found path. tagRow
                                ' can therefore change here too, even though no element row
                                ' exists.
                                callArgs = New Object(ManifestKeyHolder.GetInt(349432) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(349436)) = RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(128439))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(349440) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(349444)) = ManifestKeyHolder.GetInt(349448) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(tagNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(349452) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(349456)) Then
                                    RowValueWriter.SetRowValue(tagRow, ManifestDataHolder.GetString2(128439), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(349460)))))
                                End If

                                callArgs = New Object(ManifestKeyHolder.GetInt(349464) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(349468)) = RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(219702))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(349472) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(349476)) = ManifestKeyHolder.GetInt(349480) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(tagNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(349484) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(349488)) Then
                                    RowValueWriter.SetRowValue(tagRow, ManifestDataHolder.GetString2(219702), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(349492)))))
                                End If

                                callArgs = New Object(ManifestKeyHolder.GetInt(349496) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(349500)) = RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(349504) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(349508)) = ManifestKeyHolder.GetInt(349512) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(tagNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(349516) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(349520)) Then
                                    RowValueWriter.SetRowValue(tagRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(349524)))))
                                End If

                                ' A stored number takes the place of the formatted element field
                                ' that the other path reads from elementRow. It goes through the
                                ' same member name.
                                callArgs = New Object(ManifestKeyHolder.GetInt(349528) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(349532)) = ManifestKeyHolder.GetInt(349536)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(tagNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(349540) <> 0)

                                ' In the no-element case the code is always derived from the
                                ' cell and never taken from a row.
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(tagNode.Cells, ManifestKeyHolder.GetInt(349544)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tagNode.Cells, ManifestKeyHolder.GetInt(349548)))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""), ManifestDataHolder.GetString2(218000), ""))
                            End If

                            ' LoadNodeCellValue runs after both element paths have set the tag
                            ' node's cells and before the path registration below. Whatever it
                            ' reads from this node therefore reflects the finished cells.
                            LoadNodeCellValue(tagNode)
                            ' Both containment tests are turned into 0 or 1 and compared with
                            ' stored flags, and And evaluates both sides. The node gets an
                            ' extra default child entry only when both comparisons match.
                            If (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(349552)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(349556)) Then
                                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(tagNode), NodeStyleColorProvider.CreateDefault())
                            End If

                            ' The key for _nodeIndexPaths comes from a stored cell of the tag
                            ' node. The cell is read once for the lookup and again for the Add,
                            ' rather than being kept in a variable.
                            indexArgs = New Object(ManifestKeyHolder.GetInt(349560) - 1) {}
                            indexArgs(ManifestKeyHolder.GetInt(349564)) = ManifestKeyHolder.GetInt(349568)
                            ' The same first-wins rule applies to _nodeIndexPaths, keyed by
                            ' this node's cell value rather than by the row key.
                            If HashLookup.GetValue(_nodeIndexPaths, KeyConverter.ToKey(Global.App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(tagNode), indexArgs, Nothing))) Is Nothing Then
                                indexArgs = New Object(ManifestKeyHolder.GetInt(349572) - 1) {}
                                indexArgs(ManifestKeyHolder.GetInt(349576)) = ManifestKeyHolder.GetInt(349580)
                                ' The value stored is tgv_Taxonomy.FullIndexPath for the tag node.
                                ' A later lookup by that cell value therefore returns the path
                                ' recorded for the first node that held it.
                                HashAdder.AddEntry(_nodeIndexPaths, KeyConverter.ToKey(Global.App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(tagNode), indexArgs, Nothing)), tgv_Taxonomy.FullIndexPath(tagNode))
                            End If
                            ' The first node seen for a key claims its path in
                            ' ht_TaxonomyNodePath. Later nodes with the same key never
                            ' overwrite it; instead they are appended to _keyBuilder with
                            ' their key, label and the parent's cell value. Lookups by key
                            ' therefore reach the earliest node.
                            If HashLookup.GetValue(ht_TaxonomyNodePath, KeyConverter.ToKey(RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                                HashAdder.AddEntry(ht_TaxonomyNodePath, KeyConverter.ToKey(RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(tagNode))
                            Else
                                ' Each duplicate entry is built from these parts in order: the
                                ' key, a stored separator, the tag row's label, the separator
                                ' again, the parent node's stored cell value, and a closing stored
                                ' string. Nothing in this method clears _keyBuilder, so entries
                                ' from every call of the walk accumulate in it.
                                TextAppender.Append(_keyBuilder, StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(26016)), ManifestDataHolder.GetString2(43338)), RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(21130))), ManifestDataHolder.GetString2(43338)), CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tagNode.Parent.Cells, ManifestKeyHolder.GetInt(349584)))), ManifestDataHolder.GetString2(58765)))
                            End If

                            ' The ledger filter key is read from a stored cell of the tag node
                            ' after LoadNodeCellValue has run. The totals below follow whatever
                            ' that cell holds at this point.
                            indexArgs = New Object(ManifestKeyHolder.GetInt(349588) - 1) {}
                            indexArgs(ManifestKeyHolder.GetInt(349592)) = ManifestKeyHolder.GetInt(349596)
                            ' Every matching ledger amount for the Original setting is added
                            ' into the node's cell, starting from whatever the cell already
                            ' holds. With a start of 0 and matching amounts 150 and -40, the
                            ' cell ends at 110. When nothing matches, the cell is left as it
                            ' was.
                            For Each amountRow As DataRow In RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(MainDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(Global.App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(tagNode), indexArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.Original))
                                ' Each amount is converted to Double and added to the cell's
                                ' current value. That value is read fresh from the cell on every
                                ' pass, so the running total lives in the cell itself rather than
                                ' in a variable.
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(tagNode.Cells, ManifestKeyHolder.GetInt(349604)), DoubleConverter.ToDouble(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tagNode.Cells, ManifestKeyHolder.GetInt(349608))))) + DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(amountRow, ManifestDataHolder.GetString2(21383)))))
                            Next
                            ' For the Current totals, the key is read again from a stored cell.
                            ' This happens after the Original loop has already written into its
                            ' own total cell.
                            indexArgs = New Object(ManifestKeyHolder.GetInt(349616) - 1) {}
                            indexArgs(ManifestKeyHolder.GetInt(349620)) = ManifestKeyHolder.GetInt(349624)
                            ' The same accumulation is done for the Current setting, into its
                            ' own cell.
                            For Each amountRow As DataRow In RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(MainDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(Global.App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(tagNode), indexArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.Current))
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(tagNode.Cells, ManifestKeyHolder.GetInt(349632)), DoubleConverter.ToDouble(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tagNode.Cells, ManifestKeyHolder.GetInt(349636))))) + DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(amountRow, ManifestDataHolder.GetString2(21383)))))
                            Next

                            ' The counter is a field shared by all recursive calls and both
                            ' modes. Each row's id therefore depends on how many nodes were
                            ' added before it anywhere in the walk.
                            _nodeCounter += ManifestKeyHolder.GetInt(349644)
                            ' Each slot position comes from a stored number. Which column a value
                            ' lands in is set by those numbers, not by the order of these
                            ' assignments.
                            Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(349648) - 1) {}
                            rowValues(ManifestKeyHolder.GetInt(349652)) = _nodeCounter
                            ' The row's key is read after any copy-back from the member call and
                            ' is converted to Double, like the order value below it.
                            rowValues(ManifestKeyHolder.GetInt(349656)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(26016))))
                            ' parentId is the value this call received. Every tag row of every
                            ' section therefore points at the caller's row, not at a row for its
                            ' section.
                            rowValues(ManifestKeyHolder.GetInt(349660)) = parentId
                            rowValues(ManifestKeyHolder.GetInt(349664)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(128536))))
                            rowValues(ManifestKeyHolder.GetInt(349668)) = RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(21130))
                            ' The parent node's stored cell value is copied into the row, tying
                            ' the row to its parent by that value as well as by id.
                            rowValues(ManifestKeyHolder.GetInt(349672)) = CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(parentNode.Cells, ManifestKeyHolder.GetInt(349676)))
                            rowValues(ManifestKeyHolder.GetInt(349680)) = RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(28060))
                            indexArgs = New Object(ManifestKeyHolder.GetInt(349688) - 1) {}
                            indexArgs(ManifestKeyHolder.GetInt(349692)) = ManifestKeyHolder.GetInt(349696)
                            ' The tag node's stored cell value is placed in the row as read, with
                            ' no conversion, unlike the formatted cell value below.
                            rowValues(ManifestKeyHolder.GetInt(349684)) = Global.App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(tagNode), indexArgs, Nothing)
                            ' These two slots always hold empty strings in this mode.
                            rowValues(ManifestKeyHolder.GetInt(349700)) = ""
                            rowValues(ManifestKeyHolder.GetInt(349704)) = ""
                            ' In this mode the source row's label is stored in this slot. The
                            ' ordinary mode leaves the same slot empty.
                            rowValues(ManifestKeyHolder.GetInt(349708)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(21130))
                            ' A stored cell value of the tag node is cleaned and passed through
                            ' NumberConverter.Format. The row keeps the formatted form rather than
                            ' the raw cell value.
                            rowValues(ManifestKeyHolder.GetInt(349712)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tagNode.Cells, ManifestKeyHolder.GetInt(349716))))))
                            rowValues(ManifestKeyHolder.GetInt(349720)) = RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(27604))
                            ' RowAdder adds the values array to the row collection of dt_taxonomy,
                            ' so the slot positions need to line up with that table's columns.
                            RowAdder.AddRow(RowCollectionProvider.GetRows(dt_taxonomy), rowValues)
                            ' AcceptChanges runs after each single row. Every added row is in the
                            ' unchanged state before the recursion below adds more rows beneath
                            ' it.
                            TableChangesAccepter.AcceptChanges(dt_taxonomy)
                            ' The recursion passes the section's order value and uses the
                            ' counter just assigned as the parent id, so nested rows point at
                            ' this tag row.
                            LoadTaxonomyNodes(tagNode, IntConverter.ToInteger(RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(26016))), table, IntConverter.ToInteger(RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(128536))), _nodeCounter, "", StringConverter.ToText(RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(21130))))
                            ' The check runs after LoadTaxonomyNodes returns, so only tag nodes
                            ' that received children from that call get the extra default entry.
                            If tagNode.HasChildren Then
                                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(tagNode), NodeStyleColorProvider.CreateDefault())
                            End If
                        Next
                    Next
                    ' As with the earlier return, the ordinary child loop and the _isExpanding
                    ' reset are skipped. After this mode the flag still holds the value set
                    ' when the block was entered.
                    Exit Sub
                End If
                ' This reset is reached only when sourceRow's field matched but neither sub-mode
                ' did. The ordinary loop below then runs with the flag at this stored value.
                _isExpanding = ManifestKeyHolder.GetInt(349732) <> 0
            End If

            ' The loop visits childRows in their sorted order. An empty selection adds no node, no
            ' dt_taxonomy row and no counter step, and the call ends with no recursion.
            For Each childRow As DataRow In childRows
                ' A failure here skips the rest of this child, including its row in
                ' dt_taxonomy and its descendants, but the loop continues with the next
                ' sibling. The node already added stays in the grid.
                Try
                    ' The label test and the _isExpanding test are joined with And, which
                    ' always evaluates both sides. The row is skipped only when both tests
                    ' hold, so the same label may or may not load depending on which mode last
                    ' set the flag.
                    If StringMatcher.Contains(TextNormalizer.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21130))))), ManifestDataHolder.GetString2(334142)) And (If(_isExpanding, 1, 0) = ManifestKeyHolder.GetInt(349740)) Then
                        ' A skipped row gets no node, no dt_taxonomy row, no counter step and no
                        ' recursion, so its whole subtree stays out of the grid.
                        Continue For
                    End If
                    ' The node is added with an empty label, and the label is written just
                    ' below. If that write fails, the node stays in the grid without text.
                    parentNode.Nodes.Add("")
                    ' The new node is read back from the end of Nodes by a stored offset, as in
                    ' the tag mode.
                    Dim childNode As AdvancedDataGridView.TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - ManifestKeyHolder.GetInt(349744))
                    ' nodeText starts as the row's label and may be trimmed below. Its final value
                    ' fills both label cells, the mapping filter, the label fallback and any
                    ' duplicate entry in _keyBuilder.
                    Dim nodeText As String = StringConverter.ToText(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21130)))
                    ' Rows of this type update _lastNodeCode, a field that persists across
                    ' siblings and recursive calls. The mapping lookup further down uses it
                    ' for every later row. A row is therefore matched against the code of the
                    ' most recent such row seen anywhere in the walk, which is not necessarily
                    ' its own ancestor.
                    If Global.App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(219576)))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(349748) <> 0) = 0 Then
                        _lastNodeCode = StringConverter.ToText(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(27604)))
                        ' Only the text after the separator is kept. This trimmed text is also
                        ' what the mapping lookup and the duplicate log use.
                        nodeText = StringConverter2.AsString(StringSlicer.Substring(nodeText, IndexFinder.IndexOf(nodeText, ManifestDataHolder.GetString2(26361)) + ManifestKeyHolder.GetInt(349752)))
                    End If
                    ' The label is written into a stored cell right after the node is created and
                    ' before any member call. A failure after this point still leaves a labelled
                    ' node.
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(349756)), nodeText)
                    NodeTagSetter.SetTag(childNode, ListFactory.CreateStyle())

                    ' As in the tag mode, the row's key passes through the stored member with
                    ' copy-back. childRow's key field can therefore change before it is stored in
                    ' dt_taxonomy, used for ht_TaxonomyNodePath, and used by the recursion to
                    ' select this row's children.
                    callArgs = New Object(ManifestKeyHolder.GetInt(349760) - 1) {}
                    callArgs(ManifestKeyHolder.GetInt(349764)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016))
                    copyBack = New Boolean(ManifestKeyHolder.GetInt(349768) - 1) {}
                    copyBack(ManifestKeyHolder.GetInt(349772)) = ManifestKeyHolder.GetInt(349776) <> 0
                    MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(349780) <> 0)
                    If copyBack(ManifestKeyHolder.GetInt(349784)) Then
                        RowValueWriter.SetRowValue(childRow, ManifestDataHolder.GetString2(26016), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(349788)))))
                    End If

                    indexArgs = New Object(ManifestKeyHolder.GetInt(349792) - 1) {}
                    indexArgs(ManifestKeyHolder.GetInt(349796)) = ManifestKeyHolder.GetInt(349800)
                    ' Reading elementId sits outside the inner Try, so a failure here is handled
                    ' by the per-child Try rather than by the element block.
                    Dim elementId As String = StringConverter.ToText(Global.App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(childNode), indexArgs, Nothing))
                    ' A failure in this block leaves the node in the grid with only some cells
                    ' set and skips the path registration. The amount block below still runs.
                    Try
                        ' nodeText is written a second time, into another stored cell, inside the
                        ' guarded block. If this write fails, only the first label cell is set.
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(349804)), nodeText)
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(349808)), ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(27604))))
                        ' The element table and filter are the same as in the tag mode, so a given
                        ' element id finds the same element row in both modes.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(MainDataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(elementId), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(349812) Then
                            Dim elementRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(MainDataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(elementId), ManifestDataHolder.GetString2(12688)))(ManifestKeyHolder.GetInt(349816))
                            ' Type handling matches the tag mode. Two stored type values map to
                            ' fixed stored texts, and anything else passes through with copy-back
                            ' into childRow's type field.
                            If Global.App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(349820) <> 0) = 0 Then
                                callArgs = New Object(ManifestKeyHolder.GetInt(349824) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(349828)) = ManifestDataHolder.GetString2(218210)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(349832) <> 0)
                            ElseIf Global.App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(349836) <> 0) = 0 Then
                                callArgs = New Object(ManifestKeyHolder.GetInt(349840) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(349844)) = ManifestDataHolder.GetString2(218228)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(349848) <> 0)
                            Else
                                callArgs = New Object(ManifestKeyHolder.GetInt(349852) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(349856)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(349860) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(349864)) = ManifestKeyHolder.GetInt(349868) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(349872) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(349876)) Then
                                    RowValueWriter.SetRowValue(childRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(349880)))))
                                End If
                            End If

                            callArgs = New Object(ManifestKeyHolder.GetInt(349884) - 1) {}
                            ' Both formatted element fields go through the stored member without
                            ' copy-back, as in the tag mode.
                            callArgs(ManifestKeyHolder.GetInt(349888)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(elementRow, ManifestDataHolder.GetString2(19812)))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(349892) <> 0)

                            callArgs = New Object(ManifestKeyHolder.GetInt(349896) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(349900)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(elementRow, ManifestDataHolder.GetString2(21098)))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(349904) <> 0)

                            ' elementId passes through the member with copy-back into the local
                            ' variable, converted to String as in the tag mode.
                            callArgs = New Object(ManifestKeyHolder.GetInt(349908) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(349912)) = elementId
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(349916) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(349920)) = ManifestKeyHolder.GetInt(349924) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(349928) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(349932)) Then
                                elementId = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(349936))), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If

                            callArgs = New Object(ManifestKeyHolder.GetInt(349940) - 1) {}
                            ' On this path the two row fields are cleaned and passed without
                            ' copy-back, so these calls cannot change childRow. The tag mode and
                            ' the no-element path below pass the same fields with copy-back.
                            callArgs(ManifestKeyHolder.GetInt(349944)) = SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(128439))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(349948) <> 0)

                            callArgs = New Object(ManifestKeyHolder.GetInt(349952) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(349956)) = SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(219702))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(349960) <> 0)

                            callArgs = New Object(ManifestKeyHolder.GetInt(349964) - 1) {}
                            ' The type field is likewise cleaned and passed without copy-back
                            ' here, whereas the tag mode lets this call write back into the row.
                            callArgs(ManifestKeyHolder.GetInt(349968)) = SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(349972) <> 0)

                            callArgs = New Object(ManifestKeyHolder.GetInt(349976) - 1) {}
                            ' This element field goes through the same member name as the key. The
                            ' tag mode sends the same field through the other stored member name.
                            callArgs(ManifestKeyHolder.GetInt(349980)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(elementRow, ManifestDataHolder.GetString2(148082)))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(349984) <> 0)

                            ' As in the tag mode, a non-empty element code wins. Otherwise the
                            ' code is derived from a cell by the five removals.
                            If Global.App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(elementRow, ManifestDataHolder.GetString2(27604))))), "", ManifestKeyHolder.GetInt(349988) <> 0) <> 0 Then
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(349992)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(elementRow, ManifestDataHolder.GetString2(27604))))))
                            Else
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(349996)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(350000)))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                            End If
                        Else
                            If Global.App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(350004) <> 0) = 0 Then
                                callArgs = New Object(ManifestKeyHolder.GetInt(350008) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(350012)) = ManifestDataHolder.GetString2(218210)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(350016) <> 0)
                            ElseIf Global.App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176)))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(350020) <> 0) = 0 Then
                                callArgs = New Object(ManifestKeyHolder.GetInt(350024) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(350028)) = ManifestDataHolder.GetString2(218228)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(350032) <> 0)
                            Else
                                callArgs = New Object(ManifestKeyHolder.GetInt(350036) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(350040)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(350044) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(350048)) = ManifestKeyHolder.GetInt(350052) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(350056) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(350060)) Then
                                    RowValueWriter.SetRowValue(childRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(350064)))))
                                End If
                            End If

                            callArgs = New Object(ManifestKeyHolder.GetInt(350068) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(350072)) = ManifestKeyHolder.GetInt(350076)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(350080) <> 0)

                            callArgs = New Object(ManifestKeyHolder.GetInt(350084) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(350088)) = ManifestKeyHolder.GetInt(350092)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(350096) <> 0)

                            callArgs = New Object(ManifestKeyHolder.GetInt(350100) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(350104)) = elementId
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(350108) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(350112)) = ManifestKeyHolder.GetInt(350116) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(350120) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(350124)) Then
                                elementId = DirectCast(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(350128))), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If

                            ' Here, unlike on the element-found path above, the two row fields are
                            ' passed with copy-back, so childRow can change on this path.
                            callArgs = New Object(ManifestKeyHolder.GetInt(350132) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(350136)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(128439))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(350140) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(350144)) = ManifestKeyHolder.GetInt(350148) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(350152) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(350156)) Then
                                RowValueWriter.SetRowValue(childRow, ManifestDataHolder.GetString2(128439), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(350160)))))
                            End If

                            callArgs = New Object(ManifestKeyHolder.GetInt(350164) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(350168)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(219702))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(350172) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(350176)) = ManifestKeyHolder.GetInt(350180) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(350184) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(350188)) Then
                                RowValueWriter.SetRowValue(childRow, ManifestDataHolder.GetString2(219702), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(350192)))))
                            End If

                            ' The type field is passed a second time with copy-back, after the
                            ' branch above may already have rewritten it.
                            callArgs = New Object(ManifestKeyHolder.GetInt(350196) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(350200)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(350204) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(350208)) = ManifestKeyHolder.GetInt(350212) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(350216) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(350220)) Then
                                RowValueWriter.SetRowValue(childRow, ManifestDataHolder.GetString2(218176), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(350224)))))
                            End If

                            ' A stored number stands in for the element's formatted field. It goes
                            ' through the same member name that the element-found path uses for
                            ' that field.
                            callArgs = New Object(ManifestKeyHolder.GetInt(350228) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(350232)) = ManifestKeyHolder.GetInt(350236)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(350240) <> 0)

                            ' Without an element row, the code is always derived from a stored
                            ' cell by the five removals.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(350244)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(350248)))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                        End If

                        ' LoadNodeCellValue is inside the guarded block, so it is skipped for a
                        ' node whose element lookup or cell writes failed.
                        LoadNodeCellValue(childNode)
                        indexArgs = New Object(ManifestKeyHolder.GetInt(350252) - 1) {}
                        indexArgs(ManifestKeyHolder.GetInt(350256)) = ManifestKeyHolder.GetInt(350260)
                        ' Registration sits in the same Try. A node whose element steps failed is
                        ' never added to _nodeIndexPaths or ht_TaxonomyNodePath, though it still
                        ' gets a dt_taxonomy row.
                        If HashLookup.GetValue(_nodeIndexPaths, KeyConverter.ToKey(Global.App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(childNode), indexArgs, Nothing))) Is Nothing Then
                            indexArgs = New Object(ManifestKeyHolder.GetInt(350264) - 1) {}
                            indexArgs(ManifestKeyHolder.GetInt(350268)) = ManifestKeyHolder.GetInt(350272)
                            HashAdder.AddEntry(_nodeIndexPaths, KeyConverter.ToKey(Global.App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(childNode), indexArgs, Nothing)), tgv_Taxonomy.FullIndexPath(childNode))
                        End If
                        If HashLookup.GetValue(ht_TaxonomyNodePath, KeyConverter.ToKey(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                            HashAdder.AddEntry(ht_TaxonomyNodePath, KeyConverter.ToKey(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(childNode))
                        Else
                            ' The logged label here is nodeText, which may be trimmed, whereas the
                            ' tag mode logs the row's label field as read.
                            TextAppender.Append(_keyBuilder, StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016)), ManifestDataHolder.GetString2(43338)), nodeText), ManifestDataHolder.GetString2(43338)), CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Parent.Cells, ManifestKeyHolder.GetInt(350276)))), ManifestDataHolder.GetString2(58765)))
                        End If
                    Catch ex As Exception
                    End Try

                    ' This is a separate Try, so the amounts and mapping still load when the
                    ' element lookup above failed.
                    Try
                        ' Two stored cells are set to empty strings before the mapping and detail
                        ' steps. A lookup that finds nothing therefore leaves them holding empty
                        ' text.
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(350280)), "")
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(350284)), "")
                        ' The mapping lookup runs only while this cell is still empty.
                        If Global.App.StringComparer.CompareString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(350288))))), "", ManifestKeyHolder.GetInt(350292) <> 0) = 0 Then
                            ' Six parts are placed at stored positions and joined by ArrayJoiner:
                            ' three stored filter pieces, the node's text, _lastNodeCode and
                            ' AppSettings.Original. The text and code go through
                            ' SessionState.ToStr first.
                            Dim filterParts As String() = New String(ManifestKeyHolder.GetInt(350296) - 1) {}
                            filterParts(ManifestKeyHolder.GetInt(350300)) = ManifestDataHolder.GetString2(12716)
                            filterParts(ManifestKeyHolder.GetInt(350304)) = SessionState.ToStr(nodeText)
                            filterParts(ManifestKeyHolder.GetInt(350308)) = ManifestDataHolder.GetString2(360075)
                            ' Because _lastNodeCode is shared, load order matters. Suppose a row
                            ' of that type with code A loads, then its subtree, then later
                            ' siblings of other types. All of them are matched with code A until
                            ' another row of that type replaces it.
                            filterParts(ManifestKeyHolder.GetInt(350312)) = SessionState.ToStr(_lastNodeCode)
                            filterParts(ManifestKeyHolder.GetInt(350316)) = ManifestDataHolder.GetString2(21329)
                            filterParts(ManifestKeyHolder.GetInt(350320)) = AppSettings.Original
                            ' The same filter is built twice, once to count and once to take
                            ' the row. Both sets of filterParts must stay identical, or the
                            ' row taken can differ from the one counted.
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(MainDataSet), ManifestDataHolder.GetString2(12130)), ArrayJoiner.JoinValues(filterParts)).Length = ManifestKeyHolder.GetInt(350324) Then
                                filterParts = New String(ManifestKeyHolder.GetInt(350328) - 1) {}
                                filterParts(ManifestKeyHolder.GetInt(350332)) = ManifestDataHolder.GetString2(12716)
                                filterParts(ManifestKeyHolder.GetInt(350336)) = SessionState.ToStr(nodeText)
                                filterParts(ManifestKeyHolder.GetInt(350340)) = ManifestDataHolder.GetString2(360075)
                                filterParts(ManifestKeyHolder.GetInt(350344)) = SessionState.ToStr(_lastNodeCode)
                                filterParts(ManifestKeyHolder.GetInt(350348)) = ManifestDataHolder.GetString2(21329)
                                filterParts(ManifestKeyHolder.GetInt(350352)) = AppSettings.Original
                                ' mappedRow is read at a stored index from the second, identical
                                ' selection. Its mapped field decides the cell's text.
                                Dim mappedRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(MainDataSet), ManifestDataHolder.GetString2(12130)), ArrayJoiner.JoinValues(filterParts))(ManifestKeyHolder.GetInt(350356))
                                ' An empty mapped value falls back to the node's own label.
                                ' The same fallback applies when the count check fails.
                                If Global.App.StringComparer.CompareString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(mappedRow, ManifestDataHolder.GetString2(218258)))), "", ManifestKeyHolder.GetInt(350360) <> 0) <> 0 Then
                                    ' The mapped field is cleaned before it is written, and the
                                    ' emptiness test above uses the same cleaned value.
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(350364)), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(mappedRow, ManifestDataHolder.GetString2(218258)))))
                                Else
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(350368)), nodeText)
                                End If
                            Else
                                ' This fallback covers every count other than the stored number,
                                ' whether no row matches or more rows do.
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(350372)), nodeText)
                            End If
                        End If

                        ' Failures in the detail lookup are ignored. The default child entry
                        ' is still added because it sits outside the inner Try.
                        If (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(350376)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(350380)) Then
                            ' The detail lookup has its own Try, so its failure does not reach the
                            ' amount totals below.
                            Try
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(350384)), "")
                                indexArgs = New Object(ManifestKeyHolder.GetInt(350388) - 1) {}
                                indexArgs(ManifestKeyHolder.GetInt(350392)) = ManifestKeyHolder.GetInt(350396)
                                ' Detail rows come from another table of MainDataSet, filtered on
                                ' a stored cell of the node. The filter is built once for the
                                ' count and again to take the row, so both builds must stay the
                                ' same.
                                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(MainDataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(Global.App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(childNode), indexArgs, Nothing))), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(350400) Then
                                    indexArgs = New Object(ManifestKeyHolder.GetInt(350404) - 1) {}
                                    indexArgs(ManifestKeyHolder.GetInt(350408)) = ManifestKeyHolder.GetInt(350412)
                                    Dim detailRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(MainDataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(Global.App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(childNode), indexArgs, Nothing))), ManifestDataHolder.GetString2(12688)))(ManifestKeyHolder.GetInt(350416))
                                    ' The detail row's field is cleaned and converted to text
                                    ' before it is written into a stored cell of the node.
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(350420)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(detailRow, ManifestDataHolder.GetString2(19943))))))
                                End If
                            Catch ex As Exception
                            End Try
                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(childNode), NodeStyleColorProvider.CreateDefault())
                        End If

                        ' The amount totals follow the same add-onto-the-cell rule as in the tag
                        ' mode. Here the key is read from a stored cell after the mapping and
                        ' detail steps.
                        indexArgs = New Object(ManifestKeyHolder.GetInt(350424) - 1) {}
                        indexArgs(ManifestKeyHolder.GetInt(350428)) = ManifestKeyHolder.GetInt(350432)
                        For Each amountRow As DataRow In RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(MainDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(Global.App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(childNode), indexArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.Original))
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(350440)), DoubleConverter.ToDouble(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(350444))))) + DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(amountRow, ManifestDataHolder.GetString2(21383)))))
                        Next
                        indexArgs = New Object(ManifestKeyHolder.GetInt(350452) - 1) {}
                        indexArgs(ManifestKeyHolder.GetInt(350456)) = ManifestKeyHolder.GetInt(350460)
                        For Each amountRow As DataRow In RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(MainDataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(Global.App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(childNode), indexArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.Current))
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(350468)), DoubleConverter.ToDouble(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(350472))))) + DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(amountRow, ManifestDataHolder.GetString2(21383)))))
                        Next
                    Catch ex As Exception
                    End Try

                    ' This runs even when both Try blocks above failed, so dt_taxonomy gets a
                    ' row for each node added to the grid, though the row may hold cells that
                    ' were never filled. An exception from here on leaves the grid node
                    ' without a row and without children.
                    _nodeCounter += ManifestKeyHolder.GetInt(350480)
                    Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(350484) - 1) {}
                    rowValues(ManifestKeyHolder.GetInt(350488)) = _nodeCounter
                    ' The key read here comes after any copy-back from the member call, and it is
                    ' converted to Double like the order value.
                    rowValues(ManifestKeyHolder.GetInt(350492)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016))))
                    ' parentId ties this row to the row of the node the caller passed in. At the
                    ' top of a walk, it is whatever value the outside caller supplied.
                    rowValues(ManifestKeyHolder.GetInt(350496)) = parentId
                    rowValues(ManifestKeyHolder.GetInt(350500)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(128536))))
                    rowValues(ManifestKeyHolder.GetInt(350504)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21130))
                    ' The parent value comes from a stored cell of parentNode, the grid node this
                    ' call is filling.
                    rowValues(ManifestKeyHolder.GetInt(350508)) = CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(parentNode.Cells, ManifestKeyHolder.GetInt(350512)))
                    rowValues(ManifestKeyHolder.GetInt(350516)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(28060))
                    indexArgs = New Object(ManifestKeyHolder.GetInt(350524) - 1) {}
                    indexArgs(ManifestKeyHolder.GetInt(350528)) = ManifestKeyHolder.GetInt(350532)
                    rowValues(ManifestKeyHolder.GetInt(350520)) = Global.App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(childNode), indexArgs, Nothing)
                    rowValues(ManifestKeyHolder.GetInt(350536)) = ""
                    rowValues(ManifestKeyHolder.GetInt(350540)) = ""
                    rowValues(ManifestKeyHolder.GetInt(350544)) = ""
                    ' A stored cell of the child node is cleaned and formatted before storage. For
                    ' a node whose inner steps failed, this is whatever that cell held at the
                    ' time.
                    rowValues(ManifestKeyHolder.GetInt(350548)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(350552))))))
                    rowValues(ManifestKeyHolder.GetInt(350556)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(27604))
                    ' As in the tag mode, the values array is added to dt_taxonomy's rows, so its
                    ' slots need to line up with that table's columns.
                    RowAdder.AddRow(RowCollectionProvider.GetRows(dt_taxonomy), rowValues)
                    ' Changes are accepted after each row and before the recursion adds that row's
                    ' descendants.
                    TableChangesAccepter.AcceptChanges(dt_taxonomy)
                    ' Recursion for the ordinary mode. The counter value just stored as this
                    ' row's id becomes parentId for the next level. With the counter at 12
                    ' after the increment, every row added below this node carries 12 as its
                    ' parent id. parentKey is always passed empty here.
                    LoadTagNodes(childRow, childNode, table, "", _nodeCounter)
                    If childNode.HasChildren Then
                        ' This runs after the recursion, so only a node that received children
                        ' from the deeper call gets the extra default entry.
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(childNode), NodeStyleColorProvider.CreateDefault())
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub
End Class
