' Fills the tree grid tgv_taxonomy in two ways. One is from a DataTable of rows: each row that
' passes a set of text tests gets a top-level node, its cells are filled through late-bound member
' calls, and the node is registered in two hashtables. The other is from an XML document: each XML
' node becomes a grid node, recursively, and nodes whose XML counterpart has no children are
' removed again. The Button1 click handler reloads _dataSet, asks for a file and runs the XML
' path. Both paths read tables from _dataSet, so the dataset must be loaded before either runs.
Imports System.Xml
Imports AdvancedDataGridView

Partial Public Class Frm_CustomCalSchema
    Inherits System.Windows.Forms.Form

#Region "Private Var."
#End Region

    ''' <summary>
    ''' Rebuilds the grid from eltCOA and resets _hashtable3 and _expandedNodes, so nothing
    ''' registered by an earlier build survives. A row that throws is counted and reported once
    ''' after the loop. A failure while filling cells is swallowed inside the row and is not
    ''' counted. _currentNodeName and _currentParentCode are fields, so their values carry from one
    ''' row to the next and outlive the call.
    ''' </summary>
    Private Sub BuildTaxonomyTree(eltCOA As DataTable)


        ' This outer Try covers LoadSchemaTables and the setup. A failure there ends the build,
        ' shows its message and can leave the grid empty.
        Try
            ' Schema tables are loaded before the grid is cleared, so a failure here leaves the
            ' existing nodes untouched.
            LoadSchemaTables()

            tgv_taxonomy.Nodes.Clear()
            ' Fresh tables replace the old ones rather than being emptied, so any other holder of
            ' the previous instances keeps the old entries.
            _hashtable3 = AppHelpers.HashtableFactory.Create()
            _expandedNodes = AppHelpers.HashtableFactory.Create()

            Dim foundNode() As DataRow
            ' The rows come from eltCOA with an empty filter expression, and they are walked in
            ' the order this helper returns them.
            foundNode = AppHelpers.RowSelector2.Select(eltCOA, "")
            Dim failedRows As Integer = 0


            ' The loop's start index and step both come from lookups rather than from 0 and 1, so
            ' the set of rows visited depends on those values.
            For i1 As Integer = AppHelpers.EnumLookup.GetInt(427404) To foundNode.Length - 1 Step AppHelpers.EnumLookup.GetInt(427808)

                Dim ROW_ As DataRow = foundNode(i1)
                Try
                    ' A flag is True when the low byte of the looked-up value is nonzero; for
                    ' example &H100 And &HFF gives 0, so the result would be False. The same test
                    ' is repeated at the top of each row.
                    Dim isLast As Boolean = (AppHelpers.EnumLookup.GetInt(427408) And &HFF) <> 0

                    ' A row enters this block only when all seven Contains tests on the same
                    ' column match their expected flags. Each test turns its Boolean into 1 or 0
                    ' and compares it with a looked-up integer. Because VB's And does not
                    ' short-circuit, all seven tests run and the column is read seven times per
                    ' row.
                    If (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.ManifestDataHolder.GetString2(129509)), 1, 0) = AppHelpers.EnumLookup.GetInt(427412)) _
                    And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.ManifestDataHolder.GetString2(158472)), 1, 0) = AppHelpers.EnumLookup.GetInt(427416)) _
                    And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.ManifestDataHolder.GetString2(158501)), 1, 0) = AppHelpers.EnumLookup.GetInt(427420)) _
                    And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(135311))), 1, 0) = AppHelpers.EnumLookup.GetInt(427424)) _
                    And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(135176))), 1, 0) = AppHelpers.EnumLookup.GetInt(427428)) _
                    And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(158534))), 1, 0) = AppHelpers.EnumLookup.GetInt(427432)) _
                    And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(158565))), 1, 0) = AppHelpers.EnumLookup.GetInt(427436)) Then

                        ' isLast is set again only for rows that pass the seven tests. For other
                        ' rows it keeps the value set at the top of the iteration, and it later
                        ' decides whether a childless node is registered.
                        isLast = (AppHelpers.EnumLookup.GetInt(427440) And &HFF) <> 0
                        ' The row is skipped when all four tests hold. The first counts matching
                        ' rows in another _dataSet table, using a filter built from this row's
                        ' value, against a looked-up limit. The second compares a formatted number
                        ' with a constant. The third masks a string comparison to an unsigned
                        ' 32-bit value, so a result of -1 becomes 4294967295 and counts as greater
                        ' than any smaller non-negative limit. The fourth is a Contains test.
                        If (If(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(20559)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(26326), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(26016))))))).Length < AppHelpers.EnumLookup.GetInt(427444), 1, 0) = AppHelpers.EnumLookup.GetInt(427448)) _
                        And (If(AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(128456))))) = AppHelpers.EnumLookup.GetConstant(427452), 1, 0) = AppHelpers.EnumLookup.GetInt(427460)) _
                        And ((CLng(AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(219576)))))), AppHelpers.ManifestDataHolder.GetString2(19952), AppHelpers.EnumLookup.GetInt(427464) <> 0)) And &HFFFFFFFFL) > (CLng(AppHelpers.EnumLookup.GetInt(427468)) And &HFFFFFFFFL)) _
                        And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(213846))), 1, 0) = AppHelpers.EnumLookup.GetInt(427472)) Then
                            ' A skipped row gets no grid node and no hashtable entries.
                            Continue For
                        End If
                    End If

                    ' The key form of the row's value is tested for a normalized key string with
                    ' Contains.
                    Dim IsAbstract As Boolean = AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(21130)))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(459326)))

                    ' _currentNodeName changes only when this column is non-empty. A row with an
                    ' empty value therefore inherits the name from the most recent row that had
                    ' one, and that name is what gets stored in _expandedNodes below.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(157765))))), "", AppHelpers.EnumLookup.GetInt(427476) <> 0) <> 0 Then
                        _currentNodeName = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(157765)))
                    End If

                    ' An empty node is appended. The node written to from here on is item, which
                    ' is read back by position from the end of the top-level collection, not
                    ' node_.
                    Dim node_ As AdvancedDataGridView.TreeGridNode = tgv_taxonomy.Nodes.Add("")
                    Dim item As AdvancedDataGridView.TreeGridNode = tgv_taxonomy.Nodes(tgv_taxonomy.Nodes.Count - AppHelpers.EnumLookup.GetInt(427480))
                    Dim FullNamethai As String = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(21130)))

                    ' For rows whose column matches the fixed string, the parent code is
                    ' remembered in the field. The display name is then cut to the text that
                    ' starts at the marker's index plus a looked-up offset.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(219576)))))), AppHelpers.ManifestDataHolder.GetString2(19952), AppHelpers.EnumLookup.GetInt(427484) <> 0) = 0 Then
                        _currentParentCode = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(27604)))
                        FullNamethai = AppHelpers.StringConverter2.AsString(AppHelpers.StringSlicer.Substring(FullNamethai, AppHelpers.IndexFinder.IndexOf(FullNamethai, AppHelpers.ManifestDataHolder.GetString2(26361)) + AppHelpers.EnumLookup.GetInt(427488)))
                    End If

                    ' The display name goes into the cell chosen by the looked-up index, and the
                    ' node's Tag receives a new style object.
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(item.Cells, AppHelpers.EnumLookup.GetInt(427492)), FullNamethai)
                    AppHelpers.NodeTagSetter.SetTag(item, AppHelpers.ListFactory.CreateStyle())

                    ' Late-bound call on the node's cells, with one argument taken from the row.
                    ' The copyBack array lets the call report that it changed the argument. Only
                    ' then is the changed value written back into the same row column, so the
                    ' DataTable can be modified as a side effect of filling the grid.
                    Dim args As Object() = New Object(AppHelpers.EnumLookup.GetInt(427496) - 1) {}
                    args(AppHelpers.EnumLookup.GetInt(427500)) = AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(26016))
                    Dim copyBack As Boolean() = New Boolean(AppHelpers.EnumLookup.GetInt(427504) - 1) {}
                    copyBack(AppHelpers.EnumLookup.GetInt(427508)) = AppHelpers.EnumLookup.GetInt(427512) <> 0
                    AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(item), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(427516) <> 0)
                    If copyBack(AppHelpers.EnumLookup.GetInt(427520)) Then
                        AppHelpers.RowValueWriter.SetRowValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(26016), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(427524)))))
                    End If

                    ' The item code read here is the key for the lookup table below and is also
                    ' passed to the cell calls in both branches.
                    Dim acc_item_code_ As String = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(21113)))

                    ' Everything in this Try is best-effort. An exception leaves the node with
                    ' whatever cells were already set, adds nothing to failedRows, and processing
                    ' continues with the hashtable registration.
                    Try
                        ' The same display name is written again, this time to the cell chosen by
                        ' a second looked-up index.
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(item.Cells, AppHelpers.EnumLookup.GetInt(427528)), FullNamethai)

                        ' The branch depends on whether the other table holds more matching rows
                        ' than a looked-up threshold. The filter is built from the item code
                        ' placed between two fixed strings, and the same Select is run again on
                        ' the next line to take one row by a looked-up position.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(218055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(218078), AppHelpers.SessionState.ToStr(CObj(acc_item_code_)), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(427532) Then
                            Dim tagRow As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(218055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(218078), AppHelpers.SessionState.ToStr(CObj(acc_item_code_)), AppHelpers.ManifestDataHolder.GetString2(12688)))(AppHelpers.EnumLookup.GetInt(427536))

                            ' The item code is passed by late binding. If the call flags a change,
                            ' the new value is converted back to String and replaces the local
                            ' code only; the row is not updated.
                            args = New Object(AppHelpers.EnumLookup.GetInt(427540) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(427544)) = acc_item_code_
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(427548) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(427552)) = AppHelpers.EnumLookup.GetInt(427556) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(item), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(427560) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(427564)) Then
                                acc_item_code_ = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(427568))), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If

                            ' In this branch the label value from the row is passed without a
                            ' copyBack array, so any change the call makes is not written back.
                            ' The Else branch below passes the same column with copyBack and may
                            ' update the row.
                            Dim labelArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(427572) - 1) {}
                            labelArgs(AppHelpers.EnumLookup.GetInt(427576)) = AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(128439))))
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(item), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), labelArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(427580) <> 0)
                        Else
                            ' Same code call as in the matching branch. The difference between the
                            ' two branches is only how the label column is passed.
                            args = New Object(AppHelpers.EnumLookup.GetInt(427584) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(427588)) = acc_item_code_
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(427592) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(427596)) = AppHelpers.EnumLookup.GetInt(427600) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(item), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(427604) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(427608)) Then
                                acc_item_code_ = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(427612))), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If

                            ' The raw column value is passed here, not a cleaned one. A flagged
                            ' change is unwrapped twice and stored back into the row.
                            args = New Object(AppHelpers.EnumLookup.GetInt(427616) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(427620)) = AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(128439))
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(427624) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(427628)) = AppHelpers.EnumLookup.GetInt(427632) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(item), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(427636) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(427640)) Then
                                AppHelpers.RowValueWriter.SetRowValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(128439), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(427644)))))
                            End If
                        End If

                        ' The type column is compared with two fixed strings. Either match sends a
                        ' fixed replacement text through the same member. Anything else passes the
                        ' row's own value and may write a changed value back.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218199), AppHelpers.EnumLookup.GetInt(427648) <> 0) = 0 Then
                            Dim typeArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(427652) - 1) {}
                            typeArgs(AppHelpers.EnumLookup.GetInt(427656)) = AppHelpers.ManifestDataHolder.GetString2(218210)
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(item), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), typeArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(427660) <> 0)
                        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218215), AppHelpers.EnumLookup.GetInt(427664) <> 0) = 0 Then
                            Dim typeArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(427668) - 1) {}
                            typeArgs(AppHelpers.EnumLookup.GetInt(427672)) = AppHelpers.ManifestDataHolder.GetString2(218228)
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(item), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), typeArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(427676) <> 0)
                        Else
                            args = New Object(AppHelpers.EnumLookup.GetInt(427680) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(427684)) = AppHelpers.RowFieldReader.GetColumnValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(427688) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(427692)) = AppHelpers.EnumLookup.GetInt(427696) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(item), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(427700) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(427704)) Then
                                AppHelpers.RowValueWriter.SetRowValue(ROW_, AppHelpers.ManifestDataHolder.GetString2(218176), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(427708)))))
                            End If
                        End If
                    Catch ex As Exception
                    End Try

                    ' Registration of the node depends on it having children, or, when it has
                    ' none, on isLast being False. A childless node with isLast True is added to
                    ' the grid but never registered.
                    If item.HasChildren = True Then
                        ' Only nodes with children get the default-colour treatment, applied
                        ' through their default cell style.
                        AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(item), AppHelpers.NodeStyleColorProvider.CreateDefault())

                        ' The key is the value of a cell read by a late-bound index. When the key
                        ' is already present the existing entry is kept, so for duplicate keys the
                        ' first row wins.
                        Dim keyArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(427712) - 1) {}
                        keyArgs(AppHelpers.EnumLookup.GetInt(427716)) = AppHelpers.EnumLookup.GetInt(427720)
                        If AppHelpers.HashLookup.GetValue(_hashtable3, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(item), keyArgs, Nothing))) Is Nothing Then
                            keyArgs = New Object(AppHelpers.EnumLookup.GetInt(427724) - 1) {}
                            keyArgs(AppHelpers.EnumLookup.GetInt(427728)) = AppHelpers.EnumLookup.GetInt(427732)
                            ' The value stored is the node's full index path in the grid. It is
                            ' taken after the node was added, so it reflects the node's position
                            ' at that moment.
                            AppHelpers.HashAdder.AddEntry(_hashtable3, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(item), keyArgs, Nothing)), tgv_taxonomy.FullIndexPath(item))
                        End If

                        ' A second table is keyed by the same kind of cell value but stores
                        ' _currentNodeName, which may have come from an earlier row, as noted
                        ' above.
                        keyArgs = New Object(AppHelpers.EnumLookup.GetInt(427736) - 1) {}
                        keyArgs(AppHelpers.EnumLookup.GetInt(427740)) = AppHelpers.EnumLookup.GetInt(427744)
                        If AppHelpers.HashLookup.GetValue(_expandedNodes, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(item), keyArgs, Nothing))) Is Nothing Then
                            keyArgs = New Object(AppHelpers.EnumLookup.GetInt(427748) - 1) {}
                            keyArgs(AppHelpers.EnumLookup.GetInt(427752)) = AppHelpers.EnumLookup.GetInt(427756)
                            AppHelpers.HashAdder.AddEntry(_expandedNodes, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(item), keyArgs, Nothing)), _currentNodeName)
                        End If
                    ElseIf Not isLast Then

                        ' Same two registrations as the branch above, without the colour change,
                        ' for childless nodes when isLast is False.
                        Dim keyArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(427760) - 1) {}
                        keyArgs(AppHelpers.EnumLookup.GetInt(427764)) = AppHelpers.EnumLookup.GetInt(427768)
                        If AppHelpers.HashLookup.GetValue(_hashtable3, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(item), keyArgs, Nothing))) Is Nothing Then
                            keyArgs = New Object(AppHelpers.EnumLookup.GetInt(427772) - 1) {}
                            keyArgs(AppHelpers.EnumLookup.GetInt(427776)) = AppHelpers.EnumLookup.GetInt(427780)
                            AppHelpers.HashAdder.AddEntry(_hashtable3, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(item), keyArgs, Nothing)), tgv_taxonomy.FullIndexPath(item))
                        End If

                        keyArgs = New Object(AppHelpers.EnumLookup.GetInt(427784) - 1) {}
                        keyArgs(AppHelpers.EnumLookup.GetInt(427788)) = AppHelpers.EnumLookup.GetInt(427792)
                        If AppHelpers.HashLookup.GetValue(_expandedNodes, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(item), keyArgs, Nothing))) Is Nothing Then
                            keyArgs = New Object(AppHelpers.EnumLookup.GetInt(427796) - 1) {}
                            keyArgs(AppHelpers.EnumLookup.GetInt(427800)) = AppHelpers.EnumLookup.GetInt(427804)
                            AppHelpers.HashAdder.AddEntry(_expandedNodes, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(item), keyArgs, Nothing)), _currentNodeName)
                        End If

                    End If
                Catch ex As Exception
                    ' Only failures outside the inner Try are counted. The row's node may already
                    ' be in the grid, so the count does not match the number of missing nodes.
                    failedRows += 1
                End Try

            Next
            ' A single summary message is shown after all rows, instead of one message per failing
            ' row.
            If failedRows > 0 Then
                MessageBox.Show(failedRows & " row(s) could not be loaded into the taxonomy.")
            End If
        Catch ex As Exception
            ' Reached for failures in the schema load, the reset or the row selection. Nodes added
            ' before the failure remain.
            MessageBox.Show(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Rebuilds the grid from the XML document. Each child node the helper returns for the document
    ''' becomes a top-level node, and its subtree is built by LoadChildNodes. Any failure in
    ''' clearing or enumerating is swallowed with no message.
    ''' </summary>
    Private Sub LoadTaxonomy(xml As XmlDocument)


        ' Each top-level item has its own Try, so one failing item is reported and the items
        ' after it are still loaded, as LoadChildNodes does for each child.
        Try
            ' Clearing happens first, so a document with no children leaves an empty grid.
            tgv_taxonomy.Nodes.Clear()
            For Each oItem As XmlNode In AppHelpers.ChildNodesReader.GetChildNodes(xml)
                Try
                    ' The new node is then taken back by position from the end of the grid's own
                    ' collection, and that node is the one filled.
                    Dim intt1 As TreeGridNode = tgv_taxonomy.Nodes.Add(New Object(AppHelpers.EnumLookup.GetInt(427812) - 1) {}) 'Barameter is array of element in treegridview

                    Dim intt2 As TreeGridNode
                    intt2 = tgv_taxonomy.Nodes(tgv_taxonomy.Nodes.Count - AppHelpers.EnumLookup.GetInt(427816))
                    ' The node's inner text becomes the first visible value. For an element with
                    ' nested elements, that text includes the text of all its descendants.
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(intt2.Cells, AppHelpers.EnumLookup.GetInt(427820)), AppHelpers.NodeInnerTextReader.GetNodeText(oItem))

                    ' Top-level nodes are tagged with FullPathSpecial, while child nodes are
                    ' tagged with FullPath and an empty string. Code reading the Tag has to handle
                    ' both forms.
                    AppHelpers.NodeTagSetter.SetTag(intt2, tgv_taxonomy.FullPathSpecial(intt2))

                    ' Recursion runs inside this item's Try, so an exception from deep in the
                    ' subtree is reported here, once per top-level item.
                    LoadChildNodes(intt2, oItem)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

            Next
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Mirrors the XML subtree under current_item, one grid level per XML level. After its children
    ''' are processed, current_item itself is removed when its XML node has no children, so only XML
    ''' nodes that have children stay in the grid.
    ''' </summary>
    Private Sub LoadChildNodes(current_item As TreeGridNode, current_xml As XmlNode)

        ' Each child has its own Try with an empty Catch. A failing child, together with whatever
        ' part of its subtree was built, is left as is, with no message, and its siblings still
        ' load.
        For Each oItem As XmlNode In AppHelpers.ChildNodesReader.GetChildNodes(current_xml)
            Try
                Dim intt1 As TreeGridNode = current_item.Nodes.Add(New Object(AppHelpers.EnumLookup.GetInt(427824) - 1) {}) 'Barameter is array of element in treegridview


                Dim intt2 As TreeGridNode = current_item.Nodes(current_item.Nodes.Count - AppHelpers.EnumLookup.GetInt(427828))
                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(intt2.Cells, AppHelpers.EnumLookup.GetInt(427832)), AppHelpers.NodeInnerTextReader.GetNodeText(oItem))
                AppHelpers.NodeTagSetter.SetTag(intt2, tgv_taxonomy.FullPath(intt2, ""))

                ' A node is recoloured when the table holds more matching rows than a looked-up
                ' threshold. The filter value is the string form of what NodeAccessor.GetCells
                ' returns for the node, placed between two fixed strings.
                If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(307736)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12669), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.NodeAccessor.GetCells(intt2))), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(427836) Then
                    AppHelpers.StyleAppearanceSetter.SetColor(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(intt2), AppHelpers.EmptyBackColorProvider.GetValue())
                End If

                ' The recursive call comes after colouring, so a child that is removed later for
                ' having no XML children has still been coloured and queried first.
                LoadChildNodes(intt2, oItem)
            Catch ex As Exception

            End Try
        Next

        ' This test runs after the loop, so all of this node's grid children are built before it
        ' can be removed.
        If Not AppHelpers.ChildNodeChecker.HasChildNodes(current_xml) Then
            ' A top-level node has no Parent, so it is removed from the grid's own Nodes.
            Dim isDelete As Boolean = If(current_item.Parent Is Nothing, tgv_taxonomy.Nodes, current_item.Parent.Nodes).Remove(current_item)
        End If

    End Sub

    ''' <summary>
    ''' Handles Button1. It reloads the dataset, lets the user pick a file, loads the XML into the
    ''' grid and then sets the grid's visibility.
    ''' </summary>
    Private Sub LoadTaxonomyFile(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        ' The dataset is reloaded before the file is chosen, so the table lookups in
        ' LoadChildNodes see fresh data even if no file is picked.
        Me.ReloadDataSet()

        Using openFileDialog1 As OpenFileDialog = AppHelpers.OpenFileDialogFactory.Create()
            ' Whether to load depends on the file name being non-empty, not on the returned
            ' DialogResult.
            Dim ReturnValue As DialogResult = AppHelpers.DialogRunner2.Run(openFileDialog1)
            If AppHelpers.StringComparer.CompareString(AppHelpers.FileNameReader.GetFileName(openFileDialog1), "", AppHelpers.EnumLookup.GetInt(427840) <> 0) <> 0 Then
                Dim xmlDoc As XmlDocument = AppHelpers.XmlDocumentFactory.CreateXmlDocument()
                ' Load is not wrapped in a Try here. A file that fails to load leaves the
                ' exception to the caller, LoadTaxonomy is not reached, the previous tree stays,
                ' and the visibility line is skipped.
                AppHelpers.XmlLoader.Load(xmlDoc, AppHelpers.FileNameReader.GetFileName(openFileDialog1))

                Call LoadTaxonomy(xmlDoc)
            End If
        End Using

        ' Visibility is set from a looked-up value whenever the method gets this far, including
        ' when no file was chosen.
        AppHelpers.VisibilitySetter.SetVisible(tgv_taxonomy, AppHelpers.EnumLookup.GetInt(427844) <> 0)
    End Sub

    ''' <summary>
    ''' Declares a Sub delegate type with no parameters, nested in the form class.
    ''' </summary>
    Public Delegate Sub DoProcess()

End Class
