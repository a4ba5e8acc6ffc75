' Builds a tree in the tgv_Taxonomy grid from a layered DataTable, fills the cells of each new
' node, and adds a matching record to _resultTable. PopulateTree drives this recursively. It
' selects the rows of data whose filter column matches the current layer, adds one child node per
' row, fills the child's cells from lookup tables in _dataSet, and then calls itself with a value
' from that row so the child gains its own descendants. Form fields hold the state shared across
' the recursion: RowCounter numbers every result record, NodeIndex maps a cell key to an index
' path, and PendingNodes collects children whose row matched certain text. AppHelpersCompare
' supports the label checks, and HasRecords reports whether a table holds rows for a given index.
Imports AdvancedDataGridView
Imports App

Partial Public Class Frm_WordRev
    Inherits Form

    ''' <summary>
    ''' Fills node from data. The path taken depends on whether node already has children and on how
    ''' many rows of data match layer in the filter column. Existing children are revisited; at one
    ''' count the node is re-entered with a new layer; at another count, together with an addIndex
    ''' value, the work passes to AddTaxonomyNodes. Otherwise each matching row becomes a new child.
    ''' parentRow becomes the parent number written into every result record created by this call,
    ''' and code and labelCode pass unchanged to every descendant built by the main path.
    ''' </summary>
    Private Sub PopulateTree(ByVal node As TreeGridNode, ByVal layer As Integer, ByVal data As DataTable, ByVal labelText As String, Optional ByVal addIndex As Integer = 2, Optional ByVal parentRow As Integer = 0, Optional ByVal code As String = "", Optional ByVal labelCode As String = "")

        ' Children are only created under a node that has none yet. A node that already has
        ' children is not rebuilt; instead each existing child is revisited with the same layer.
        If node.HasChildren Then
            For Each child As TreeGridNode In node.Nodes
                ' The revisit passes an empty code, an empty labelCode and a parentRow taken from
                ' ManifestKeyHolder. Result records created under these children therefore do not
                ' inherit the caller's code, labelCode or parentRow.
                PopulateTree(child, layer, data, labelText, addIndex, ManifestKeyHolder.GetInt(469568), "", "")
                If child.HasChildren Then
                    ' This styling call runs after the recursive pass, so it sees any children
                    ' that the pass just added beneath this child.
                    ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(child), NodeStyleColorProvider.CreateDefault())
                End If
            Next
        ElseIf RowSelector2.Select(data, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26021), IndexFormatter.ToText(layer))).Length = ManifestKeyHolder.GetInt(469572) Then
            ' Re-enters with the same node but replaces layer with the integer in one column of
            ' one selected row, taken at an index from ManifestKeyHolder. The node is then filled
            ' from that next layer, without a child being made for the selected row itself. The
            ' Select is run again here instead of being reused from the condition.
            PopulateTree(node, IntConverter.ToInteger(RowFieldReader.GetColumnValue(RowSelector2.Select(data, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26021), IndexFormatter.ToText(layer)))(ManifestKeyHolder.GetInt(469576)), ManifestDataHolder.GetString2(26016))), data, labelText, addIndex, parentRow, code, labelCode)
            ' After the re-entered pass, the node gets the same styling call as any other node
            ' that now has children.
            If node.HasChildren Then
                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), NodeStyleColorProvider.CreateDefault())
            End If
        ElseIf RowSelector2.Select(data, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26021), IndexFormatter.ToText(layer))).Length = ManifestKeyHolder.GetInt(469580) And addIndex = ManifestKeyHolder.GetInt(469584) Then
            ' Under this count and addIndex, building passes to AddTaxonomyNodes, together with
            ' the field ParentIndex and the text of one of node's cells. This method adds no
            ' result record in that case.
            AddTaxonomyNodes(node, ParentIndex, data, parentRow, StringConverter.ToText(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(469588)))), labelCode)
        Else
            ' This is the main path: one child per matching row, handled in the order the
            ' selection returns them. The filter is built from the same column and layer text as
            ' in the conditions above.
            For Each row As DataRow In RowSelector2.Select(data, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26021), IndexFormatter.ToText(layer)))
                ' Each row has its own Try. An exception for one row is passed to WriteErrorLog
                ' and the loop moves on to the next row. A child that was added before the failure
                ' stays in the tree, partly filled.
                Try
                    ' In Visual Basic, New Object(n - 1) allocates n slots, because the bound is
                    ' the upper index. Only one slot is filled from the row; the rest stay
                    ' Nothing, so the new grid row starts with a single populated cell.
                    Dim newValues As Object() = New Object(ManifestKeyHolder.GetInt(469596) - 1) {}
                    newValues(ManifestKeyHolder.GetInt(469600)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130))
                    ' The same column of row is reused later for the joined code cell and for the
                    ' result record, so it acts as the visible text of this node.
                    node.Nodes.Add(newValues)
                    ' Nodes.Add appends the new node, so the child just created is read back by
                    ' counting from the end of the collection.
                    Dim child As TreeGridNode = node.Nodes(node.Nodes.Count - ManifestKeyHolder.GetInt(469604))
                    ' The tag is set before any cell is written, so every child made on this path
                    ' carries a new object from ListFactory.CreateStyle.
                    NodeTagSetter.SetTag(child, ListFactory.CreateStyle())

                    Dim fullPath As String
                    Dim sourceRow As DataRow
                    Dim args As Object()
                    Dim callArgs As Object()
                    Dim callCopyBack As Boolean()

                    ' sourceRow, callArgs and callCopyBack together make a late-bound call with
                    ' by-reference write-back. The argument comes from a column of the row, and
                    ' the member named by the string is invoked on the child's cells. If the
                    ' copy-back flag is set after the call, the possibly changed argument is
                    ' written back into the same column of the row.
                    sourceRow = row
                    callArgs = New Object(ManifestKeyHolder.GetInt(469608) - 1) {}
                    callArgs(ManifestKeyHolder.GetInt(469612)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(26016))
                    callCopyBack = New Boolean(ManifestKeyHolder.GetInt(469616) - 1) {}
                    callCopyBack(ManifestKeyHolder.GetInt(469620)) = ManifestKeyHolder.GetInt(469624) <> 0
                    MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, callCopyBack, ManifestKeyHolder.GetInt(469628) <> 0)
                    If callCopyBack(ManifestKeyHolder.GetInt(469632)) Then
                        RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(26016), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(469636)))))
                    End If

                    ' fullPath is the child's path in tgv_Taxonomy. It serves as the key into a
                    ' lookup table in _dataSet. It is worked out per row because each new child
                    ' has its own path.
                    fullPath = tgv_Taxonomy.FullPath(child, "")
                    ' Whether a lookup row exists for this path decides which of two cell-filling
                    ' blocks runs. Both blocks write the same sequence of cells. Only this first
                    ' block takes two numbers from the found row; the second block uses fixed
                    ' numbers from ManifestKeyHolder in their place.
                    If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(fullPath), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(469640) Then
                        ' The lookup repeats the same Select as the condition and takes one
                        ' element of the result, at an index read from ManifestKeyHolder.
                        Dim taxRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(fullPath), ManifestDataHolder.GetString2(12688)))(ManifestKeyHolder.GetInt(469644))

                        ' The first written value is chosen by comparing a formatted column of the
                        ' row with a constant. On a match, labelText goes through the member named
                        ' by one string. Otherwise labelText is checked against two strings: a
                        ' match writes a fixed text instead, and anything else passes labelText
                        ' through the other member.
                        If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(219702))))) = ManifestKeyHolder.GetConstant(469648) Then
                            callArgs = New Object(ManifestKeyHolder.GetInt(469656) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(469660)) = labelText
                            callCopyBack = New Boolean(ManifestKeyHolder.GetInt(469664) - 1) {}
                            callCopyBack(ManifestKeyHolder.GetInt(469668)) = ManifestKeyHolder.GetInt(469672) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, callCopyBack, ManifestKeyHolder.GetInt(469676) <> 0)
                            If callCopyBack(ManifestKeyHolder.GetInt(469680)) Then
                                ' The write-back goes into labelText. Because labelText is a ByVal
                                ' parameter, a changed value carries over to the later rows of
                                ' this loop, but it never reaches the caller or the recursive call
                                ' below.
                                labelText = CStr(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(469684))), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                            End If
                        ElseIf AppHelpersCompare(labelText, ManifestDataHolder.GetString2(368621), ManifestKeyHolder.GetInt(469688)) Then
                            ' When labelText matches the first string, a fixed text from
                            ' ManifestDataHolder is written instead. labelText itself is left as
                            ' it was for the later rows.
                            args = New Object(ManifestKeyHolder.GetInt(469692) - 1) {}
                            args(ManifestKeyHolder.GetInt(469696)) = ManifestDataHolder.GetString2(218228)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(469700) <> 0)
                        ElseIf AppHelpersCompare(labelText, ManifestDataHolder.GetString2(368626), ManifestKeyHolder.GetInt(469704)) Then
                            ' A match with the second string works the same way but writes a
                            ' different fixed text.
                            args = New Object(ManifestKeyHolder.GetInt(469708) - 1) {}
                            args(ManifestKeyHolder.GetInt(469712)) = ManifestDataHolder.GetString2(218210)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(469716) <> 0)
                        Else
                            ' Any other labelText passes through, with a possible write-back into
                            ' labelText.
                            callArgs = New Object(ManifestKeyHolder.GetInt(469720) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(469724)) = labelText
                            callCopyBack = New Boolean(ManifestKeyHolder.GetInt(469728) - 1) {}
                            callCopyBack(ManifestKeyHolder.GetInt(469732)) = ManifestKeyHolder.GetInt(469736) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, callCopyBack, ManifestKeyHolder.GetInt(469740) <> 0)
                            If callCopyBack(ManifestKeyHolder.GetInt(469744)) Then
                                labelText = CStr(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(469748))), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                            End If
                        End If

                        ' Both numbers from taxRow are cleaned and formatted before they are
                        ' passed. These argument arrays carry no copy-back flags, so nothing flows
                        ' back from these two calls.
                        args = New Object(ManifestKeyHolder.GetInt(469752) - 1) {}
                        args(ManifestKeyHolder.GetInt(469756)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(taxRow, ManifestDataHolder.GetString2(19812)))))
                        MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(469760) <> 0)

                        args = New Object(ManifestKeyHolder.GetInt(469764) - 1) {}
                        args(ManifestKeyHolder.GetInt(469768)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(taxRow, ManifestDataHolder.GetString2(21098)))))
                        MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(469772) <> 0)

                        ' The path computed above is passed next, with write-back into the local
                        ' fullPath, which exists only for this iteration.
                        callArgs = New Object(ManifestKeyHolder.GetInt(469776) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(469780)) = fullPath
                        callCopyBack = New Boolean(ManifestKeyHolder.GetInt(469784) - 1) {}
                        callCopyBack(ManifestKeyHolder.GetInt(469788)) = ManifestKeyHolder.GetInt(469792) <> 0
                        MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, callCopyBack, ManifestKeyHolder.GetInt(469796) <> 0)
                        If callCopyBack(ManifestKeyHolder.GetInt(469800)) Then
                            fullPath = CStr(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(469804))), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                        End If

                        ' The row's own columns are passed next, each with write-back into the
                        ' same column of row. A value changed by the invoked member therefore
                        ' lands in the source data row.
                        sourceRow = row
                        callArgs = New Object(ManifestKeyHolder.GetInt(469808) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(469812)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(128439))
                        callCopyBack = New Boolean(ManifestKeyHolder.GetInt(469816) - 1) {}
                        callCopyBack(ManifestKeyHolder.GetInt(469820)) = ManifestKeyHolder.GetInt(469824) <> 0
                        MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, callCopyBack, ManifestKeyHolder.GetInt(469828) <> 0)
                        If callCopyBack(ManifestKeyHolder.GetInt(469832)) Then
                            RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(128439), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(469836)))))
                        End If

                        sourceRow = row
                        callArgs = New Object(ManifestKeyHolder.GetInt(469840) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(469844)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(219702))
                        callCopyBack = New Boolean(ManifestKeyHolder.GetInt(469848) - 1) {}
                        callCopyBack(ManifestKeyHolder.GetInt(469852)) = ManifestKeyHolder.GetInt(469856) <> 0
                        MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, callCopyBack, ManifestKeyHolder.GetInt(469860) <> 0)
                        If callCopyBack(ManifestKeyHolder.GetInt(469864)) Then
                            RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(219702), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(469868)))))
                        End If

                        ' labelText is written again at this later position in the sequence, again
                        ' with write-back.
                        callArgs = New Object(ManifestKeyHolder.GetInt(469872) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(469876)) = labelText
                        callCopyBack = New Boolean(ManifestKeyHolder.GetInt(469880) - 1) {}
                        callCopyBack(ManifestKeyHolder.GetInt(469884)) = ManifestKeyHolder.GetInt(469888) <> 0
                        MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, callCopyBack, ManifestKeyHolder.GetInt(469892) <> 0)
                        If callCopyBack(ManifestKeyHolder.GetInt(469896)) Then
                            labelText = CStr(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(469900))), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                        End If

                        ' The sequence ends by writing an empty string through the same member.
                        args = New Object(ManifestKeyHolder.GetInt(469904) - 1) {}
                        args(ManifestKeyHolder.GetInt(469908)) = ""
                        MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(469912) <> 0)
                    Else
                        ' This uses the same label selection as the block above and applies when
                        ' no lookup row exists for the child's path.
                        If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(219702))))) = ManifestKeyHolder.GetConstant(469916) Then
                            callArgs = New Object(ManifestKeyHolder.GetInt(469924) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(469928)) = labelText
                            callCopyBack = New Boolean(ManifestKeyHolder.GetInt(469932) - 1) {}
                            callCopyBack(ManifestKeyHolder.GetInt(469936)) = ManifestKeyHolder.GetInt(469940) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, callCopyBack, ManifestKeyHolder.GetInt(469944) <> 0)
                            If callCopyBack(ManifestKeyHolder.GetInt(469948)) Then
                                labelText = CStr(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(469952))), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                            End If
                        ElseIf AppHelpersCompare(labelText, ManifestDataHolder.GetString2(368621), ManifestKeyHolder.GetInt(469956)) Then
                            args = New Object(ManifestKeyHolder.GetInt(469960) - 1) {}
                            args(ManifestKeyHolder.GetInt(469964)) = ManifestDataHolder.GetString2(218228)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(469968) <> 0)
                        ElseIf AppHelpersCompare(labelText, ManifestDataHolder.GetString2(368626), ManifestKeyHolder.GetInt(469972)) Then
                            args = New Object(ManifestKeyHolder.GetInt(469976) - 1) {}
                            args(ManifestKeyHolder.GetInt(469980)) = ManifestDataHolder.GetString2(218210)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(469984) <> 0)
                        Else
                            callArgs = New Object(ManifestKeyHolder.GetInt(469988) - 1) {}
                            callArgs(ManifestKeyHolder.GetInt(469992)) = labelText
                            callCopyBack = New Boolean(ManifestKeyHolder.GetInt(469996) - 1) {}
                            callCopyBack(ManifestKeyHolder.GetInt(470000)) = ManifestKeyHolder.GetInt(470004) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, callCopyBack, ManifestKeyHolder.GetInt(470008) <> 0)
                            If callCopyBack(ManifestKeyHolder.GetInt(470012)) Then
                                labelText = CStr(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(470016))), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                            End If
                        End If

                        ' Fixed numbers from ManifestKeyHolder fill the two positions that the
                        ' block above fills from taxRow. This keeps the order of the later writes
                        ' identical in both blocks.
                        args = New Object(ManifestKeyHolder.GetInt(470020) - 1) {}
                        args(ManifestKeyHolder.GetInt(470024)) = ManifestKeyHolder.GetInt(470028)
                        MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(470032) <> 0)

                        args = New Object(ManifestKeyHolder.GetInt(470036) - 1) {}
                        args(ManifestKeyHolder.GetInt(470040)) = ManifestKeyHolder.GetInt(470044)
                        MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(470048) <> 0)

                        ' The remaining writes repeat the first block's sequence: path, two row
                        ' columns with write-back into row, labelText, and an empty string.
                        callArgs = New Object(ManifestKeyHolder.GetInt(470052) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(470056)) = fullPath
                        callCopyBack = New Boolean(ManifestKeyHolder.GetInt(470060) - 1) {}
                        callCopyBack(ManifestKeyHolder.GetInt(470064)) = ManifestKeyHolder.GetInt(470068) <> 0
                        MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, callCopyBack, ManifestKeyHolder.GetInt(470072) <> 0)
                        If callCopyBack(ManifestKeyHolder.GetInt(470076)) Then
                            fullPath = CStr(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(470080))), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                        End If

                        sourceRow = row
                        callArgs = New Object(ManifestKeyHolder.GetInt(470084) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(470088)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(128439))
                        callCopyBack = New Boolean(ManifestKeyHolder.GetInt(470092) - 1) {}
                        callCopyBack(ManifestKeyHolder.GetInt(470096)) = ManifestKeyHolder.GetInt(470100) <> 0
                        MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, callCopyBack, ManifestKeyHolder.GetInt(470104) <> 0)
                        If callCopyBack(ManifestKeyHolder.GetInt(470108)) Then
                            RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(128439), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(470112)))))
                        End If

                        sourceRow = row
                        callArgs = New Object(ManifestKeyHolder.GetInt(470116) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(470120)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(219702))
                        callCopyBack = New Boolean(ManifestKeyHolder.GetInt(470124) - 1) {}
                        callCopyBack(ManifestKeyHolder.GetInt(470128)) = ManifestKeyHolder.GetInt(470132) <> 0
                        MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, callCopyBack, ManifestKeyHolder.GetInt(470136) <> 0)
                        If callCopyBack(ManifestKeyHolder.GetInt(470140)) Then
                            RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(219702), ValueUnwrapper.GetObject(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(470144)))))
                        End If

                        callArgs = New Object(ManifestKeyHolder.GetInt(470148) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(470152)) = labelText
                        callCopyBack = New Boolean(ManifestKeyHolder.GetInt(470156) - 1) {}
                        callCopyBack(ManifestKeyHolder.GetInt(470160)) = ManifestKeyHolder.GetInt(470164) <> 0
                        MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, callCopyBack, ManifestKeyHolder.GetInt(470168) <> 0)
                        If callCopyBack(ManifestKeyHolder.GetInt(470172)) Then
                            labelText = CStr(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(470176))), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                        End If

                        args = New Object(ManifestKeyHolder.GetInt(470180) - 1) {}
                        args(ManifestKeyHolder.GetInt(470184)) = ""
                        MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(470188) <> 0)
                    End If

                    ' The same column is read, cleaned and normalized twice, and the row qualifies
                    ' if it contains either of two strings. A qualifying child gets two values
                    ' computed from another table and is queued in PendingNodes.
                    If StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(129509)) Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))), ManifestDataHolder.GetString2(158472)) Then
                        ' Both values start from constants in ManifestKeyHolder. They keep those
                        ' starting values when no rows match in the loops below.
                        Dim previousValue As Double = ManifestKeyHolder.GetConstant(470192)
                        Dim currentValue As Double = ManifestKeyHolder.GetConstant(470200)

                        args = New Object(ManifestKeyHolder.GetInt(470208) - 1) {}
                        args(ManifestKeyHolder.GetInt(470212)) = ManifestKeyHolder.GetInt(470216)
                        ' The other table is filtered by a value read from the child's cells plus
                        ' a column checked against AppSettings.DefaultDateFormat. The query for
                        ' currentValue below is identical except that it uses
                        ' AppSettings.DefaultNumberFormat.
                        Dim previousRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(child), args, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultDateFormat))
                        For Each previousRow As DataRow In previousRows
                            ' Each pass overwrites previousValue with one cell's number plus this
                            ' row's column, so after the loop the value reflects only the last
                            ' row. For example, a cell holding 10 and rows holding 5 then 7 leave
                            ' 17.
                            previousValue = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(child.Cells, ManifestKeyHolder.GetInt(470224))))) + DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(previousRow, ManifestDataHolder.GetString2(21383))))
                        Next

                        args = New Object(ManifestKeyHolder.GetInt(470232) - 1) {}
                        args(ManifestKeyHolder.GetInt(470236)) = ManifestKeyHolder.GetInt(470240)
                        Dim currentRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(child), args, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultNumberFormat))
                        For Each currentRow As DataRow In currentRows
                            ' currentValue is formed the same way from the second query, so again
                            ' only the last matching row decides it.
                            currentValue = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(child.Cells, ManifestKeyHolder.GetInt(470248))))) + DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(currentRow, ManifestDataHolder.GetString2(21383))))
                        Next

                        ' Both values are passed to the member with write-back into the local
                        ' doubles, previousValue first and then currentValue.
                        callArgs = New Object(ManifestKeyHolder.GetInt(470256) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(470260)) = previousValue
                        callCopyBack = New Boolean(ManifestKeyHolder.GetInt(470264) - 1) {}
                        callCopyBack(ManifestKeyHolder.GetInt(470268)) = ManifestKeyHolder.GetInt(470272) <> 0
                        MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, callCopyBack, ManifestKeyHolder.GetInt(470276) <> 0)
                        If callCopyBack(ManifestKeyHolder.GetInt(470280)) Then
                            previousValue = CDbl(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(470284))), TypeResolver.ResolveType(GetType(Double).TypeHandle)))
                        End If

                        callArgs = New Object(ManifestKeyHolder.GetInt(470288) - 1) {}
                        callArgs(ManifestKeyHolder.GetInt(470292)) = currentValue
                        callCopyBack = New Boolean(ManifestKeyHolder.GetInt(470296) - 1) {}
                        callCopyBack(ManifestKeyHolder.GetInt(470300)) = ManifestKeyHolder.GetInt(470304) <> 0
                        MemberInvoker.CallMember(NodeAccessor.GetCells(child), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, callCopyBack, ManifestKeyHolder.GetInt(470308) <> 0)
                        If callCopyBack(ManifestKeyHolder.GetInt(470312)) Then
                            currentValue = CDbl(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(callArgs(ManifestKeyHolder.GetInt(470316))), TypeResolver.ResolveType(GetType(Double).TypeHandle)))
                        End If

                        ' Only children whose row passed the text check above are added to
                        ' PendingNodes.
                        ListIndexer.AddItem(PendingNodes, child)
                    End If

                    args = New Object(ManifestKeyHolder.GetInt(470320) - 1) {}
                    args(ManifestKeyHolder.GetInt(470324)) = ManifestKeyHolder.GetInt(470328)
                    ' NodeIndex keeps the first index path seen for each key. The entry is added
                    ' only when the key is absent, so a later child with the same cell value does
                    ' not replace it.
                    If HashLookup.GetValue(NodeIndex, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(child), args, Nothing))) Is Nothing Then
                        args = New Object(ManifestKeyHolder.GetInt(470332) - 1) {}
                        args(ManifestKeyHolder.GetInt(470336)) = ManifestKeyHolder.GetInt(470340)
                        ' The stored value is the child's full index path in tgv_Taxonomy, keyed
                        ' by the same cell value that the lookup above read.
                        HashAdder.AddEntry(NodeIndex, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(child), args, Nothing)), tgv_Taxonomy.FullIndexPath(child))
                    End If

                    ' The target cell is cleared first. If no label row matches, or if an error is
                    ' swallowed by the empty Catch, the cell stays empty.
                    Try
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(child.Cells, ManifestKeyHolder.GetInt(470344)), "")
                        args = New Object(ManifestKeyHolder.GetInt(470348) - 1) {}
                        args(ManifestKeyHolder.GetInt(470352)) = ManifestKeyHolder.GetInt(470356)
                        ' The label table is filtered by a cell value of the child plus a column
                        ' checked against AppSettings.DefaultDateFormat. The next Try repeats this
                        ' check with AppSettings.DefaultNumberFormat.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(child), args, Nothing))), ManifestDataHolder.GetString2(218233), AppSettings.DefaultDateFormat)).Length > ManifestKeyHolder.GetInt(470360) Then
                            args = New Object(ManifestKeyHolder.GetInt(470364) - 1) {}
                            args(ManifestKeyHolder.GetInt(470368)) = ManifestKeyHolder.GetInt(470372)
                            Dim previousLabelRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(child), args, Nothing))), ManifestDataHolder.GetString2(218233), AppSettings.DefaultDateFormat))(ManifestKeyHolder.GetInt(470376))
                            ' One cleaned label column goes straight into a cell. A second column
                            ' is then written through LateIndexSetter at an index taken from args.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(child.Cells, ManifestKeyHolder.GetInt(470380)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(previousLabelRow, ManifestDataHolder.GetString2(19943))))))
                            args = New Object(ManifestKeyHolder.GetInt(470384) - 1) {}
                            args(ManifestKeyHolder.GetInt(470388)) = ManifestKeyHolder.GetInt(470392)
                            args(ManifestKeyHolder.GetInt(470396)) = StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(previousLabelRow, ManifestDataHolder.GetString2(218258)))))
                            LateIndexSetter.SetItem(NodeAccessor.GetCells(child), args, Nothing, ManifestKeyHolder.GetInt(470400) <> 0, ManifestKeyHolder.GetInt(470404) <> 0)
                        End If
                    Catch ex As Exception
                    End Try

                    ' This follows the same clear-then-look-up pattern as the previous Try, with
                    ' its own cell positions and the number format.
                    Try
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(child.Cells, ManifestKeyHolder.GetInt(470408)), "")
                        args = New Object(ManifestKeyHolder.GetInt(470412) - 1) {}
                        args(ManifestKeyHolder.GetInt(470416)) = ManifestKeyHolder.GetInt(470420)
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(child), args, Nothing))), ManifestDataHolder.GetString2(218233), AppSettings.DefaultNumberFormat)).Length > ManifestKeyHolder.GetInt(470424) Then
                            args = New Object(ManifestKeyHolder.GetInt(470428) - 1) {}
                            args(ManifestKeyHolder.GetInt(470432)) = ManifestKeyHolder.GetInt(470436)
                            Dim currentLabelRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(child), args, Nothing))), ManifestDataHolder.GetString2(218233), AppSettings.DefaultNumberFormat))(ManifestKeyHolder.GetInt(470440))
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(child.Cells, ManifestKeyHolder.GetInt(470444)), StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(currentLabelRow, ManifestDataHolder.GetString2(19943))))))
                            args = New Object(ManifestKeyHolder.GetInt(470448) - 1) {}
                            args(ManifestKeyHolder.GetInt(470452)) = ManifestKeyHolder.GetInt(470456)
                            args(ManifestKeyHolder.GetInt(470460)) = StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(currentLabelRow, ManifestDataHolder.GetString2(218258)))))
                            LateIndexSetter.SetItem(NodeAccessor.GetCells(child), args, Nothing, ManifestKeyHolder.GetInt(470464) <> 0, ManifestKeyHolder.GetInt(470468) <> 0)
                        End If
                    Catch ex As Exception
                    End Try

                    ' RowCounter is a form field shared by the whole recursion. It grows by a step
                    ' from ManifestKeyHolder for each child. The new value numbers this result
                    ' record and becomes parentRow for the child's descendants in the recursive
                    ' call below.
                    RowCounter += ManifestKeyHolder.GetInt(470472)
                    ' rowValues holds one record for _resultTable. It contains the counter, the
                    ' row's next-layer value as a Double, parentRow, another numeric column, three
                    ' raw columns, a cell value placed at pathIndex, an empty string, code,
                    ' labelCode, and a fixed number. Every position comes from ManifestKeyHolder.
                    Dim rowValues As Object() = New Object(ManifestKeyHolder.GetInt(470476) - 1) {}
                    rowValues(ManifestKeyHolder.GetInt(470480)) = RowCounter
                    rowValues(ManifestKeyHolder.GetInt(470484)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016))))
                    rowValues(ManifestKeyHolder.GetInt(470488)) = parentRow
                    rowValues(ManifestKeyHolder.GetInt(470492)) = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(128536))))
                    rowValues(ManifestKeyHolder.GetInt(470496)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130))
                    rowValues(ManifestKeyHolder.GetInt(470500)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(128399))
                    rowValues(ManifestKeyHolder.GetInt(470504)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(28060))
                    Dim pathIndex As Integer = ManifestKeyHolder.GetInt(470508)
                    args = New Object(ManifestKeyHolder.GetInt(470512) - 1) {}
                    args(ManifestKeyHolder.GetInt(470516)) = ManifestKeyHolder.GetInt(470520)
                    ' The value at pathIndex is read from the child's cells after the label and
                    ' lookup steps above, so it includes whatever those steps wrote.
                    rowValues(pathIndex) = App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(child), args, Nothing)
                    rowValues(ManifestKeyHolder.GetInt(470524)) = ""
                    rowValues(ManifestKeyHolder.GetInt(470528)) = code
                    rowValues(ManifestKeyHolder.GetInt(470532)) = labelCode
                    rowValues(ManifestKeyHolder.GetInt(470536)) = ManifestKeyHolder.GetInt(470540)
                    RowAdder.AddRow(RowCollectionProvider.GetRows(_resultTable), rowValues)
                    ' One cell receives code combined with a separator string and the row's value
                    ' from the column that seeded the node's first cell.
                    CellSetter.SetValue(CellCollectionAccessor.GetCell(child.Cells, ManifestKeyHolder.GetInt(470544)), StringJoiner2.Join(FilterBuilder.BuildFilter(code, ManifestDataHolder.GetString2(59025)), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130))))
                    ' Changes are accepted after every added record, so _resultTable has no
                    ' pending added rows when the recursion continues beneath this child.
                    TableChangesAccepter.AcceptChanges(_resultTable)

                    ' The row's value in this column becomes the layer matched against the filter
                    ' column in the next call. This links a row to the rows beneath it. For
                    ' example, a row holding 7 here makes the next call select the rows whose
                    ' filter column matches 7.
                    Dim childLayer As Integer = IntConverter.ToInteger(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016)))
                    args = New Object(ManifestKeyHolder.GetInt(470548) - 1) {}
                    args(ManifestKeyHolder.GetInt(470552)) = ManifestKeyHolder.GetInt(470556)
                    ' Descendants receive a labelText taken from one of the child's cells, not
                    ' this method's labelText. parentRow is set to the counter just assigned,
                    ' while addIndex, code and labelCode pass through unchanged.
                    PopulateTree(child, childLayer, data, SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(child), args, Nothing))), addIndex, RowCounter, code, labelCode)

                    ' Styling is applied only after the recursion, and only when that recursion
                    ' actually gave the child children.
                    If child.HasChildren Then
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(child), NodeStyleColorProvider.CreateDefault())
                    End If
                Catch ex As Exception
                    ' The error is logged and the remaining rows are still processed. Work already
                    ' done for this row, such as the record added to _resultTable, is kept.
                    WriteErrorLog(ex)
                End Try
            Next
        End If

    End Sub

    ''' <summary>
    ''' Returns True when the converted, normalized text compares equal to compareTo under
    ''' App.StringComparer.CompareString. A nonzero textCompare becomes the True flag passed to it,
    ''' and zero passes False. Any handling of Nothing depends on StringConverter2.AsString.
    ''' </summary>
    Private Function AppHelpersCompare(ByVal text As String, ByVal compareTo As String, ByVal textCompare As Integer) As Boolean
        Return App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(text)), compareTo, textCompare <> 0) = 0
    End Function

    ''' <summary>
    ''' Reports whether a table in _dataSet has more rows than a threshold from ManifestKeyHolder.
    ''' The table is filtered by one column against index as formatted by IndexFormatter.
    ''' </summary>
    Private Function HasRecords(ByVal index As Integer) As Boolean
        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(26277)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(28053), IndexFormatter.ToText(index), ManifestDataHolder.GetString2(368432))).Length > ManifestKeyHolder.GetInt(470564) Then
            ' Both outcomes are flag values read from ManifestKeyHolder and converted with <> 0,
            ' so callers get whichever Boolean those keys hold for each case.
            Return ManifestKeyHolder.GetInt(470568) <> 0
        Else
            Return ManifestKeyHolder.GetInt(470572) <> 0
        End If
    End Function
End Class
