' Builds the disclosure tree in the tgv_Taxonomy grid from a mapping DataTable and records each
' node it adds as a row in dt_taxonomy. BuildTreeNodes works recursively and picks one of three
' paths per call. Existing children are revisited, a single matching mapping row is followed on to
' another index, and a special case is handed to AddTaxonomyNodes. Otherwise every mapping row for
' the current index becomes a new child node, which is filled from AppSettings.ExportData and then
' expanded in turn. The calls share mutable state: _rowCounter numbers nodes in depth-first order,
' and NodeIndexPaths keeps the first index path seen for each key. LookupDescription is a separate
' single-row lookup into dt_mapping.
Imports AdvancedDataGridView
Imports App

Partial Public Class frm_GenerateXml2017
    Inherits Form

    ''' <summary>
    ''' Fills one grid node from dt_source rows whose filter column equals the text of i_node_index.
    ''' i_start_number reaches only AddTaxonomyNodes; sibling_text and relation pass unchanged
    ''' through every level and are copied into each dt_taxonomy row. macro_type is ByVal, so
    ''' late-bound write-backs change it only for the rest of this call's loop. In a grid node with
    ''' no children, at most one of the ElseIf/Else paths runs.
    ''' </summary>
    Private Sub BuildTreeNodes(ByVal n_child_node As TreeGridNode, ByVal i_node_index As Integer, ByVal dt_source As DataTable, ByVal macro_type As String, Optional ByVal i_disclosure_type As Integer = 2, Optional ByVal i_start_number As Integer = 0, Optional ByVal sibling_text As String = "", Optional ByVal relation As String = "")
        ' A node that already has children is not refilled from dt_source; every child receives
        ' the same i_node_index and other parameters, so childless leaves reached this way are
        ' filled from this one index.
        If n_child_node.HasChildren Then
            For Each node As TreeGridNode In n_child_node.Nodes
                BuildTreeNodes(node, i_node_index, dt_source, macro_type, i_disclosure_type, i_start_number, sibling_text, relation)
                ' Checked after the recursive call because that call may have just added children;
                ' the node is styled with its own default cell style and a fresh default colour
                ' from NodeStyleColorProvider.
                If node.HasChildren Then
                    ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), NodeStyleColorProvider.CreateDefault())
                End If
            Next
        ElseIf RowSelector2.Select(dt_source, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26021), IndexFormatter.ToText(i_node_index))).Length = ManifestKeyHolder.GetInt(551508) Then
            ' Reached when the number of dt_source rows for i_node_index equals the count
            ' ManifestKeyHolder returns. The same node is rebuilt under the index read from one
            ' selected row's column, so a chain of such rows is followed without adding a grid
            ' level. The Select runs again here instead of reusing the earlier result.
            BuildTreeNodes(n_child_node, IntConverter.ToInteger(RowFieldReader.GetColumnValue(RowSelector2.Select(dt_source, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26021), IndexFormatter.ToText(i_node_index)))(ManifestKeyHolder.GetInt(551512)), ManifestDataHolder.GetString2(26016))), dt_source, macro_type, i_disclosure_type, i_start_number, sibling_text, relation)
            ' Styling and the early return apply only when that hop produced children; with no
            ' children the Sub simply reaches its end.
            If n_child_node.HasChildren Then
                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(n_child_node), NodeStyleColorProvider.CreateDefault())
                Return
            End If
        Else
            ' `And` evaluates both the row count test and the disclosure type test. When both
            ' hold, the whole subtree is delegated to AddTaxonomyNodes with the shared
            ' _progressCount, the start number and the text of one node cell. No rows are added
            ' here.
            If RowSelector2.Select(dt_source, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26021), IndexFormatter.ToText(i_node_index))).Length = ManifestKeyHolder.GetInt(551516) And i_disclosure_type = ManifestKeyHolder.GetInt(551520) Then
                AddTaxonomyNodes(n_child_node, _progressCount, dt_source, i_start_number, StringConverter.ToText(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(n_child_node.Cells, ManifestKeyHolder.GetInt(551524)))), relation)
                Return
            End If
            ' General path: one child node per matching mapping row, added in the order Select
            ' returns the rows.
            Dim map_rows As DataRow() = RowSelector2.Select(dt_source, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26021), IndexFormatter.ToText(i_node_index)))
            For Each r_map As DataRow In map_rows
                ' The Try wraps the whole per-row body. An exception drops the rest of that row's
                ' work, including its dt_taxonomy row and subtree, but any node already added
                ' stays in the grid, and the loop moves on to the next row.
                Try
                    Dim aff_val As Boolean = StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(r_map, ManifestDataHolder.GetString2(21130)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(459213)))
                    Dim child_nodes As TreeGridNodeCollection = n_child_node.Nodes
                    ' The new child's first cell takes the row's value from the name column, the
                    ' same column later copied into dt_taxonomy.
                    Dim new_node As TreeGridNode = child_nodes.Add(New Object() {RowFieldReader.GetColumnValue(r_map, ManifestDataHolder.GetString2(21130))})
                    ' added_node is fetched back from the collection by counting from its end by
                    ' an offset from ManifestKeyHolder, rather than by using new_node.
                    Dim added_node As TreeGridNode = n_child_node.Nodes(n_child_node.Nodes.Count - ManifestKeyHolder.GetInt(551540))
                    NodeTagSetter.SetTag(added_node, ListFactory.CreateStyle())
                    ' This cell is stamped with _rowCounter plus an offset before the counter is
                    ' advanced for this row, so it reflects the numbering at the moment the node
                    ' was created.
                    CellSetter.SetValue(CellCollectionAccessor.GetCell(added_node.Cells, ManifestKeyHolder.GetInt(551544)), _rowCounter + ManifestKeyHolder.GetInt(551548))
                    Dim str_full_path As String
                    Dim source_row As DataRow
                    Dim args As Object()
                    Dim copyBack As Boolean()
                    source_row = r_map
                    args = New Object() {RowFieldReader.GetColumnValue(source_row, ManifestDataHolder.GetString2(26016))}
                    copyBack = New Boolean() {ManifestKeyHolder.GetInt(551568) <> 0}
                    ' Late-bound pattern repeated below: MemberInvoker calls a member, named by
                    ' ManifestDataHolder, on the node's cell collection. copyBack marks the
                    ' argument the callee may write back. When it does, the value is stored into
                    ' the mapping row's column, so dt_source itself can change during the walk.
                    MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(551572) <> 0)
                    If copyBack(0) Then
                        RowValueWriter.SetRowValue(source_row, ManifestDataHolder.GetString2(26016), args(0))
                    End If
                    ' The full path is taken after the first cells exist. It keys the ExportData
                    ' lookup below and is also passed to the cell collection in both branches.
                    str_full_path = tgv_Taxonomy.FullPath(added_node, "")
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(added_node.Cells, ManifestKeyHolder.GetInt(551584)), TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(r_map, ManifestDataHolder.GetString2(27604))))))
                    Dim dr_special_item As DataRow
                    ' Chooses the cell source: with a matching ExportData row, three values and
                    ' the text cell come from that row; without one, the same three values come
                    ' from ManifestKeyHolder. Both branches make the same sequence of member
                    ' calls, so the cell positions line up either way.
                    If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(str_full_path), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(551588) Then
                        ' The Select runs a second time to fetch the row at the position
                        ' ManifestKeyHolder gives.
                        dr_special_item = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(str_full_path), ManifestDataHolder.GetString2(12688)))(ManifestKeyHolder.GetInt(551592))
                        ' Four-way choice for the first value. A formatted mapping column equal to
                        ' a constant wins, then macro_type matching either of two
                        ' ManifestDataHolder strings (comparison flag from ManifestKeyHolder),
                        ' else macro_type itself. In the first and last cases macro_type goes by
                        ' reference and may come back changed for later rows of this loop.
                        If NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(r_map, ManifestDataHolder.GetString2(219702)))) = ManifestKeyHolder.GetConstant(551596) Then
                            args = New Object() {macro_type}
                            copyBack = New Boolean() {ManifestKeyHolder.GetInt(551620) <> 0}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(551624) <> 0)
                            If copyBack(0) Then
                                macro_type = CStr(ValueTypeChanger.ChangeType(args(0), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                            End If
                        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(macro_type)), ManifestDataHolder.GetString2(368621), ManifestKeyHolder.GetInt(551636) <> 0) = 0 Then
                            MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestDataHolder.GetString2(218228)}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(551648) <> 0)
                        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(macro_type)), ManifestDataHolder.GetString2(368626), ManifestKeyHolder.GetInt(551652) <> 0) = 0 Then
                            MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestDataHolder.GetString2(218210)}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(551664) <> 0)
                        Else
                            args = New Object() {macro_type}
                            copyBack = New Boolean() {ManifestKeyHolder.GetInt(551684) <> 0}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(551688) <> 0)
                            If copyBack(0) Then
                                macro_type = CStr(ValueTypeChanger.ChangeType(args(0), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                            End If
                        End If
                        ' These two values come from dr_special_item columns, cleaned and
                        ' formatted as numbers.
                        MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(218048), New Object() {NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(dr_special_item, ManifestDataHolder.GetString2(19812))))}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(551708) <> 0)
                        MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(218048), New Object() {NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(dr_special_item, ManifestDataHolder.GetString2(21098))))}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(551720) <> 0)
                        ' The path goes by reference; a write-back replaces str_full_path only for
                        ' this row, since the variable is declared inside the loop.
                        args = New Object() {str_full_path}
                        copyBack = New Boolean() {ManifestKeyHolder.GetInt(551740) <> 0}
                        MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(551744) <> 0)
                        If copyBack(0) Then
                            str_full_path = CStr(ValueTypeChanger.ChangeType(args(0), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                        End If
                        source_row = r_map
                        args = New Object() {RowFieldReader.GetColumnValue(source_row, ManifestDataHolder.GetString2(128439))}
                        copyBack = New Boolean() {ManifestKeyHolder.GetInt(551772) <> 0}
                        ' These mapping row columns go by reference; any write-back is stored into
                        ' r_map.
                        MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(551776) <> 0)
                        If copyBack(0) Then
                            RowValueWriter.SetRowValue(source_row, ManifestDataHolder.GetString2(128439), args(0))
                        End If
                        source_row = r_map
                        args = New Object() {RowFieldReader.GetColumnValue(source_row, ManifestDataHolder.GetString2(219702))}
                        copyBack = New Boolean() {ManifestKeyHolder.GetInt(551804) <> 0}
                        MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(551808) <> 0)
                        If copyBack(0) Then
                            RowValueWriter.SetRowValue(source_row, ManifestDataHolder.GetString2(219702), args(0))
                        End If
                        args = New Object() {macro_type}
                        copyBack = New Boolean() {ManifestKeyHolder.GetInt(551836) <> 0}
                        MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(551840) <> 0)
                        If copyBack(0) Then
                            macro_type = CStr(ValueTypeChanger.ChangeType(args(0), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                        End If
                        ' The fourth ExportData-derived value, again cleaned and formatted as a
                        ' number.
                        MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(32923), New Object() {NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(dr_special_item, ManifestDataHolder.GetString2(148082))))}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(551860) <> 0)
                        ' The text cell uses the ExportData text when it is non-empty. Otherwise
                        ' it takes another cell's text with five ManifestDataHolder substrings
                        ' removed, each Replace working on the previous result, so the removal
                        ' order matters.
                        If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(dr_special_item, ManifestDataHolder.GetString2(27604)))), "", ManifestKeyHolder.GetInt(551864) <> 0) <> 0 Then
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(added_node.Cells, ManifestKeyHolder.GetInt(551868)), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(dr_special_item, ManifestDataHolder.GetString2(27604)))))
                        Else
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(added_node.Cells, ManifestKeyHolder.GetInt(551872)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(added_node.Cells, ManifestKeyHolder.GetInt(551876))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                        End If
                    Else
                        ' Same four-way choice as in the ExportData branch, made without a special
                        ' item row.
                        If NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(r_map, ManifestDataHolder.GetString2(219702)))) = ManifestKeyHolder.GetConstant(551880) Then
                            args = New Object() {macro_type}
                            copyBack = New Boolean() {ManifestKeyHolder.GetInt(551904) <> 0}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(551908) <> 0)
                            If copyBack(0) Then
                                macro_type = CStr(ValueTypeChanger.ChangeType(args(0), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                            End If
                        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(macro_type)), ManifestDataHolder.GetString2(368621), ManifestKeyHolder.GetInt(551920) <> 0) = 0 Then
                            MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestDataHolder.GetString2(218228)}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(551932) <> 0)
                        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(macro_type)), ManifestDataHolder.GetString2(368626), ManifestKeyHolder.GetInt(551936) <> 0) = 0 Then
                            MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestDataHolder.GetString2(218210)}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(551948) <> 0)
                        Else
                            args = New Object() {macro_type}
                            copyBack = New Boolean() {ManifestKeyHolder.GetInt(551968) <> 0}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(551972) <> 0)
                            If copyBack(0) Then
                                macro_type = CStr(ValueTypeChanger.ChangeType(args(0), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                            End If
                        End If
                        ' ManifestKeyHolder constants stand in for the two ExportData values used
                        ' in the other branch.
                        MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(218048), New Object() {ManifestKeyHolder.GetInt(551992)}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(551996) <> 0)
                        MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(218048), New Object() {ManifestKeyHolder.GetInt(552008)}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(552012) <> 0)
                        args = New Object() {str_full_path}
                        copyBack = New Boolean() {ManifestKeyHolder.GetInt(552032) <> 0}
                        MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(552036) <> 0)
                        If copyBack(0) Then
                            str_full_path = CStr(ValueTypeChanger.ChangeType(args(0), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                        End If
                        source_row = r_map
                        args = New Object() {RowFieldReader.GetColumnValue(source_row, ManifestDataHolder.GetString2(128439))}
                        copyBack = New Boolean() {ManifestKeyHolder.GetInt(552064) <> 0}
                        MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(552068) <> 0)
                        If copyBack(0) Then
                            RowValueWriter.SetRowValue(source_row, ManifestDataHolder.GetString2(128439), args(0))
                        End If
                        source_row = r_map
                        args = New Object() {RowFieldReader.GetColumnValue(source_row, ManifestDataHolder.GetString2(219702))}
                        copyBack = New Boolean() {ManifestKeyHolder.GetInt(552096) <> 0}
                        MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(552100) <> 0)
                        If copyBack(0) Then
                            RowValueWriter.SetRowValue(source_row, ManifestDataHolder.GetString2(219702), args(0))
                        End If
                        args = New Object() {macro_type}
                        copyBack = New Boolean() {ManifestKeyHolder.GetInt(552128) <> 0}
                        MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(552132) <> 0)
                        If copyBack(0) Then
                            macro_type = CStr(ValueTypeChanger.ChangeType(args(0), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                        End If
                        ' Constant in place of the fourth ExportData value.
                        MemberInvoker.CallMember(NodeAccessor.GetCells(added_node), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestKeyHolder.GetInt(552152)}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(552156) <> 0)
                        ' With no ExportData text to prefer, the text cell is always derived by
                        ' stripping the five substrings.
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(added_node.Cells, ManifestKeyHolder.GetInt(552160)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(added_node.Cells, ManifestKeyHolder.GetInt(552164))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                    End If
                    ' FillNodeValue runs after every cell has been added and before the styling,
                    ' lookups and amount sums below read those cells.
                    FillNodeValue(added_node)
                    ' The node is styled only when each of three substring tests on the same
                    ' mapping column gives the 0/1 result ManifestKeyHolder expects. `And`
                    ' evaluates all three tests every time.
                    If (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(r_map, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(552168)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(r_map, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(552172)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(r_map, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(158501)), 1, 0) = ManifestKeyHolder.GetInt(552176)) Then
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(added_node), NodeStyleColorProvider.CreateDefault())
                    End If
                    Dim has_link As Boolean = StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(added_node.Cells, ManifestKeyHolder.GetInt(552180))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(368631)))
                    ' NodeIndexPaths keeps the first index path per key. A later node whose key
                    ' cell holds the same value leaves the earlier path in place.
                    If HashLookup.GetValue(NodeIndexPaths, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(added_node), New Object() {ManifestKeyHolder.GetInt(552192)}, Nothing))) Is Nothing Then
                        HashAdder.AddEntry(NodeIndexPaths, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(added_node), New Object() {ManifestKeyHolder.GetInt(552204)}, Nothing)), tgv_Taxonomy.FullIndexPath(added_node))
                    End If
                    Dim dr_label As DataRow
                    ' The cell is cleared inside the Try before the lookup, so a failed or empty
                    ' lookup leaves it blank rather than holding an earlier value. Rows match on
                    ' the node's key cell plus AppSettings.DefaultDateFormat as a second filter
                    ' value.
                    Try
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(added_node.Cells, ManifestKeyHolder.GetInt(552208)), "")
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(added_node), New Object() {ManifestKeyHolder.GetInt(552220)}, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.DefaultDateFormat)).Length > ManifestKeyHolder.GetInt(552224) Then
                            dr_label = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(added_node), New Object() {ManifestKeyHolder.GetInt(552236)}, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.DefaultDateFormat))(ManifestKeyHolder.GetInt(552240))
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(added_node.Cells, ManifestKeyHolder.GetInt(552244)), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(dr_label, ManifestDataHolder.GetString2(19943)))))
                        End If
                    Catch ex As Exception
                    End Try
                    Dim dr_current_label As DataRow
                    ' Same lookup as above, filtered on AppSettings.DefaultNumberFormat and
                    ' written to a different cell.
                    Try
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(added_node.Cells, ManifestKeyHolder.GetInt(552248)), "")
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(added_node), New Object() {ManifestKeyHolder.GetInt(552260)}, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.DefaultNumberFormat)).Length > ManifestKeyHolder.GetInt(552264) Then
                            dr_current_label = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(added_node), New Object() {ManifestKeyHolder.GetInt(552276)}, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.DefaultNumberFormat))(ManifestKeyHolder.GetInt(552280))
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(added_node.Cells, ManifestKeyHolder.GetInt(552284)), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(dr_current_label, ManifestDataHolder.GetString2(19943)))))
                        End If
                    Catch ex As Exception
                    End Try
                    ' Sums the amount column of every matching row: each pass reads one cell, adds
                    ' the row's amount and writes to another. When both indexes name the same cell
                    ' and it starts at 0, rows of 100.5 and 20 leave 120.5. With no rows the cell
                    ' is not touched.
                    Dim original_rows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(added_node), New Object() {ManifestKeyHolder.GetInt(552296)}, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.DefaultDateFormat))
                    Dim amount_row As DataRow
                    For Each amount_row In original_rows
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(added_node.Cells, ManifestKeyHolder.GetInt(552304)), DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(added_node.Cells, ManifestKeyHolder.GetInt(552308)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(amount_row, ManifestDataHolder.GetString2(21383))))
                    Next
                    ' The same summing, filtered on AppSettings.DefaultNumberFormat and applied to
                    ' a second pair of cells.
                    Dim current_rows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(added_node), New Object() {ManifestKeyHolder.GetInt(552324)}, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.DefaultNumberFormat))
                    For Each current_row As DataRow In current_rows
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(added_node.Cells, ManifestKeyHolder.GetInt(552332)), DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(added_node.Cells, ManifestKeyHolder.GetInt(552336)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(current_row, ManifestDataHolder.GetString2(21383))))
                    Next
                    ' The counter advances after the cells are filled. The dt_taxonomy row and the
                    ' recursive call both see the new value, and the call receives it as
                    ' i_start_number.
                    _rowCounter += ManifestKeyHolder.GetInt(552344)
                    ' The value order must match dt_taxonomy's column order. added_node.Parent is
                    ' n_child_node here, so its cells supply the parent's key and one other value.
                    RowAdder.AddRow(RowCollectionProvider.GetRows(dt_taxonomy), New Object() {
                        _rowCounter,
                        DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(r_map, ManifestDataHolder.GetString2(26016))),
                        App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(added_node.Parent), New Object() {ManifestKeyHolder.GetInt(552372)}, Nothing),
                        DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(r_map, ManifestDataHolder.GetString2(128536))),
                        RowFieldReader.GetColumnValue(r_map, ManifestDataHolder.GetString2(21130)),
                        RowFieldReader.GetColumnValue(r_map, ManifestDataHolder.GetString2(128399)),
                        RowFieldReader.GetColumnValue(r_map, ManifestDataHolder.GetString2(28060)),
                        App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(added_node), New Object() {ManifestKeyHolder.GetInt(552404)}, Nothing),
                        "",
                        sibling_text,
                        relation,
                        NumberConverter.Format(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(added_node.Cells, ManifestKeyHolder.GetInt(552424))))),
                        RowFieldReader.GetColumnValue(r_map, ManifestDataHolder.GetString2(27604)),
                        CellAccessor.GetValue(CellCollectionAccessor.GetCell(added_node.Parent.Cells, ManifestKeyHolder.GetInt(552436)))})
                    ' AcceptChanges after every add marks all dt_taxonomy rows unchanged, so
                    ' RowState cannot identify rows added during this walk.
                    TableChangesAccepter.AcceptChanges(dt_taxonomy)
                    ' Depth-first: this node's subtree is built before the next mapping row. The
                    ' index comes from r_map, macro_type from a cell of the new node, and
                    ' _rowCounter from the start number.
                    BuildTreeNodes(added_node, IntConverter.ToInteger(RowFieldReader.GetColumnValue(r_map, ManifestDataHolder.GetString2(26016))), dt_source, SessionState.Clean(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(added_node), New Object() {ManifestKeyHolder.GetInt(552448)}, Nothing)), i_disclosure_type, _rowCounter, sibling_text, relation)
                    ' Styled after the subtree exists, because only the recursive call can give
                    ' this node children.
                    If added_node.HasChildren Then
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(added_node), NodeStyleColorProvider.CreateDefault())
                    End If
                Catch ex As Exception
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the alternativename of the first dt_mapping row whose entryId is n and whose
    ''' objecttype is 'Element'.
    ''' </summary>
    Private Function LookupDescription(n As String) As String

        Dim altname As String = ""
        ' An empty n skips the lookup and returns "".
        If Not n = "" Then
            ' n is placed between single quotes inside the Select filter, so its text must form a
            ' valid literal in a DataTable filter expression. At least one row must match, because
            ' row (0) is read without a length check.
            altname = dt_mapping.Select("entryId='" & n & "' and objecttype='Element'")(0)("alternativename")
        End If
        Return altname
    End Function

End Class
