' Builds the taxonomy tree grid from a DataTable of taxonomy rows and, for every node it adds,
' appends a matching row to _schemaTable; LoadData separately fills _dataSet with one table
' fetched from _remoteServer. AddTaxonomyNodes walks parent-child rows recursively: it selects the
' children of the given row, adds a grid node per child, fills the node's cells through late-bound
' calls, records the node's index path in _hashtable3 and _expandedNodes, and then calls itself
' for that child. Some rows hand their subtree to BuildTaxonomyNodes or BuildTaxonomyLevel
' instead. Shared fields carry state across the recursion: _rowCounter advances once per schema
' row and becomes the level of the rows beneath it, _hideInactive is set per row and restored
' around each child's subtree, and _duplicateBuilder collects text for keys met more than once.
Imports System.Text
Imports RemoteClass
Imports WebControlCS
Imports App

Partial Public Class Frm_CustomCalSchema
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the subtree under taxonomyRow to parentNode and writes one _schemaTable row per added
    ''' node. level is the value stored in the level column of every row added at this depth; the
    ''' recursive call passes the current _rowCounter, so each descendant row records the counter of
    ''' the row it hangs under. roleType only changes how children are selected. There is no return
    ''' value: results are the grid nodes, the schema rows and the shared hashtables and builder.
    ''' </summary>
    Private Sub AddTaxonomyNodes(ByVal taxonomyRow As DataRow, ByVal parentNode As AdvancedDataGridView.TreeGridNode, ByVal taxonomyTable As DataTable, Optional ByVal roleType As String = "", Optional ByVal level As Integer = 0)
        ' Any exception that escapes the inner handlers ends this call silently. Nodes and schema
        ' rows added before the failure stay in place, so a partial subtree can remain.
        Try
            Dim childRows As DataRow()
            ' With the default empty roleType, children are those matched by a filter made of one
            ' fixed text plus the row's key column, the same column later used as the
            ' _expandedNodes key. With a roleType, FilterBuilder3 builds the filter prefix around
            ' roleType first, and the key column is appended in the same way. The third argument
            ' of SelectRows, identical in every selection in this file, is applied to every result
            ' set.
            If App.StringComparer.CompareString(roleType, "", ManifestKeyHolder.GetInt(425952) <> 0) = 0 Then
                childRows = RowSelector.SelectRows(taxonomyTable, StringConverter.ToText(StringJoiner2.Join(ManifestDataHolder.GetString2(26021), RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
            Else
                childRows = RowSelector.SelectRows(taxonomyTable, StringConverter.ToText(StringJoiner2.Join(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(219526), roleType, ManifestDataHolder.GetString2(219551)), RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
            End If

            ' callArgs and copyBack are rebuilt before every late-bound call and never shared
            ' between two calls.
            Dim callArgs As Object()
            Dim copyBack As Boolean()

            ' Only rows whose normalized column value contains a fixed key text can take one of
            ' the two diverted branches below. Every other row goes straight to the ordinary child
            ' loop with _hideInactive left as the caller had it.
            If StringMatcher.Contains(TextNormalizer.Normalize(SessionState.Clean(RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(79502)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(373060))) Then
                ' This value stays in force when either diverted branch exits. Only the
                ' fall-through at the end of this block overwrites it.
                _hideInactive = ManifestKeyHolder.GetInt(425956) <> 0

                ' First diverted case: a formatted numeric column equal to one ManifestKeyHolder
                ' constant. Its subtree is built by BuildTaxonomyNodes, and no nodes are added
                ' here directly.
                If NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(148082)))) = ManifestKeyHolder.GetConstant(425960) Then
                    Try
                        ' _rootLevel is read from one row, chosen by a ManifestKeyHolder index, of
                        ' the rows matching a filter built from another column of taxonomyRow. If
                        ' no row matches, the index is out of range or the value does not convert,
                        ' the exception is swallowed and _rootLevel keeps its earlier value.
                        _rootLevel = IntConverter.ToInteger(RowFieldReader.GetColumnValue(RowSelector.SelectRows(taxonomyTable, StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(26021), RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(28330))), ManifestDataHolder.GetString2(373087))), ManifestDataHolder.GetString2(128608))(ManifestKeyHolder.GetInt(425968)), ManifestDataHolder.GetString2(26016)))
                    Catch rootEx As Exception
                    End Try

                    ' These rows are selected by a filter that wraps a third column of taxonomyRow
                    ' between two fixed texts. The role branch below builds its concept filter the
                    ' same way from each role row.
                    Dim statementRows As DataRow() = RowSelector.SelectRows(taxonomyTable, StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(368745), RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(96981))), ManifestDataHolder.GetString2(12688))), ManifestDataHolder.GetString2(128608))
                    ' The start and step come from ManifestKeyHolder, and the loop runs up to the
                    ' last index. With an empty result the body never runs, and the method still
                    ' leaves through the Exit Try below.
                    For statementIndex As Integer = ManifestKeyHolder.GetInt(425972) To statementRows.Length - 1 Step ManifestKeyHolder.GetInt(426000)
                        Dim statementRow As DataRow = statementRows(statementIndex)
                        ' _arrayList3 is replaced with a fresh list for each statement row. It
                        ' therefore only holds the keys gathered for that row when the build loop
                        ' below reads it.
                        _arrayList3 = ListFactory.CreateStyle()
                        ' The keys of all matching rows are gathered first and only then handed
                        ' on. No node is built while this selection is still being walked.
                        Dim cloneRows As DataRow() = RowSelector.SelectRows(taxonomyTable, StringConverter.ToText(StringJoiner2.Join(ManifestDataHolder.GetString2(26326), RowFieldReader.GetColumnValue(statementRow, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
                        For cloneIndex As Integer = ManifestKeyHolder.GetInt(425976) To cloneRows.Length - 1 Step ManifestKeyHolder.GetInt(425980)
                            Dim cloneRow As DataRow = cloneRows(cloneIndex)
                            ListIndexer.AddItem(_arrayList3, RowFieldReader.GetColumnValue(cloneRow, ManifestDataHolder.GetString2(26016)))
                        Next

                        For Each cloneItem As Object In _arrayList3
                            Dim cloneId As Integer = IntConverter.ToInteger(cloneItem)
                            callArgs = New Object(ManifestKeyHolder.GetInt(425984) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(425988)) = ManifestKeyHolder.GetInt(425992)
                            ' Each gathered key, converted to Integer, is built under the same
                            ' parentNode, not under a new node. The fourth argument is a cell of
                            ' parentNode read through its late-bound indexer, and the last
                            ' argument is taxonomyRow's label column.
                            BuildTaxonomyNodes(parentNode, cloneId, taxonomyTable, SessionState.Clean(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(parentNode), callArgs, Nothing)), ManifestKeyHolder.GetInt(425996), level, "", StringConverter.ToText(RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(21130))))
                        Next

                        ' This runs after every statement row. When several statement rows exist,
                        ' the same parentNode can receive this styling more than once.
                        If parentNode.HasChildren Then
                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(parentNode), NodeStyleColorProvider.CreateDefault())
                        End If
                    Next
                    ' Exit Try leaves the outer Try block. The ordinary child loop and the
                    ' _hideInactive reset further down are skipped for this row.
                    Exit Try
                End If

                ' Second diverted case: the same formatted column equal to a different constant.
                ' Here nodes are added directly for each concept, and their deeper levels are
                ' built by BuildTaxonomyLevel.
                If NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(148082)))) = ManifestKeyHolder.GetConstant(426004) Then
                    ' This uses the same filter expression as the _rootLevel lookup above, so it
                    ' yields the same rows that lookup indexes into.
                    Dim roleRows As DataRow() = RowSelector.SelectRows(taxonomyTable, StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(26021), RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(28330))), ManifestDataHolder.GetString2(373087))), ManifestDataHolder.GetString2(128608))
                    For roleIndex As Integer = ManifestKeyHolder.GetInt(426012) To roleRows.Length - 1 Step ManifestKeyHolder.GetInt(426376)
                        Dim roleRow As DataRow = roleRows(roleIndex)
                        ' The concept filter is built from each role row just as statementRows was
                        ' built from taxonomyRow.
                        Dim conceptRows As DataRow() = RowSelector.SelectRows(taxonomyTable, StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(368745), RowFieldReader.GetColumnValue(roleRow, ManifestDataHolder.GetString2(96981))), ManifestDataHolder.GetString2(12688))), ManifestDataHolder.GetString2(128608))
                        For conceptIndex As Integer = ManifestKeyHolder.GetInt(426016) To conceptRows.Length - 1 Step ManifestKeyHolder.GetInt(426372)
                            Dim conceptRow As DataRow = conceptRows(conceptIndex)
                            ' A cell-value array is created with only one slot filled, the
                            ' concept's label. Nodes.Add then creates the node with that array as
                            ' its cell values.
                            Dim nodeValues As Object() = New Object(ManifestKeyHolder.GetInt(426020) - 1) {}
                            nodeValues(ManifestKeyHolder.GetInt(426024)) = RowFieldReader.GetColumnValue(conceptRow, ManifestDataHolder.GetString2(21130))
                            parentNode.Nodes.Add(nodeValues)
                            ' The new node is read back from the end of the collection, so it must
                            ' be taken right after Add and before anything else is added to
                            ' parentNode.
                            Dim conceptNode As AdvancedDataGridView.TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - ManifestKeyHolder.GetInt(426028))
                            ' Each concept node gets its own new list as its Tag.
                            NodeTagSetter.SetTag(conceptNode, ListFactory.CreateStyle())

                            ' Copy-back pattern: the row value is sent as the only argument of a
                            ' late-bound member call, and copyBack marks that argument as written
                            ' back. If the flag is still set after the call, the possibly changed
                            ' argument is stored back into the DataRow. Without the write-back,
                            ' the row and the cell could hold different values.
                            callArgs = New Object(ManifestKeyHolder.GetInt(426032) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(426036)) = RowFieldReader.GetColumnValue(conceptRow, ManifestDataHolder.GetString2(26016))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(426040) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(426044)) = ManifestKeyHolder.GetInt(426048) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(conceptNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(426052) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(426056)) Then
                                RowValueWriter.SetRowValue(conceptRow, ManifestDataHolder.GetString2(26016), callArgs(ManifestKeyHolder.GetInt(426060)))
                            End If

                            ' Three-way choice on one column. Two fixed values are replaced by
                            ' fixed display texts sent without copy-back. Any other value,
                            ' including an empty one, is sent as it is, with copy-back into the
                            ' row.
                            If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(conceptRow, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(426064) <> 0) = 0 Then
                                callArgs = New Object(ManifestKeyHolder.GetInt(426068) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(426072)) = ManifestDataHolder.GetString2(218210)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(conceptNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(426076) <> 0)
                            ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(conceptRow, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(426080) <> 0) = 0 Then
                                callArgs = New Object(ManifestKeyHolder.GetInt(426084) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(426088)) = ManifestDataHolder.GetString2(218228)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(conceptNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(426092) <> 0)
                            Else
                                callArgs = New Object(ManifestKeyHolder.GetInt(426096) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(426100)) = RowFieldReader.GetColumnValue(conceptRow, ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(426104) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(426108)) = ManifestKeyHolder.GetInt(426112) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(conceptNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(426116) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(426120)) Then
                                    RowValueWriter.SetRowValue(conceptRow, ManifestDataHolder.GetString2(218176), callArgs(ManifestKeyHolder.GetInt(426124)))
                                End If
                            End If

                            ' Two empty values are sent through the same member before the path.
                            ' In the ordinary child loop, these two calls carry formatted row
                            ' columns instead.
                            callArgs = New Object(ManifestKeyHolder.GetInt(426128) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(426132)) = ""
                            MemberInvoker.CallMember(NodeAccessor.GetCells(conceptNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(426136) <> 0)

                            callArgs = New Object(ManifestKeyHolder.GetInt(426140) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(426144)) = ""
                            MemberInvoker.CallMember(NodeAccessor.GetCells(conceptNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(426148) <> 0)

                            ' FullPath is taken after the node has been added to parentNode, so it
                            ' reflects the node's final position in the tree.
                            callArgs = New Object(ManifestKeyHolder.GetInt(426152) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(426156)) = tgv_taxonomy.FullPath(conceptNode, "")
                            MemberInvoker.CallMember(NodeAccessor.GetCells(conceptNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(426160) <> 0)

                            ' Same copy-back pattern for two more columns, each written back to
                            ' conceptRow only if its flag survives the call.
                            callArgs = New Object(ManifestKeyHolder.GetInt(426164) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(426168)) = RowFieldReader.GetColumnValue(conceptRow, ManifestDataHolder.GetString2(128439))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(426172) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(426176)) = ManifestKeyHolder.GetInt(426180) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(conceptNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(426184) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(426188)) Then
                                RowValueWriter.SetRowValue(conceptRow, ManifestDataHolder.GetString2(128439), callArgs(ManifestKeyHolder.GetInt(426192)))
                            End If

                            callArgs = New Object(ManifestKeyHolder.GetInt(426196) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(426200)) = RowFieldReader.GetColumnValue(conceptRow, ManifestDataHolder.GetString2(219702))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(426204) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(426208)) = ManifestKeyHolder.GetInt(426212) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(conceptNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(426216) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(426220)) Then
                                RowValueWriter.SetRowValue(conceptRow, ManifestDataHolder.GetString2(219702), callArgs(ManifestKeyHolder.GetInt(426224)))
                            End If

                            ' The column from the three-way choice above is sent again, this time
                            ' through the other member name. The row value is written back if
                            ' flagged.
                            callArgs = New Object(ManifestKeyHolder.GetInt(426228) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(426232)) = RowFieldReader.GetColumnValue(conceptRow, ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(426236) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(426240)) = ManifestKeyHolder.GetInt(426244) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(conceptNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(426248) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(426252)) Then
                                RowValueWriter.SetRowValue(conceptRow, ManifestDataHolder.GetString2(218176), callArgs(ManifestKeyHolder.GetInt(426256)))
                            End If

                            ' Both Contains tests on the same column are always evaluated, because
                            ' And does not short-circuit. The node is styled only when each
                            ' result, as 1 or 0, equals its own ManifestKeyHolder constant.
                            If (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(conceptRow, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(426260)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(conceptRow, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(426264)) Then
                                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(conceptNode), NodeStyleColorProvider.CreateDefault())
                            End If

                            ' _hashtable3 is keyed by one of the node's own cell values and keeps
                            ' only the first index path seen for that key. A later node with the
                            ' same cell value leaves the stored path unchanged.
                            callArgs = New Object(ManifestKeyHolder.GetInt(426268) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(426272)) = ManifestKeyHolder.GetInt(426276)
                            If HashLookup.GetValue(_hashtable3, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(conceptNode), callArgs, Nothing))) Is Nothing Then
                                callArgs = New Object(ManifestKeyHolder.GetInt(426280) - 1) {}
                                callArgs(ManifestKeyHolder.GetInt(426284)) = ManifestKeyHolder.GetInt(426288)
                                HashAdder.AddEntry(_hashtable3, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(conceptNode), callArgs, Nothing)), tgv_taxonomy.FullIndexPath(conceptNode))
                            End If

                            ' _expandedNodes is keyed by the row's key column. The first node with
                            ' a key stores its index path. Any repeat keeps the first path and is
                            ' reported in _duplicateBuilder instead.
                            If HashLookup.GetValue(_expandedNodes, KeyConverter.ToKey(RowFieldReader.GetColumnValue(conceptRow, ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                                HashAdder.AddEntry(_expandedNodes, KeyConverter.ToKey(RowFieldReader.GetColumnValue(conceptRow, ManifestDataHolder.GetString2(26016))), tgv_taxonomy.FullIndexPath(conceptNode))
                            Else
                                ' A duplicate entry is the key, a separator, the label, the same
                                ' separator, a cell of the node's parent, and a closing text, all
                                ' appended in that order. Here the parent is parentNode.
                                TextAppender.Append(_duplicateBuilder, StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(RowFieldReader.GetColumnValue(conceptRow, ManifestDataHolder.GetString2(26016)), ManifestDataHolder.GetString2(43338)), RowFieldReader.GetColumnValue(conceptRow, ManifestDataHolder.GetString2(21130))), ManifestDataHolder.GetString2(43338)), CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(conceptNode.Parent.Cells, ManifestKeyHolder.GetInt(426292)))), ManifestDataHolder.GetString2(58765)))
                            End If

                            ' The counter is advanced before use, so the stored value is the one
                            ' for this node. The same value is then passed to BuildTaxonomyLevel
                            ' for the concept's descendants.
                            _rowCounter += ManifestKeyHolder.GetInt(426296)
                            Dim conceptValues As Object() = New Object(ManifestKeyHolder.GetInt(426300) - 1) {}
                            conceptValues(ManifestKeyHolder.GetInt(426304)) = _rowCounter
                            ' Both the key and the column from the row's 128536 field are stored
                            ' as Double. A value that does not convert will throw, and the outer
                            ' Try then ends the whole call.
                            conceptValues(ManifestKeyHolder.GetInt(426308)) = DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(conceptRow, ManifestDataHolder.GetString2(26016)))
                            conceptValues(ManifestKeyHolder.GetInt(426312)) = level
                            conceptValues(ManifestKeyHolder.GetInt(426316)) = DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(conceptRow, ManifestDataHolder.GetString2(128536)))
                            conceptValues(ManifestKeyHolder.GetInt(426320)) = RowFieldReader.GetColumnValue(conceptRow, ManifestDataHolder.GetString2(21130))
                            ' The parent's value comes from a cell of parentNode read by a
                            ' ManifestKeyHolder index, not from a DataRow.
                            conceptValues(ManifestKeyHolder.GetInt(426324)) = CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(parentNode.Cells, ManifestKeyHolder.GetInt(426328)))
                            conceptValues(ManifestKeyHolder.GetInt(426332)) = RowFieldReader.GetColumnValue(conceptRow, ManifestDataHolder.GetString2(28060))
                            callArgs = New Object(ManifestKeyHolder.GetInt(426340) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(426344)) = ManifestKeyHolder.GetInt(426348)
                            ' This slot holds a cell of the concept node read through the
                            ' late-bound indexer. Its array index is set after the indexer
                            ' arguments are built, but the slot order is fixed by the constants,
                            ' not by the order of these lines.
                            conceptValues(ManifestKeyHolder.GetInt(426336)) = App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(conceptNode), callArgs, Nothing)
                            conceptValues(ManifestKeyHolder.GetInt(426352)) = ""
                            conceptValues(ManifestKeyHolder.GetInt(426356)) = ""
                            ' Concept rows store taxonomyRow's label here. Ordinary child rows
                            ' leave this slot empty.
                            conceptValues(ManifestKeyHolder.GetInt(426360)) = RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(21130))
                            conceptValues(ManifestKeyHolder.GetInt(426364)) = NumberConverter.Format(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(conceptNode.Cells, ManifestKeyHolder.GetInt(426368)))))
                            ' Each schema row is committed with AcceptChanges immediately after it
                            ' is added. The table therefore never holds pending added rows between
                            ' nodes.
                            RowAdder.AddRow(RowCollectionProvider.GetRows(_schemaTable), conceptValues)
                            TableChangesAccepter.AcceptChanges(_schemaTable)

                            ' The concept's subtree is built from its key, with the role row's
                            ' 128536 column as an integer and the current _rowCounter as the depth
                            ' value. The schema rows it writes therefore follow this concept's
                            ' row.
                            BuildTaxonomyLevel(conceptNode, IntConverter.ToInteger(RowFieldReader.GetColumnValue(conceptRow, ManifestDataHolder.GetString2(26016))), taxonomyTable, IntConverter.ToInteger(RowFieldReader.GetColumnValue(roleRow, ManifestDataHolder.GetString2(128536))), _rowCounter, "", StringConverter.ToText(RowFieldReader.GetColumnValue(taxonomyRow, ManifestDataHolder.GetString2(21130))))

                            ' Styling depends on whether BuildTaxonomyLevel actually added
                            ' children, so it must stay after that call.
                            If conceptNode.HasChildren Then
                                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(conceptNode), NodeStyleColorProvider.CreateDefault())
                            End If
                        Next
                    Next
                    ' As in the first branch, the ordinary child loop is skipped and _hideInactive
                    ' keeps the value set on entry to the block.
                    Exit Try
                End If

                ' Reached only when the key-text test matched but neither numeric value did.
                ' _hideInactive is overwritten before the ordinary children are processed.
                _hideInactive = ManifestKeyHolder.GetInt(426380) <> 0
            End If

            ' Ordinary child loop, with bounds and step from ManifestKeyHolder. Each child has its
            ' own Try, so a child that throws is dropped along with any part of its subtree not
            ' yet built, and its siblings still get processed.
            For childIndex As Integer = ManifestKeyHolder.GetInt(426384) To childRows.Length - 1 Step ManifestKeyHolder.GetInt(426752)
                Dim childRow As DataRow = childRows(childIndex)
                Try
                    ' _hideInactive is a shared field that recursive calls also set; it is restored
                    ' after each child's subtree, so every sibling is tested against the same
                    ' value. And does not short-circuit, so the label test always runs.
                    If StringMatcher.Contains(TextNormalizer.Normalize(SessionState.Clean(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21130)))), ManifestDataHolder.GetString2(334142)) And If(_hideInactive, 1, 0) = ManifestKeyHolder.GetInt(426388) Then
                        ' A skipped child gets no node and no schema row, and _rowCounter does not
                        ' advance for it.
                        Continue For
                    End If

                    ' The node is added with an empty value and read back from the end of the
                    ' collection. Its label is written into a cell afterwards.
                    parentNode.Nodes.Add("")
                    Dim childNode As AdvancedDataGridView.TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - ManifestKeyHolder.GetInt(426392))
                    Dim nodeLabel As String = StringConverter.ToText(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21130)))
                    ' For rows whose 219576 column equals a fixed text, _currentParentCode is set
                    ' from the row, and the label keeps only the text after a marker. For example,
                    ' with the marker found at index 3 and an added offset of 1, the label keeps
                    ' its text from index 4 on.
                    If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(219576))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(426396) <> 0) = 0 Then
                        _currentParentCode = StringConverter.ToText(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(27604)))
                        nodeLabel = StringConverter2.AsString(StringSlicer.Substring(nodeLabel, IndexFinder.IndexOf(nodeLabel, ManifestDataHolder.GetString2(26361)) + ManifestKeyHolder.GetInt(426400)))
                    End If
                    ' The trimmed or full label is written here, before the later calls and before
                    ' FullPath reads the node's path.
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(426404)), nodeLabel)
                    ' Each child node gets its own new list as its Tag.
                    NodeTagSetter.SetTag(childNode, ListFactory.CreateStyle())

                    ' Same copy-back pattern as in the concept branch: the key column is sent to
                    ' the node, and the row is updated only if the flag is still set.
                    callArgs = New Object(ManifestKeyHolder.GetInt(426408) - 1) {}
                    callArgs(ManifestKeyHolder.GetInt(426412)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016))
                    copyBack = New Boolean(ManifestKeyHolder.GetInt(426416) - 1) {}
                    copyBack(ManifestKeyHolder.GetInt(426420)) = ManifestKeyHolder.GetInt(426424) <> 0
                    MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(426428) <> 0)
                    If copyBack(ManifestKeyHolder.GetInt(426432)) Then
                        RowValueWriter.SetRowValue(childRow, ManifestDataHolder.GetString2(26016), callArgs(ManifestKeyHolder.GetInt(426436)))
                    End If

                    ' Same three-way mapping as in the concept branch: two fixed values become
                    ' fixed display texts, and any other value is sent with copy-back.
                    If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(426440) <> 0) = 0 Then
                        callArgs = New Object(ManifestKeyHolder.GetInt(426444) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(426448)) = ManifestDataHolder.GetString2(218210)
                        MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(426452) <> 0)
                    ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(426456) <> 0) = 0 Then
                        callArgs = New Object(ManifestKeyHolder.GetInt(426460) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(426464)) = ManifestDataHolder.GetString2(218228)
                        MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(426468) <> 0)
                    Else
                        callArgs = New Object(ManifestKeyHolder.GetInt(426472) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(426476)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176))
                        copyBack = New Boolean(ManifestKeyHolder.GetInt(426480) - 1) {}
                        copyBack(ManifestKeyHolder.GetInt(426484)) = ManifestKeyHolder.GetInt(426488) <> 0
                        MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(426492) <> 0)
                        If copyBack(ManifestKeyHolder.GetInt(426496)) Then
                            RowValueWriter.SetRowValue(childRow, ManifestDataHolder.GetString2(218176), callArgs(ManifestKeyHolder.GetInt(426500)))
                        End If
                    End If

                    ' Where concept nodes receive empty values, ordinary children receive two row
                    ' columns, each passed through SessionState.Clean and NumberConverter.Format
                    ' first.
                    callArgs = New Object(ManifestKeyHolder.GetInt(426504) - 1) {}
                    callArgs(ManifestKeyHolder.GetInt(426508)) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(19812))))
                    MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(426512) <> 0)

                    callArgs = New Object(ManifestKeyHolder.GetInt(426516) - 1) {}
                    callArgs(ManifestKeyHolder.GetInt(426520)) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21098))))
                    MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(426524) <> 0)

                    ' FullPath is read after the label is set and the node is attached, so it
                    ' includes this node's position under parentNode.
                    callArgs = New Object(ManifestKeyHolder.GetInt(426528) - 1) {}
                    callArgs(ManifestKeyHolder.GetInt(426532)) = tgv_taxonomy.FullPath(childNode, "")
                    MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(426536) <> 0)

                    ' These two copy-back calls match the concept branch column for column.
                    callArgs = New Object(ManifestKeyHolder.GetInt(426540) - 1) {}
                    callArgs(ManifestKeyHolder.GetInt(426544)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(128439))
                    copyBack = New Boolean(ManifestKeyHolder.GetInt(426548) - 1) {}
                    copyBack(ManifestKeyHolder.GetInt(426552)) = ManifestKeyHolder.GetInt(426556) <> 0
                    MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(426560) <> 0)
                    If copyBack(ManifestKeyHolder.GetInt(426564)) Then
                        RowValueWriter.SetRowValue(childRow, ManifestDataHolder.GetString2(128439), callArgs(ManifestKeyHolder.GetInt(426568)))
                    End If

                    callArgs = New Object(ManifestKeyHolder.GetInt(426572) - 1) {}
                    callArgs(ManifestKeyHolder.GetInt(426576)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(219702))
                    copyBack = New Boolean(ManifestKeyHolder.GetInt(426580) - 1) {}
                    copyBack(ManifestKeyHolder.GetInt(426584)) = ManifestKeyHolder.GetInt(426588) <> 0
                    MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(426592) <> 0)
                    If copyBack(ManifestKeyHolder.GetInt(426596)) Then
                        RowValueWriter.SetRowValue(childRow, ManifestDataHolder.GetString2(219702), callArgs(ManifestKeyHolder.GetInt(426600)))
                    End If

                    ' Unlike the concept branch, the repeated send of the 218176 column here uses
                    ' the same member name as the three-way choice above.
                    callArgs = New Object(ManifestKeyHolder.GetInt(426604) - 1) {}
                    callArgs(ManifestKeyHolder.GetInt(426608)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176))
                    copyBack = New Boolean(ManifestKeyHolder.GetInt(426612) - 1) {}
                    copyBack(ManifestKeyHolder.GetInt(426616)) = ManifestKeyHolder.GetInt(426620) <> 0
                    MemberInvoker.CallMember(NodeAccessor.GetCells(childNode), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(426624) <> 0)
                    If copyBack(ManifestKeyHolder.GetInt(426628)) Then
                        RowValueWriter.SetRowValue(childRow, ManifestDataHolder.GetString2(218176), callArgs(ManifestKeyHolder.GetInt(426632)))
                    End If

                    ' Failures in this block are swallowed. They can occur in the second label
                    ' write, the styling, or the hashtable and duplicate bookkeeping. The child
                    ' still gets its schema row and its subtree.
                    Try
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(426636)), nodeLabel)
                        ' Same non-short-circuit pair of tests as for concept nodes. Both Contains
                        ' results must match their constants before the node is styled.
                        If (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(426640)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(426644)) Then
                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(childNode), NodeStyleColorProvider.CreateDefault())
                        End If

                        ' The first index path per cell value is kept in _hashtable3, as for
                        ' concept nodes.
                        callArgs = New Object(ManifestKeyHolder.GetInt(426648) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(426652)) = ManifestKeyHolder.GetInt(426656)
                        If HashLookup.GetValue(_hashtable3, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(childNode), callArgs, Nothing))) Is Nothing Then
                            callArgs = New Object(ManifestKeyHolder.GetInt(426660) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(426664)) = ManifestKeyHolder.GetInt(426668)
                            HashAdder.AddEntry(_hashtable3, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(childNode), callArgs, Nothing)), tgv_taxonomy.FullIndexPath(childNode))
                        End If

                        ' The first sighting of a key stores the node's index path. Repeats go to
                        ' _duplicateBuilder, with the trimmed nodeLabel in place of the raw label
                        ' column.
                        If HashLookup.GetValue(_expandedNodes, KeyConverter.ToKey(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                            HashAdder.AddEntry(_expandedNodes, KeyConverter.ToKey(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016))), tgv_taxonomy.FullIndexPath(childNode))
                        Else
                            TextAppender.Append(_duplicateBuilder, StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016)), ManifestDataHolder.GetString2(43338)), nodeLabel), ManifestDataHolder.GetString2(43338)), CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Parent.Cells, ManifestKeyHolder.GetInt(426672)))), ManifestDataHolder.GetString2(58765)))
                        End If
                    Catch cellEx As Exception
                    End Try

                    ' The counter is advanced before the row is built, so the stored counter
                    ' belongs to this child. The recursive call below receives the same value as
                    ' its level.
                    _rowCounter += ManifestKeyHolder.GetInt(426676)
                    Dim childValues As Object() = New Object(ManifestKeyHolder.GetInt(426680) - 1) {}
                    childValues(ManifestKeyHolder.GetInt(426684)) = _rowCounter
                    ' The key and the 128536 column are converted to Double. A failure here is
                    ' caught by the per-child Try, and the child then gets no schema row and no
                    ' subtree.
                    childValues(ManifestKeyHolder.GetInt(426688)) = DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016)))
                    childValues(ManifestKeyHolder.GetInt(426692)) = level
                    childValues(ManifestKeyHolder.GetInt(426696)) = DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(128536)))
                    childValues(ManifestKeyHolder.GetInt(426700)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21130))
                    ' The parent reference is read from a cell of parentNode, matching how concept
                    ' rows record their parent.
                    childValues(ManifestKeyHolder.GetInt(426704)) = CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(parentNode.Cells, ManifestKeyHolder.GetInt(426708)))
                    childValues(ManifestKeyHolder.GetInt(426712)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(28060))
                    callArgs = New Object(ManifestKeyHolder.GetInt(426720) - 1) {}
                    callArgs(ManifestKeyHolder.GetInt(426724)) = ManifestKeyHolder.GetInt(426728)
                    ' A cell of the child node read through its late-bound indexer, as for concept
                    ' rows.
                    childValues(ManifestKeyHolder.GetInt(426716)) = App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(childNode), callArgs, Nothing)
                    ' All three slots are empty for ordinary children. For concept rows the last
                    ' of them holds taxonomyRow's label.
                    childValues(ManifestKeyHolder.GetInt(426732)) = ""
                    childValues(ManifestKeyHolder.GetInt(426736)) = ""
                    childValues(ManifestKeyHolder.GetInt(426740)) = ""
                    childValues(ManifestKeyHolder.GetInt(426744)) = NumberConverter.Format(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(426748)))))
                    ' As with concept rows, each row is committed at once with AcceptChanges.
                    RowAdder.AddRow(RowCollectionProvider.GetRows(_schemaTable), childValues)
                    TableChangesAccepter.AcceptChanges(_schemaTable)

                    ' The recursive call can overwrite _hideInactive when the child row takes a
                    ' diverted branch. Restoring it keeps the skip test for the remaining siblings
                    ' based on this level's value.
                    Dim savedHideInactive As Boolean = _hideInactive
                    ' The role filter is not passed on, so deeper children are always selected by
                    ' the key-only filter. Passing _rowCounter makes this child's counter the
                    ' level of its descendants' rows. For example, if this child's row holds
                    ' counter 8, each of its direct children stores 8 in the level column.
                    AddTaxonomyNodes(childRow, childNode, taxonomyTable, "", _rowCounter)
                    _hideInactive = savedHideInactive

                    ' Checked only after the recursion, because the child gains nodes only during
                    ' that call.
                    If childNode.HasChildren Then
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(childNode), NodeStyleColorProvider.CreateDefault())
                    End If
                Catch rowEx As Exception
                End Try
            Next

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Replaces _dataSet with a new set holding one table fetched from _remoteServer. Any earlier
    ''' set is discarded, not merged.
    ''' </summary>
    Private Sub LoadData()
        _dataSet = DataSetFactory.Create()

        ' The connection has to be initialised before GetDataTableNew. Both calls use the same
        ' ReportSubtitle setting.
        _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFolder, AppPaths2.GetUserId(), ManifestKeyHolder.GetInt(426756))
        Dim compressed As Byte() = _remoteServer.GetDataTableNew(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(536887), AppSettings.LastMessage)
        ' The server returns the table as a compressed byte array, which is turned back into a
        ' DataTable using a ManifestKeyHolder value as the second argument.
        Dim conceptsTable As DataTable = DataSetCodec.DecompressDataTable(compressed, ManifestKeyHolder.GetInt(426760))

        ' The set receives the result of DataTableDuplicator.Collect on the fetched table, not the
        ' fetched table itself.
        TableAdder.AddTable(DataSetAccessor.GetTables(_dataSet), DataTableDuplicator.Collect(conceptsTable))

        ' The table at a ManifestKeyHolder index of the set is tagged with a fixed text. This
        ' index must point at the table added just above, since the set was created empty.
        DataTableNameSetter.Tag(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(426764)), ManifestDataHolder.GetString2(307736))

        ' Cleaning is applied to the whole set only after the table has been added and tagged.
        TableCleaner.Clean(_dataSet)
    End Sub

End Class
