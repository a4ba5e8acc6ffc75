' Builds a tree of grid nodes from the rows of a taxonomy DataTable, starting at a given node and
' going down recursively. For the current key, each matching row becomes a child node, and its
' cells are filled from the row, from lookup tables in ModelDataSet and from member calls on the
' node's cells. The method then calls itself with a key read from that row. Each new node is
' numbered from the shared _rowCounter, registered in _itemIndexes and written as a row of
' dt_taxonomy before its own children are built, so numbering follows the order nodes are created
' across the whole tree. ModelDataSet, tgv_Taxonomy, dt_taxonomy, _itemIndexes and _activeTab must
' be ready before the first call, and a small helper maps a text to a column value of another
' ModelDataSet table.
Partial Public Class frm_GenerateXml2015
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Three cases are tried in order. The first is a start node that already has children. The
    ''' second is a key whose row count in taxonomyTable equals one looked-up constant, which
    ''' re-keys and retries on the same node. Otherwise the main path adds one child per matching
    ''' row. k is turned into text by IndexFormatter and used as the filter value on a
    ''' manifest-named column, so the same k selects the same rows each time. tableCounter and
    ''' parentContextCounter default to 2 and 0, and tableCounter is passed unchanged to every
    ''' nested call.
    ''' </summary>
    Private Sub BuildTaxonomyNodes(ByVal StartNode As AdvancedDataGridView.TreeGridNode, ByVal k As Integer, ByVal taxonomyTable As DataTable, ByVal label_Roles As String, Optional ByVal tableCounter As Integer = 2, Optional ByVal parentContextCounter As Integer = 0, Optional ByVal parentName As String = "", Optional ByVal parentdimName As String = "")
        ' A node that already has children is not rebuilt. Each existing child is walked with the
        ' same k, and its child collection is passed to ChildNodeAdder.AddNode only after that
        ' child's own subtree has been processed.
        If StartNode.HasChildren Then
            For Each CurrentNode As AdvancedDataGridView.TreeGridNode In StartNode.Nodes
                ' Each child gets the parent's k, not a key of its own. A child without children
                ' of its own therefore falls into the other two cases with this same k, so it can
                ' receive new child nodes built from the rows of k.
                BuildTaxonomyNodes(CurrentNode, k, taxonomyTable, label_Roles, tableCounter, parentContextCounter, parentName, parentdimName)
                If CurrentNode.HasChildren Then
                    ' The style call receives the child's default cell style and a new default
                    ' value from NodeStyleColorProvider. It runs only after the child's own walk
                    ' has finished and only if the child still has children.
                    AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(CurrentNode), AppHelpers.NodeStyleColorProvider.CreateDefault())
                End If
            Next
        ElseIf AppHelpers.RowSelector2.Select(taxonomyTable, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(26021), AppHelpers.IndexFormatter.ToText(k))).Length = AppHelpers.EnumLookup.GetInt(579272) Then
            ' The rows for k are selected a second time and one row is picked by a looked-up
            ' position. Its key column, the same column later parsed for the recursive call of
            ' each new node, is converted with ToInteger to become the new key. Every other
            ' argument passes through unchanged, so StartNode is retried with that key.
            BuildTaxonomyNodes(StartNode, AppHelpers.IntConverter.ToInteger(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(taxonomyTable, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(26021), AppHelpers.IndexFormatter.ToText(k)))(AppHelpers.EnumLookup.GetInt(579276)), AppHelpers.ManifestDataHolder.GetString2(26016))), taxonomyTable, label_Roles, tableCounter, parentContextCounter, parentName, parentdimName)
            ' When the retry has created children under StartNode, the style call is applied to
            ' StartNode and the method returns. With no children it reaches the end of the method
            ' as well.
            If StartNode.HasChildren Then
                AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(StartNode), AppHelpers.NodeStyleColorProvider.CreateDefault())
                Exit Sub
            End If
        Else
            ' The Else path first checks for a special case: the row count for k must equal one
            ' looked-up constant and tableCounter must equal another. And does not short-circuit,
            ' so the Select runs even when tableCounter does not match. When both hold, node
            ' building is handed to AddTaxonomyNodes, and none of the per-row work below happens
            ' for this key.
            If (AppHelpers.RowSelector2.Select(taxonomyTable, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(26021), AppHelpers.IndexFormatter.ToText(k))).Length = AppHelpers.EnumLookup.GetInt(579280)) And (tableCounter = AppHelpers.EnumLookup.GetInt(579284)) Then
                ' AddTaxonomyNodes receives the active tab and, in the position where parentName
                ' would go, the text of one of StartNode's cells rather than the parentName
                ' parameter. parentContextCounter and parentdimName are passed as received.
                AddTaxonomyNodes(StartNode, _activeTab, taxonomyTable, parentContextCounter, AppHelpers.StringConverter.ToText(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(StartNode.Cells, AppHelpers.EnumLookup.GetInt(579288)))), parentdimName)
                Exit Sub
            End If
            ' Each row matching k becomes one child of StartNode, in the order Select returns
            ' them. The whole body sits in a Try with an empty Catch. If any step throws, the rest
            ' of that row's work is skipped without notice and the loop moves to the next row, so
            ' a node can stay in the grid without its dt_taxonomy row, index entry or subtree.
            For Each myRow As DataRow In AppHelpers.RowSelector2.Select(taxonomyTable, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(26021), AppHelpers.IndexFormatter.ToText(k)))
                Try
                    ' args, copyBack and indexArgs are rebuilt before each member call or cell
                    ' read, so no call sees another call's arguments or flags. sourceRow names the
                    ' DataRow into which a copied-back value is written.
                    Dim args As Object()
                    Dim copyBack As Boolean()
                    Dim indexArgs As Object()
                    Dim sourceRow As DataRow

                    ' hasMember records whether the row's value in the column that also becomes
                    ' the new node's first cell value contains a manifest string. Both sides are
                    ' normalized before the substring test.
                    Dim hasMember As Boolean = AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(myRow, AppHelpers.ManifestDataHolder.GetString2(21130)))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(459213)))
                    ' The value array is sized by a looked-up count and only one slot is filled.
                    ' The node therefore starts with a single cell value from the row, and the
                    ' steps below fill the remaining cells.
                    Dim nodeValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(579296) - 1) {}
                    nodeValues(AppHelpers.EnumLookup.GetInt(579300)) = AppHelpers.RowFieldReader.GetColumnValue(myRow, AppHelpers.ManifestDataHolder.GetString2(21130))
                    ' Nodes.Add with an object array creates the node with those cell values. The
                    ' node object itself is then fetched back from the collection.
                    StartNode.Nodes.Add(nodeValues)
                    ' The new node is taken from the end of StartNode's child collection, counted
                    ' back by a looked-up offset, which relies on Add placing it last.
                    Dim currentNode As AdvancedDataGridView.TreeGridNode = StartNode.Nodes(StartNode.Nodes.Count - AppHelpers.EnumLookup.GetInt(579304))
                    AppHelpers.NodeTagSetter.SetTag(currentNode, AppHelpers.ListFactory.CreateStyle())
                    ' A cell receives _rowCounter plus a looked-up amount. _rowCounter is advanced
                    ' only near the end of this row's work, so this cell uses the counter as it
                    ' stood before this node was counted, while nested calls for deeper rows see
                    ' the advanced value.
                    AppHelpers.CellSetter.SetCellValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode.Cells, AppHelpers.EnumLookup.GetInt(579308)), _rowCounter + AppHelpers.EnumLookup.GetInt(579312))

                    ' A member named by a manifest string is called on the node's cells object
                    ' with one argument taken from the row. The copyBack flag is set from a
                    ' looked-up constant before the call and read after it. When it is true, the
                    ' argument is unwrapped and written into the same column of sourceRow, a row
                    ' of taxonomyTable, so the caller's table can change here.
                    args = New Object(AppHelpers.EnumLookup.GetInt(579316) - 1) {}
                    sourceRow = myRow
                    args(AppHelpers.EnumLookup.GetInt(579320)) = AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(26016))
                    copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(579324) - 1) {}
                    copyBack(AppHelpers.EnumLookup.GetInt(579328)) = AppHelpers.EnumLookup.GetInt(579332) <> 0
                    AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(579336) <> 0)
                    If copyBack(AppHelpers.EnumLookup.GetInt(579340)) Then
                        AppHelpers.RowValueWriter.SetRowValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(26016), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(579344)))))
                    End If

                    ' FullPath is taken after the node is attached, so the path includes the new
                    ' node itself. It serves as the key for the lookup table below and is also
                    ' passed to a member call later.
                    Dim clsTableRole As String = tgv_Taxonomy.FullPath(currentNode, "")
                    ' A cell gets the row's column value, converted to a key and normalized. The
                    ' same column is read from my_Dt when a lookup row exists and is later copied
                    ' into dt_taxonomy.
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode.Cells, AppHelpers.EnumLookup.GetInt(579348)), AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(myRow, AppHelpers.ManifestDataHolder.GetString2(27604))))))
                    Dim my_Dt As DataRow
                    ' The lookup table is filtered on the node's path with FilterBuilder3. If any
                    ' row matches, the first branch fills cells from the row at a looked-up
                    ' position (my_Dt). If none match, the second branch fills the same kinds of
                    ' cells from the taxonomy row and looked-up constants. The Select is repeated
                    ' to fetch the row, so the table is scanned twice.
                    If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(218055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(218078), AppHelpers.SessionState.ToStr(clsTableRole), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(579352) Then
                        my_Dt = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(218055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(218078), AppHelpers.SessionState.ToStr(clsTableRole), AppHelpers.ManifestDataHolder.GetString2(12688)))(AppHelpers.EnumLookup.GetInt(579356))
                        ' The label choice is made in a fixed order. First, the row's column,
                        ' cleaned and formatted as a number, is compared with a looked-up
                        ' constant. Only if that fails is label_Roles compared with two manifest
                        ' strings in turn, and any other value takes the default call. This test
                        ' reads the column before the copy-back step further down can change it.
                        If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(myRow, AppHelpers.ManifestDataHolder.GetString2(219702))))) = AppHelpers.EnumLookup.GetConstant(579360) Then
                            ' label_Roles is passed with copy-back, and if the flag comes back
                            ' true, the converted String replaces label_Roles. label_Roles is a
                            ' ByVal parameter shared by the whole loop, so a value changed here
                            ' stays in effect for later rows of this same call, while the caller's
                            ' variable is left as it was.
                            args = New Object(AppHelpers.EnumLookup.GetInt(579368) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(579372)) = label_Roles
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(579376) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(579380)) = AppHelpers.EnumLookup.GetInt(579384) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(579388) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(579392)) Then
                                label_Roles = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(579396))), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If
                        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(label_Roles)), AppHelpers.ManifestDataHolder.GetString2(368621), AppHelpers.EnumLookup.GetInt(579400) <> 0) = 0 Then
                            args = New Object(AppHelpers.EnumLookup.GetInt(579404) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(579408)) = AppHelpers.ManifestDataHolder.GetString2(218228)
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(579412) <> 0)
                        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(label_Roles)), AppHelpers.ManifestDataHolder.GetString2(368626), AppHelpers.EnumLookup.GetInt(579416) <> 0) = 0 Then
                            args = New Object(AppHelpers.EnumLookup.GetInt(579420) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(579424)) = AppHelpers.ManifestDataHolder.GetString2(218210)
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(579428) <> 0)
                        Else
                            ' Any other label value is sent to the same member used for the two
                            ' fixed cases, but with copy-back, so label_Roles can be rewritten
                            ' here too.
                            args = New Object(AppHelpers.EnumLookup.GetInt(579432) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(579436)) = label_Roles
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(579440) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(579444)) = AppHelpers.EnumLookup.GetInt(579448) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(579452) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(579456)) Then
                                label_Roles = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(579460))), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If
                        End If

                        ' The next two calls pass my_Dt values that are cleaned and formatted as
                        ' numbers. Because these are computed values, they carry no copy-back
                        ' flags.
                        args = New Object(AppHelpers.EnumLookup.GetInt(579464) - 1) {}
                        args(AppHelpers.EnumLookup.GetInt(579468)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(my_Dt, AppHelpers.ManifestDataHolder.GetString2(19812)))))
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(579472) <> 0)

                        args = New Object(AppHelpers.EnumLookup.GetInt(579476) - 1) {}
                        args(AppHelpers.EnumLookup.GetInt(579480)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(my_Dt, AppHelpers.ManifestDataHolder.GetString2(21098)))))
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(579484) <> 0)

                        ' clsTableRole is passed with copy-back. If the flag comes back true, the
                        ' local path string is replaced by the converted result.
                        args = New Object(AppHelpers.EnumLookup.GetInt(579488) - 1) {}
                        args(AppHelpers.EnumLookup.GetInt(579492)) = clsTableRole
                        copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(579496) - 1) {}
                        copyBack(AppHelpers.EnumLookup.GetInt(579500)) = AppHelpers.EnumLookup.GetInt(579504) <> 0
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(579508) <> 0)
                        If copyBack(AppHelpers.EnumLookup.GetInt(579512)) Then
                            clsTableRole = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(579516))), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        ' The row's column is sent to the other member with copy-back. If the flag
                        ' comes back true, the new value is written straight into myRow.
                        args = New Object(AppHelpers.EnumLookup.GetInt(579520) - 1) {}
                        sourceRow = myRow
                        args(AppHelpers.EnumLookup.GetInt(579524)) = AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(128439))
                        copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(579528) - 1) {}
                        copyBack(AppHelpers.EnumLookup.GetInt(579532)) = AppHelpers.EnumLookup.GetInt(579536) <> 0
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(579540) <> 0)
                        If copyBack(AppHelpers.EnumLookup.GetInt(579544)) Then
                            AppHelpers.RowValueWriter.SetRowValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(128439), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(579548)))))
                        End If

                        ' This is the column tested when choosing the label branch above. Writing
                        ' it back here happens after that choice, so it affects only later readers
                        ' of this row.
                        args = New Object(AppHelpers.EnumLookup.GetInt(579552) - 1) {}
                        sourceRow = myRow
                        args(AppHelpers.EnumLookup.GetInt(579556)) = AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(219702))
                        copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(579560) - 1) {}
                        copyBack(AppHelpers.EnumLookup.GetInt(579564)) = AppHelpers.EnumLookup.GetInt(579568) <> 0
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(579572) <> 0)
                        If copyBack(AppHelpers.EnumLookup.GetInt(579576)) Then
                            AppHelpers.RowValueWriter.SetRowValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(219702), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(579580)))))
                        End If

                        ' label_Roles goes through one more member call with copy-back, so the
                        ' value carried on to later rows can be replaced again at this step.
                        args = New Object(AppHelpers.EnumLookup.GetInt(579584) - 1) {}
                        args(AppHelpers.EnumLookup.GetInt(579588)) = label_Roles
                        copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(579592) - 1) {}
                        copyBack(AppHelpers.EnumLookup.GetInt(579596)) = AppHelpers.EnumLookup.GetInt(579600) <> 0
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(579604) <> 0)
                        If copyBack(AppHelpers.EnumLookup.GetInt(579608)) Then
                            label_Roles = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(579612))), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        ' Another my_Dt column, cleaned and formatted as a number, goes to the
                        ' other member without copy-back.
                        args = New Object(AppHelpers.EnumLookup.GetInt(579616) - 1) {}
                        args(AppHelpers.EnumLookup.GetInt(579620)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(my_Dt, AppHelpers.ManifestDataHolder.GetString2(148082)))))
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(579624) <> 0)

                        ' If my_Dt has a non-empty value in that column, a cell takes it directly.
                        ' Otherwise the cell text is rebuilt from a cell's current text by
                        ' removing five manifest strings one after another, each Replace working
                        ' on the result of the one before.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(my_Dt, AppHelpers.ManifestDataHolder.GetString2(27604))))), "", AppHelpers.EnumLookup.GetInt(579628) <> 0) <> 0 Then
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode.Cells, AppHelpers.EnumLookup.GetInt(579632)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(my_Dt, AppHelpers.ManifestDataHolder.GetString2(27604))))))
                        Else
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode.Cells, AppHelpers.EnumLookup.GetInt(579636)), AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode.Cells, AppHelpers.EnumLookup.GetInt(579640)))))), AppHelpers.ManifestDataHolder.GetString2(218113), ""), AppHelpers.ManifestDataHolder.GetString2(75870), ""), AppHelpers.ManifestDataHolder.GetString2(218134), ""), AppHelpers.ManifestDataHolder.GetString2(218159), ""), AppHelpers.ManifestDataHolder.GetString2(218000), ""))
                        End If
                    Else
                        ' With no lookup row, the same label choice is repeated against the
                        ' taxonomy row and label_Roles, in the same order and with the same
                        ' members, so both branches treat label_Roles alike.
                        If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(myRow, AppHelpers.ManifestDataHolder.GetString2(219702))))) = AppHelpers.EnumLookup.GetConstant(579644) Then
                            args = New Object(AppHelpers.EnumLookup.GetInt(579652) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(579656)) = label_Roles
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(579660) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(579664)) = AppHelpers.EnumLookup.GetInt(579668) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(579672) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(579676)) Then
                                label_Roles = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(579680))), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If
                        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(label_Roles)), AppHelpers.ManifestDataHolder.GetString2(368621), AppHelpers.EnumLookup.GetInt(579684) <> 0) = 0 Then
                            args = New Object(AppHelpers.EnumLookup.GetInt(579688) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(579692)) = AppHelpers.ManifestDataHolder.GetString2(218228)
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(579696) <> 0)
                        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(label_Roles)), AppHelpers.ManifestDataHolder.GetString2(368626), AppHelpers.EnumLookup.GetInt(579700) <> 0) = 0 Then
                            args = New Object(AppHelpers.EnumLookup.GetInt(579704) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(579708)) = AppHelpers.ManifestDataHolder.GetString2(218210)
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(579712) <> 0)
                        Else
                            args = New Object(AppHelpers.EnumLookup.GetInt(579716) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(579720)) = label_Roles
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(579724) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(579728)) = AppHelpers.EnumLookup.GetInt(579732) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(579736) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(579740)) Then
                                label_Roles = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(579744))), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If
                        End If

                        ' Where the first branch sent my_Dt values, this branch sends looked-up
                        ' constants, one call per member, in the same order.
                        args = New Object(AppHelpers.EnumLookup.GetInt(579748) - 1) {}
                        args(AppHelpers.EnumLookup.GetInt(579752)) = AppHelpers.EnumLookup.GetInt(579756)
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(579760) <> 0)

                        args = New Object(AppHelpers.EnumLookup.GetInt(579764) - 1) {}
                        args(AppHelpers.EnumLookup.GetInt(579768)) = AppHelpers.EnumLookup.GetInt(579772)
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(579776) <> 0)

                        ' The rest of this branch repeats the copy-back calls of the first branch
                        ' for clsTableRole, the two row columns and label_Roles. The row can
                        ' therefore be changed the same way when no lookup row exists.
                        args = New Object(AppHelpers.EnumLookup.GetInt(579780) - 1) {}
                        args(AppHelpers.EnumLookup.GetInt(579784)) = clsTableRole
                        copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(579788) - 1) {}
                        copyBack(AppHelpers.EnumLookup.GetInt(579792)) = AppHelpers.EnumLookup.GetInt(579796) <> 0
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(579800) <> 0)
                        If copyBack(AppHelpers.EnumLookup.GetInt(579804)) Then
                            clsTableRole = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(579808))), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        args = New Object(AppHelpers.EnumLookup.GetInt(579812) - 1) {}
                        sourceRow = myRow
                        args(AppHelpers.EnumLookup.GetInt(579816)) = AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(128439))
                        copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(579820) - 1) {}
                        copyBack(AppHelpers.EnumLookup.GetInt(579824)) = AppHelpers.EnumLookup.GetInt(579828) <> 0
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(579832) <> 0)
                        If copyBack(AppHelpers.EnumLookup.GetInt(579836)) Then
                            AppHelpers.RowValueWriter.SetRowValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(128439), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(579840)))))
                        End If

                        args = New Object(AppHelpers.EnumLookup.GetInt(579844) - 1) {}
                        sourceRow = myRow
                        args(AppHelpers.EnumLookup.GetInt(579848)) = AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(219702))
                        copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(579852) - 1) {}
                        copyBack(AppHelpers.EnumLookup.GetInt(579856)) = AppHelpers.EnumLookup.GetInt(579860) <> 0
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(579864) <> 0)
                        If copyBack(AppHelpers.EnumLookup.GetInt(579868)) Then
                            AppHelpers.RowValueWriter.SetRowValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(219702), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(579872)))))
                        End If

                        args = New Object(AppHelpers.EnumLookup.GetInt(579876) - 1) {}
                        args(AppHelpers.EnumLookup.GetInt(579880)) = label_Roles
                        copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(579884) - 1) {}
                        copyBack(AppHelpers.EnumLookup.GetInt(579888)) = AppHelpers.EnumLookup.GetInt(579892) <> 0
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(579896) <> 0)
                        If copyBack(AppHelpers.EnumLookup.GetInt(579900)) Then
                            label_Roles = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(579904))), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        ' A looked-up constant stands in for the my_Dt value that the first branch
                        ' sends to this member.
                        args = New Object(AppHelpers.EnumLookup.GetInt(579908) - 1) {}
                        args(AppHelpers.EnumLookup.GetInt(579912)) = AppHelpers.EnumLookup.GetInt(579916)
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(currentNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(579920) <> 0)

                        ' With no my_Dt to take a value from, the cell always uses the stripped
                        ' text, built from a cell's current text by removing the same five
                        ' manifest strings.
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode.Cells, AppHelpers.EnumLookup.GetInt(579924)), AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode.Cells, AppHelpers.EnumLookup.GetInt(579928)))))), AppHelpers.ManifestDataHolder.GetString2(218113), ""), AppHelpers.ManifestDataHolder.GetString2(75870), ""), AppHelpers.ManifestDataHolder.GetString2(218134), ""), AppHelpers.ManifestDataHolder.GetString2(218159), ""), AppHelpers.ManifestDataHolder.GetString2(218000), ""))
                    End If

                    ' FillRootNodeCells runs on every new node, whichever branch was taken, after
                    ' all the cell values above are in place.
                    FillRootNodeCells(currentNode)

                    ' The row's column, cleaned and normalized, is tested for three different
                    ' manifest substrings. Each test becomes 1 or 0 and is compared with its own
                    ' looked-up constant, and all three comparisons must hold, with And evaluating
                    ' every one of them. This is the same column FindTaxonomyLabel returns. When
                    ' the pattern holds, the style call is applied to the node before any of its
                    ' children exist.
                    If (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(myRow, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.ManifestDataHolder.GetString2(129509)), 1, 0) = AppHelpers.EnumLookup.GetInt(579932)) And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(myRow, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.ManifestDataHolder.GetString2(158472)), 1, 0) = AppHelpers.EnumLookup.GetInt(579936)) And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(myRow, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.ManifestDataHolder.GetString2(158501)), 1, 0) = AppHelpers.EnumLookup.GetInt(579940)) Then
                        AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(currentNode), AppHelpers.NodeStyleColorProvider.CreateDefault())
                    End If

                    ' hasSuffix records whether a cell's normalized key contains a manifest
                    ' string, with the search text normalized by NormalizeKey before the substring
                    ' test.
                    Dim hasSuffix As Boolean = AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode.Cells, AppHelpers.EnumLookup.GetInt(579944))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(368631)))
                    indexArgs = New Object(AppHelpers.EnumLookup.GetInt(579948) - 1) {}
                    indexArgs(AppHelpers.EnumLookup.GetInt(579952)) = AppHelpers.EnumLookup.GetInt(579956)
                    ' _itemIndexes maps a cell value of the node to the node's index path in
                    ' tgv_Taxonomy. An entry is added only when the key is absent, so when several
                    ' nodes share a key, the first one processed keeps the entry and later ones
                    ' are not recorded.
                    If AppHelpers.HashLookup.GetValue(_itemIndexes, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(currentNode), indexArgs, Nothing))) Is Nothing Then
                        indexArgs = New Object(AppHelpers.EnumLookup.GetInt(579960) - 1) {}
                        indexArgs(AppHelpers.EnumLookup.GetInt(579964)) = AppHelpers.EnumLookup.GetInt(579968)
                        AppHelpers.HashAdder.AddEntry(_itemIndexes, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(currentNode), indexArgs, Nothing)), tgv_Taxonomy.FullIndexPath(currentNode))
                    End If

                    Try
                        ' The cell is cleared before the lookup, so it stays empty when no row
                        ' matches or when the lookup throws. The empty Catch lets the node's work
                        ' go on in either case.
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode.Cells, AppHelpers.EnumLookup.GetInt(579972)), "")
                        indexArgs = New Object(AppHelpers.EnumLookup.GetInt(579976) - 1) {}
                        indexArgs(AppHelpers.EnumLookup.GetInt(579980)) = AppHelpers.EnumLookup.GetInt(579984)
                        ' The filter pairs a cell value of the node with AppSettings.Original.
                        ' When at least one row matches, a row at a looked-up position supplies
                        ' the value copied into the cell, and the Select is repeated to fetch that
                        ' row.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(currentNode), indexArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original)).Length > AppHelpers.EnumLookup.GetInt(579988) Then
                            indexArgs = New Object(AppHelpers.EnumLookup.GetInt(579992) - 1) {}
                            indexArgs(AppHelpers.EnumLookup.GetInt(579996)) = AppHelpers.EnumLookup.GetInt(580000)
                            Dim previousRow As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(currentNode), indexArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original))(AppHelpers.EnumLookup.GetInt(580004))
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode.Cells, AppHelpers.EnumLookup.GetInt(580008)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(previousRow, AppHelpers.ManifestDataHolder.GetString2(19943))))))
                        End If
                    Catch ex As Exception
                    End Try

                    Try
                        ' This is the same lookup as the block above, with AppSettings.Current
                        ' instead of Original, writing to its own cell after clearing it.
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode.Cells, AppHelpers.EnumLookup.GetInt(580012)), "")
                        indexArgs = New Object(AppHelpers.EnumLookup.GetInt(580016) - 1) {}
                        indexArgs(AppHelpers.EnumLookup.GetInt(580020)) = AppHelpers.EnumLookup.GetInt(580024)
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(currentNode), indexArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current)).Length > AppHelpers.EnumLookup.GetInt(580028) Then
                            indexArgs = New Object(AppHelpers.EnumLookup.GetInt(580032) - 1) {}
                            indexArgs(AppHelpers.EnumLookup.GetInt(580036)) = AppHelpers.EnumLookup.GetInt(580040)
                            Dim currentRow As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(currentNode), indexArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current))(AppHelpers.EnumLookup.GetInt(580044))
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode.Cells, AppHelpers.EnumLookup.GetInt(580048)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(currentRow, AppHelpers.ManifestDataHolder.GetString2(19943))))))
                        End If
                    Catch ex As Exception
                    End Try

                    indexArgs = New Object(AppHelpers.EnumLookup.GetInt(580052) - 1) {}
                    indexArgs(AppHelpers.EnumLookup.GetInt(580056)) = AppHelpers.EnumLookup.GetInt(580060)
                    ' Each matching row of the amount table adds its value to a cell: the cell is
                    ' read, converted to Double, increased and written back on every pass. The
                    ' cell is not reset first, so the sum starts from whatever the cell holds. For
                    ' example, a cell at 0 with rows of 100 and 25.5 ends at 125.5, and with no
                    ' matching rows the cell is left as it was.
                    For Each amountRow As DataRow In AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(currentNode), indexArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original))
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode.Cells, AppHelpers.EnumLookup.GetInt(580068)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode.Cells, AppHelpers.EnumLookup.GetInt(580072))))) + AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(amountRow, AppHelpers.ManifestDataHolder.GetString2(21383)))))
                    Next

                    indexArgs = New Object(AppHelpers.EnumLookup.GetInt(580080) - 1) {}
                    indexArgs(AppHelpers.EnumLookup.GetInt(580084)) = AppHelpers.EnumLookup.GetInt(580088)
                    ' This is the same sum for AppSettings.Current into another cell. Unlike the
                    ' two lookups above, these loops have no Try of their own, so a value that
                    ' does not convert to Double ends this row's work through the outer Catch.
                    For Each amountRow As DataRow In AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(currentNode), indexArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current))
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode.Cells, AppHelpers.EnumLookup.GetInt(580096)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode.Cells, AppHelpers.EnumLookup.GetInt(580100))))) + AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(amountRow, AppHelpers.ManifestDataHolder.GetString2(21383)))))
                    Next

                    ' _rowCounter is a form field, not a parameter, so numbering continues across
                    ' sibling rows, recursive calls and separate top-level calls. It is advanced
                    ' before the recursive call, so a node is numbered before any of its children.
                    _rowCounter += AppHelpers.EnumLookup.GetInt(580108)

                    ' The array for dt_taxonomy is filled at looked-up positions. It holds the
                    ' advanced _rowCounter, the row's key column as Double, cell values of the
                    ' parent node and of this node, several taxonomy-row columns, an empty string,
                    ' and the parentName and parentdimName this call received.
                    Dim values As Object() = New Object(AppHelpers.EnumLookup.GetInt(580112) - 1) {}
                    values(AppHelpers.EnumLookup.GetInt(580116)) = _rowCounter
                    values(AppHelpers.EnumLookup.GetInt(580120)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(myRow, AppHelpers.ManifestDataHolder.GetString2(26016))))
                    indexArgs = New Object(AppHelpers.EnumLookup.GetInt(580128) - 1) {}
                    indexArgs(AppHelpers.EnumLookup.GetInt(580132)) = AppHelpers.EnumLookup.GetInt(580136)
                    ' currentNode.Parent is StartNode, because the node was added to StartNode's
                    ' child collection.
                    values(AppHelpers.EnumLookup.GetInt(580124)) = AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(currentNode.Parent), indexArgs, Nothing)
                    values(AppHelpers.EnumLookup.GetInt(580140)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(myRow, AppHelpers.ManifestDataHolder.GetString2(128536))))
                    values(AppHelpers.EnumLookup.GetInt(580144)) = AppHelpers.RowFieldReader.GetColumnValue(myRow, AppHelpers.ManifestDataHolder.GetString2(21130))
                    values(AppHelpers.EnumLookup.GetInt(580148)) = AppHelpers.RowFieldReader.GetColumnValue(myRow, AppHelpers.ManifestDataHolder.GetString2(128399))
                    values(AppHelpers.EnumLookup.GetInt(580152)) = AppHelpers.RowFieldReader.GetColumnValue(myRow, AppHelpers.ManifestDataHolder.GetString2(28060))
                    indexArgs = New Object(AppHelpers.EnumLookup.GetInt(580160) - 1) {}
                    indexArgs(AppHelpers.EnumLookup.GetInt(580164)) = AppHelpers.EnumLookup.GetInt(580168)
                    values(AppHelpers.EnumLookup.GetInt(580156)) = AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(currentNode), indexArgs, Nothing)
                    values(AppHelpers.EnumLookup.GetInt(580172)) = ""
                    values(AppHelpers.EnumLookup.GetInt(580176)) = parentName
                    values(AppHelpers.EnumLookup.GetInt(580180)) = parentdimName
                    values(AppHelpers.EnumLookup.GetInt(580184)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode.Cells, AppHelpers.EnumLookup.GetInt(580188))))))
                    values(AppHelpers.EnumLookup.GetInt(580192)) = AppHelpers.RowFieldReader.GetColumnValue(myRow, AppHelpers.ManifestDataHolder.GetString2(27604))
                    values(AppHelpers.EnumLookup.GetInt(580196)) = AppHelpers.CellAccessor.GetValue(AppHelpers.CellCollectionAccessor.GetCell(currentNode.Parent.Cells, AppHelpers.EnumLookup.GetInt(580200)))
                    ' The row is added and AcceptChanges is called at once, so each row is
                    ' committed as unchanged as soon as it is added rather than when the whole
                    ' tree is done.
                    AppHelpers.RowAdder.AddRow(AppHelpers.RowCollectionProvider.GetRows(dt_taxonomy), values)
                    AppHelpers.TableChangesAccepter.AcceptChanges(dt_taxonomy)

                    ' The dt_taxonomy row is written before recursing, so in dt_taxonomy a
                    ' parent's row comes before the rows this call adds for its children.
                    indexArgs = New Object(AppHelpers.EnumLookup.GetInt(580204) - 1) {}
                    indexArgs(AppHelpers.EnumLookup.GetInt(580208)) = AppHelpers.EnumLookup.GetInt(580212)
                    ' Recursion goes into the node just built. The new key comes from this row's
                    ' column through ToInteger, and label_Roles is replaced by a cell of the
                    ' new node. parentContextCounter becomes the number this node was just given.
                    ' parentName and parentdimName pass through unchanged, so every level sees the
                    ' values of the outermost call.
                    BuildTaxonomyNodes(currentNode, AppHelpers.IntConverter.ToInteger(AppHelpers.RowFieldReader.GetColumnValue(myRow, AppHelpers.ManifestDataHolder.GetString2(26016))), taxonomyTable, AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(currentNode), indexArgs, Nothing))), tableCounter, _rowCounter, parentName, parentdimName)

                    ' After the subtree is built, a node that received children gets the style
                    ' call. Together with the pattern test above, this call can be made twice for
                    ' the same node.
                    If currentNode.HasChildren Then
                        AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(currentNode), AppHelpers.NodeStyleColorProvider.CreateDefault())
                    End If
                Catch ex As Exception
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' FindTaxonomyLabel returns an empty string for empty input. Otherwise it filters a
    ''' ModelDataSet table on str_text with FilterBuilder3, takes the row at a looked-up position
    ''' and returns that row's column, cleaned. That column is the one tested for substrings in
    ''' BuildTaxonomyNodes. There is no branch for zero matching rows, so str_text must match at
    ''' least one row.
    ''' </summary>
    Private Function FindTaxonomyLabel(ByVal str_text As String) As String
        Dim str_tx As String = ""
        ' Only input that differs from the empty string triggers the lookup. str_tx starts as an
        ' empty string, which is what comes back when the lookup is skipped.
        If AppHelpers.StringComparer.CompareString(str_text, "", AppHelpers.EnumLookup.GetInt(580220) <> 0) <> 0 Then
            str_tx = AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(26277)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(28257), AppHelpers.SessionState.ToText(str_text), AppHelpers.ManifestDataHolder.GetString2(12688)))(AppHelpers.EnumLookup.GetInt(580224)), AppHelpers.ManifestDataHolder.GetString2(79519))))
        End If
        Return str_tx
    End Function

End Class
