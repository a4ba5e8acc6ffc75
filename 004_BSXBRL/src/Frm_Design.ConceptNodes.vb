Imports App

Partial Public Class Frm_Design
    Inherits Form

    ''' <summary>
    ''' Builds the tree under parentnode for the element in row. Each new node gets its cells
    ''' filled, is registered in _conceptNodes and _elementNodes, and gets one working row in
    ''' _dataTable before the method recurses into it. The method reads and changes the form fields
    ''' _isFilling, _fillDepth, _childRows, _currentName and _rowCounter, so results depend on the
    ''' order of calls. It touches grid cells, so it must run on the thread that owns tgv_Taxonomy.
    ''' The outer Try traces every exception: a failure stops the walk, and nodes already added
    ''' stay in the grid.
    ''' </summary>
    Private Sub PopulateTreeNodes(ByVal row As DataRow, ByVal parentnode As AdvancedDataGridView.TreeGridNode, ByVal dsGet As DataTable, Optional ByVal strParent As String = "", Optional ByVal Indentnation As Integer = 0)
        ' These locals are declared once for the whole method and reused by every node-filling
        ' step below. Each late-bound call builds fresh argument and copy-back arrays just before
        ' it runs, so nothing from one call reaches the next. sourceRow only remembers which
        ' DataRow a copy-back must write into.
        Dim sourceRow As DataRow
        ' callArgs carries the single argument of each late-bound member call. It is replaced
        ' before every call, so after a call its element holds only that call's possibly changed
        ' by-reference value.
        Dim callArgs As Object()
        ' copyBack is paired with callArgs. After a call, its element is checked to decide whether
        ' the changed argument goes back into a DataRow column or into a local String. Calls that
        ' pass Nothing here never write anything back.
        Dim copyBack As Boolean()
        ' nodeCells is fetched again from NodeAccessor.GetCells before every use instead of being
        ' held. Each read or call therefore works on what the node returns at that moment,
        ' including values written by earlier calls on the same node.
        Dim nodeCells As Object
        ' indexArgs holds the index for the late-bound indexed read on a node's cells. Every read
        ' builds a new array, so an index set for one read is never reused by accident for
        ' another.
        Dim indexArgs As Object()
        ' total holds the sum for one cell during one amount row. It is rebuilt from the grid's
        ' current cell value plus that row's amount, so it carries nothing between nodes or
        ' between the Original and Current loops.
        Dim total As Double
        Try
            Dim intOrder As Integer = AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(548010)), EnumLookup.GetInt(446248) <> 0)
            ' dr is assigned in both branches of the If below, so it is never Nothing when the
            ' child loop starts. An empty selection only means the loop adds no nodes for this
            ' row.
            Dim dr As DataRow()
            ' With no strParent, children are selected by this row's key alone. With a strParent,
            ' the same key is combined with a filter built from strParent. Both selections use the
            ' same sort string, so sibling order is the same either way.
            If AppHelpers.StringComparer.CompareString(strParent, "", EnumLookup.GetInt(446252) <> 0) = 0 Then
                ' Key-only selection. A looked-up filter prefix is joined with this row's key
                ' column, turned into text and run against dsGet with the shared sort string. For
                ' a key of 42, the filter is the prefix text with 42 appended.
                dr = RowSelector.SelectRows(dsGet, StringConverter.ToText(StringJoiner2.Join(ManifestDataHolder.GetString2(26021), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
            Else
                ' FilterBuilder3 first wraps strParent between two looked-up pieces, and this
                ' row's key is appended after that text. Whichever branch builds it, the key
                ' always ends the filter string.
                dr = RowSelector.SelectRows(dsGet, StringConverter.ToText(StringJoiner2.Join(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(219526), strParent, ManifestDataHolder.GetString2(219551)), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
            End If

            ' Rows matching this marker take one of two special branches below, and both of them
            ' end with Exit Sub. _isFilling is set before those branches and cleared at 331 only
            ' when neither branch applies. After a special branch it therefore keeps this value,
            ' and later rows see it in the skip test at 336.
            If StringMatcher.Contains(TextNormalizer.Normalize(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79502)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(373060))) Then
                ' _isFilling is a form field. The value written here outlives this call and is
                ' what the child-row skip test reads in this call and in later calls, until
                ' something writes the field again.
                _isFilling = EnumLookup.GetInt(446256) <> 0
                ' Dimension branch. Members are populated through PopulateNodes instead of the
                ' row-by-row loop at 334.
                If NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(148082)))) = EnumLookup.GetConstant(446260) Then
                    ' This inner Try covers only the _fillDepth lookup. Any exception inside it is
                    ' dropped, and the dimension loop below runs whether or not the lookup worked.
                    Try
                        ' Takes the key of the first selected row. If the selection is empty, the
                        ' index fails and the empty Catch leaves _fillDepth at its previous value.
                        _fillDepth = IntConverter.ToInteger(RowFieldReader.GetColumnValue(RowSelector.SelectRows(dsGet, StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(26021), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(28330))), ManifestDataHolder.GetString2(373087))), ManifestDataHolder.GetString2(128608))(EnumLookup.GetInt(446268)), ManifestDataHolder.GetString2(26016)))
                    Catch ex As Exception
                    End Try
                    ' Dimension rows are found by joining a looked-up prefix with this row's value
                    ' from a column other than the key, followed by a closing piece. Each returned
                    ' row drives one pass of the loop, in the order given by the shared sort
                    ' string.
                    Dim dimensionRows As DataRow() = RowSelector.SelectRows(dsGet, StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(368745), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(96981))), ManifestDataHolder.GetString2(12688))), ManifestDataHolder.GetString2(128608))
                    ' Dimensions are processed one after another, so all members of one dimension
                    ' are populated under parentnode before the next dimension's members are
                    ' collected.
                    For Each dimensionRow As DataRow In dimensionRows
                        ' _childRows is replaced for every dimension row, so members collected for
                        ' an earlier dimension are not populated again under the next one.
                        _childRows = ListFactory.CreateStyle()
                        ' A dimension's member rows are selected by a prefix joined with the
                        ' dimension row's key. If the selection is empty, _childRows stays empty
                        ' and neither inner loop does anything for that dimension.
                        Dim memberRows As DataRow() = RowSelector.SelectRows(dsGet, StringConverter.ToText(StringJoiner2.Join(ManifestDataHolder.GetString2(26326), RowFieldReader.GetColumnValue(dimensionRow, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
                        ' Only each member row's key is kept. Everything else PopulateNodes needs
                        ' has to come from childKey and dsGet, since the member row itself is not
                        ' passed on.
                        For Each memberRow As DataRow In memberRows
                            ' Keys are stored exactly as read from the column and are converted to
                            ' Integer only when they are read back. A key that cannot be converted
                            ' therefore fails in the next loop, not while the list is built.
                            ListIndexer.AddItem(_childRows, RowFieldReader.GetColumnValue(memberRow, ManifestDataHolder.GetString2(26016)))
                        Next
                        ' _childRows is walked only after it is fully built, so member keys reach
                        ' PopulateNodes in selection order. Two member rows with the same key lead
                        ' to two separate calls.
                        For Each childItem As Object In _childRows
                            ' IntConverter.ToInteger turns the stored key back into the Integer
                            ' PopulateNodes takes. A key that cannot be converted throws here, and
                            ' because the dimension branch has no per-member Try, the outer Catch
                            ' ends the whole walk.
                            Dim childKey As Integer = IntConverter.ToInteger(childItem)
                            ' The parent's own cell value is read here and passed on. Every member
                            ' node therefore receives the same parent value, no matter which
                            ' dimension it came from.
                            nodeCells = NodeAccessor.GetCells(parentnode)
                            ' New Object(n - 1) {} creates an array of n elements, because Visual
                            ' Basic array declarations give the upper bound. The slot filled next
                            ' is the index for the late-bound read of the parent's cell.
                            indexArgs = New Object(EnumLookup.GetInt(446284) - 1) {}
                            indexArgs(EnumLookup.GetInt(446288)) = EnumLookup.GetInt(446292)
                            ' PopulateNodes receives parentnode, the member key, the same dsGet,
                            ' the parent's read-back cell value, a looked-up number, this call's
                            ' Indentnation, an empty string and this row's code as text. This
                            ' method adds no working row and increments no counter for the
                            ' dimension branch.
                            PopulateNodes(parentnode, childKey, dsGet, SessionState.Clean(AppHelpers.LateIndexReader.InvokeGet(nodeCells, indexArgs, Nothing)), EnumLookup.GetInt(446296), Indentnation, "", StringConverter.ToText(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130))))
                        Next
                        ' Runs once per dimension row, after all of its members. It only runs when
                        ' parentnode actually gained children.
                        If parentnode.HasChildren Then
                            ' The call passes parentnode's default cell style and a new default
                            ' from NodeStyleColorProvider. It sits inside the dimension loop, so a
                            ' parent that has children receives one such call per dimension row
                            ' rather than a single one.
                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(parentnode), NodeStyleColorProvider.CreateDefault())
                        End If
                    Next
                    ' Leaves before the generic child loop, so the rows in dr are never turned
                    ' into nodes for a dimension row. The reset of _isFilling at 331 is also
                    ' skipped.
                    Exit Sub
                End If

                ' Group branch. Each group row leads to item rows, and each item becomes a node
                ' under parentnode. This branch is likewise closed by Exit Sub at 329.
                If NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(148082)))) = EnumLookup.GetConstant(446304) Then
                    ' Group rows are selected with the same filter parts as the _fillDepth lookup
                    ' in the dimension branch: a prefix, this row's value from the non-key column,
                    ' and a closing piece.
                    Dim groupRows As DataRow() = RowSelector.SelectRows(dsGet, StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(26021), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(28330))), ManifestDataHolder.GetString2(373087))), ManifestDataHolder.GetString2(128608))
                    ' Each group row is handled on its own. Its item nodes are added directly
                    ' under parentnode, so items from several groups end up as siblings in the
                    ' order of their groups and then their items.
                    For Each groupRow As DataRow In groupRows
                        ' A group row whose column cannot be converted to Integer throws here. The
                        ' group branch has no per-group or per-item Try, so the outer Catch then
                        ' stops the walk for every later group and item.
                        Dim groupKey As Integer = IntConverter.ToInteger(RowFieldReader.GetColumnValue(groupRow, ManifestDataHolder.GetString2(128536)))
                        ' Item rows come from a filter on the group row's non-key column, built
                        ' from the same prefix and closing piece as the dimension lookup, and
                        ' sorted with the shared sort string.
                        Dim itemRows As DataRow() = RowSelector.SelectRows(dsGet, StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(368745), RowFieldReader.GetColumnValue(groupRow, ManifestDataHolder.GetString2(96981))), ManifestDataHolder.GetString2(12688))), ManifestDataHolder.GetString2(128608))
                        ' Every item row becomes one node, one working row and one recursive
                        ' PopulateNodes call. Unlike the plain child loop, there is no skip test
                        ' here, so no item row is left out.
                        For Each itemRow As DataRow In itemRows
                            ' The node is created with the element code already in one slot, so
                            ' the code is visible before any other cell is written.
                            Dim nodeValues As Object() = New Object(EnumLookup.GetInt(446320) - 1) {}
                            ' Only one slot of the value array is filled. All other slots start as
                            ' Nothing and the matching cells are written one by one further down.
                            nodeValues(EnumLookup.GetInt(446324)) = RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(21130))
                            ' The node is attached to parentnode before its Tag or cells are
                            ' touched, so FullPath and FullIndexPath called later on it already
                            ' have a parent to walk up through.
                            parentnode.Nodes.Add(nodeValues)
                            ' The new node is fetched back from the end of the Nodes collection.
                            ' This relies on Add appending to the end.
                            Dim itemNode As AdvancedDataGridView.TreeGridNode = parentnode.Nodes(parentnode.Nodes.Count - EnumLookup.GetInt(446328))
                            ' Each item node gets its own new list from ListFactory.CreateStyle as
                            ' its Tag, so no two nodes ever share the same Tag object.
                            NodeTagSetter.SetTag(itemNode, ListFactory.CreateStyle())

                            ' From here on, cell values are set through late-bound calls on the
                            ' cells object, with member names looked up by number. Two member
                            ' names alternate through these calls, and every argument is rebuilt
                            ' just before its call.
                            nodeCells = NodeAccessor.GetCells(itemNode)
                            callArgs = New Object(EnumLookup.GetInt(446332) - 1) {}
                            ' sourceRow is pointed at itemRow so the copy-back after this call
                            ' knows which row to update. The same variable is reset before every
                            ' later copy-back on this node.
                            sourceRow = itemRow
                            callArgs(EnumLookup.GetInt(446336)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(26016))
                            ' The copy-back flag starts from a looked-up value and is read again
                            ' once the call returns. Only a true flag after the call leads to a
                            ' write into the row.
                            copyBack = New Boolean(EnumLookup.GetInt(446340) - 1) {}
                            copyBack(EnumLookup.GetInt(446344)) = EnumLookup.GetInt(446348) <> 0
                            ' Late-bound call on the node's cells. If the callee changes the
                            ' by-reference argument, copyBack reports it, and only then is the new
                            ' value written back into itemRow's column. Without the copy-back,
                            ' itemRow would keep the old value.
                            MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(446352) <> 0)
                            ' When the flag is false, itemRow's key column is left exactly as it
                            ' was read, and every later read of that column in this iteration sees
                            ' the original value.
                            If copyBack(EnumLookup.GetInt(446356)) Then
                                ' The value written back is the possibly changed argument. The
                                ' same key column later feeds _elementNodes, the duplicate log,
                                ' the working row and the recursive call, so all of them see the
                                ' new value.
                                RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(26016), callArgs(EnumLookup.GetInt(446360)))
                            End If

                            ' The node path is the lookup key for a saved info row. If no info row
                            ' is found, the defaults further down are used.
                            Dim nodePath As String = tgv_Taxonomy.FullPath(itemNode, "")
                            ' itemRow's label column is written into a cell before the info
                            ' lookup. The branch that cleans the cell's current text therefore has
                            ' this label to work on.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(itemNode.Cells, EnumLookup.GetInt(446364)), RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(27604)))
                            ' The info table is taken from _dataSet by a looked-up name and
                            ' filtered through FilterBuilder3, with nodePath between the two
                            ' pieces. Any count above the looked-up threshold selects the
                            ' saved-info branch.
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(nodePath), ManifestDataHolder.GetString2(12688))).Length > EnumLookup.GetInt(446368) Then
                                ' The same query runs a second time and only its first row is
                                ' used. When several info rows share one path, the rest are
                                ' ignored.
                                Dim infoRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(nodePath), ManifestDataHolder.GetString2(12688)))(EnumLookup.GetInt(446372))
                                ' Two recognised values in itemRow map to fixed replacement
                                ' strings. Any other value is passed through as it stands, with
                                ' copy-back into itemRow.
                                If AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218199), EnumLookup.GetInt(446376) <> 0) = 0 Then
                                    ' All three branches write one value through the same
                                    ' late-bound member. Only the argument differs: one of two
                                    ' looked-up strings, or itemRow's own value.
                                    nodeCells = NodeAccessor.GetCells(itemNode)
                                    callArgs = New Object(EnumLookup.GetInt(446380) - 1) {}
                                    callArgs(EnumLookup.GetInt(446384)) = ManifestDataHolder.GetString2(218210)
                                    ' No copy-back is requested here, because the argument is a
                                    ' looked-up string and not a value taken from a row.
                                    MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(446388) <> 0)
                                ElseIf AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218215), EnumLookup.GetInt(446392) <> 0) = 0 Then
                                    nodeCells = NodeAccessor.GetCells(itemNode)
                                    callArgs = New Object(EnumLookup.GetInt(446396) - 1) {}
                                    callArgs(EnumLookup.GetInt(446400)) = ManifestDataHolder.GetString2(218228)
                                    MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(446404) <> 0)
                                Else
                                    nodeCells = NodeAccessor.GetCells(itemNode)
                                    callArgs = New Object(EnumLookup.GetInt(446408) - 1) {}
                                    sourceRow = itemRow
                                    callArgs(EnumLookup.GetInt(446412)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(218176))
                                    copyBack = New Boolean(EnumLookup.GetInt(446416) - 1) {}
                                    copyBack(EnumLookup.GetInt(446420)) = EnumLookup.GetInt(446424) <> 0
                                    ' Copy-back is requested here because the argument comes from
                                    ' itemRow's column. A changed value is written back into that
                                    ' same column and is then seen by the later call that passes
                                    ' it again.
                                    MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(446428) <> 0)
                                    If copyBack(EnumLookup.GetInt(446432)) Then
                                        RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(218176), callArgs(EnumLookup.GetInt(446436)))
                                    End If
                                End If

                                ' From here on the values come from the saved info row. The Else
                                ' branch at 169 writes the same members, but with fixed lookup
                                ' values instead.
                                nodeCells = NodeAccessor.GetCells(itemNode)
                                ' The info row's value goes through SessionState.Clean and then
                                ' NumberConverter.Format before the call. No copy-back is
                                ' requested, so infoRow itself is never changed by filling the
                                ' node.
                                callArgs = New Object(EnumLookup.GetInt(446440) - 1) {}
                                callArgs(EnumLookup.GetInt(446444)) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(infoRow, ManifestDataHolder.GetString2(19812))))
                                MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(446448) <> 0)

                                nodeCells = NodeAccessor.GetCells(itemNode)
                                callArgs = New Object(EnumLookup.GetInt(446452) - 1) {}
                                callArgs(EnumLookup.GetInt(446456)) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(infoRow, ManifestDataHolder.GetString2(21098))))
                                ' A second info column is passed with the same Clean-then-Format
                                ' chain and the same member name, again without copy-back.
                                MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(446460) <> 0)

                                ' nodePath is the argument here. Because it is a local String and
                                ' not a row column, the copy-back below has to convert the
                                ' returned object to String before assigning it.
                                nodeCells = NodeAccessor.GetCells(itemNode)
                                callArgs = New Object(EnumLookup.GetInt(446464) - 1) {}
                                callArgs(EnumLookup.GetInt(446468)) = nodePath
                                copyBack = New Boolean(EnumLookup.GetInt(446472) - 1) {}
                                copyBack(EnumLookup.GetInt(446476)) = EnumLookup.GetInt(446480) <> 0
                                MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(446484) <> 0)
                                If copyBack(EnumLookup.GetInt(446488)) Then
                                    ' The late-bound call may hand back a changed path. nodePath
                                    ' is converted back to String, so the later uses see that
                                    ' value.
                                    nodePath = DirectCast(ValueTypeChanger.ChangeType(callArgs(EnumLookup.GetInt(446492)), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                                End If

                                nodeCells = NodeAccessor.GetCells(itemNode)
                                callArgs = New Object(EnumLookup.GetInt(446496) - 1) {}
                                sourceRow = itemRow
                                callArgs(EnumLookup.GetInt(446500)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(128439))
                                copyBack = New Boolean(EnumLookup.GetInt(446504) - 1) {}
                                copyBack(EnumLookup.GetInt(446508)) = EnumLookup.GetInt(446512) <> 0
                                ' A third itemRow column goes through the other member name with
                                ' copy-back into the same column, so filling the node can change
                                ' itemRow in place.
                                MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(446516) <> 0)
                                If copyBack(EnumLookup.GetInt(446520)) Then
                                    RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(128439), callArgs(EnumLookup.GetInt(446524)))
                                End If

                                nodeCells = NodeAccessor.GetCells(itemNode)
                                callArgs = New Object(EnumLookup.GetInt(446528) - 1) {}
                                sourceRow = itemRow
                                callArgs(EnumLookup.GetInt(446532)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(219702))
                                copyBack = New Boolean(EnumLookup.GetInt(446536) - 1) {}
                                copyBack(EnumLookup.GetInt(446540)) = EnumLookup.GetInt(446544) <> 0
                                ' The same pattern repeats for one more itemRow column. Every
                                ' column has its own copy-back check, so a changed value can never
                                ' land in a different column.
                                MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(446548) <> 0)
                                If copyBack(EnumLookup.GetInt(446552)) Then
                                    RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(219702), callArgs(EnumLookup.GetInt(446556)))
                                End If

                                nodeCells = NodeAccessor.GetCells(itemNode)
                                callArgs = New Object(EnumLookup.GetInt(446560) - 1) {}
                                sourceRow = itemRow
                                callArgs(EnumLookup.GetInt(446564)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(EnumLookup.GetInt(446568) - 1) {}
                                copyBack(EnumLookup.GetInt(446572)) = EnumLookup.GetInt(446576) <> 0
                                ' The column that was compared with the two looked-up values above
                                ' is passed again, this time through the first member name and
                                ' with its own copy-back.
                                MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(446580) <> 0)
                                If copyBack(EnumLookup.GetInt(446584)) Then
                                    RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(218176), callArgs(EnumLookup.GetInt(446588)))
                                End If

                                nodeCells = NodeAccessor.GetCells(itemNode)
                                callArgs = New Object(EnumLookup.GetInt(446592) - 1) {}
                                ' The info row's value from the column that chose the dimension
                                ' and group branches is formatted and passed without copy-back.
                                callArgs(EnumLookup.GetInt(446596)) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(infoRow, ManifestDataHolder.GetString2(148082))))
                                MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(446600) <> 0)

                                ' A non-empty label in the info row wins. Otherwise the cell's
                                ' current text is reused. Either way the same five substrings are
                                ' removed, in the same order.
                                If AppHelpers.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(infoRow, ManifestDataHolder.GetString2(27604)))), "", EnumLookup.GetInt(446604) <> 0) <> 0 Then
                                    ' The five removals are nested, so the innermost Replace runs
                                    ' first. If one removed piece contains another, a different
                                    ' order gives a different result, which is why every
                                    ' label-cleaning chain in this method keeps the same order.
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(itemNode.Cells, EnumLookup.GetInt(446608)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(infoRow, ManifestDataHolder.GetString2(27604)))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                                Else
                                    ' The source here is the grid cell itself, read back and
                                    ' cleaned. It holds the label that was written into it before
                                    ' the info lookup.
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(itemNode.Cells, EnumLookup.GetInt(446612)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(itemNode.Cells, EnumLookup.GetInt(446616))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                                End If
                            Else
                                ' No saved info row exists for this path, so the node is filled
                                ' from itemRow and fixed lookup values.
                                If AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218199), EnumLookup.GetInt(446620) <> 0) = 0 Then
                                    ' Without an info row, the cell gets the same three-way choice
                                    ' from itemRow as in the saved-info branch, so that choice
                                    ' does not depend on whether an info row was found.
                                    nodeCells = NodeAccessor.GetCells(itemNode)
                                    callArgs = New Object(EnumLookup.GetInt(446624) - 1) {}
                                    callArgs(EnumLookup.GetInt(446628)) = ManifestDataHolder.GetString2(218210)
                                    MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(446632) <> 0)
                                ElseIf AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218215), EnumLookup.GetInt(446636) <> 0) = 0 Then
                                    nodeCells = NodeAccessor.GetCells(itemNode)
                                    callArgs = New Object(EnumLookup.GetInt(446640) - 1) {}
                                    callArgs(EnumLookup.GetInt(446644)) = ManifestDataHolder.GetString2(218228)
                                    MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(446648) <> 0)
                                Else
                                    nodeCells = NodeAccessor.GetCells(itemNode)
                                    callArgs = New Object(EnumLookup.GetInt(446652) - 1) {}
                                    sourceRow = itemRow
                                    callArgs(EnumLookup.GetInt(446656)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(218176))
                                    copyBack = New Boolean(EnumLookup.GetInt(446660) - 1) {}
                                    copyBack(EnumLookup.GetInt(446664)) = EnumLookup.GetInt(446668) <> 0
                                    ' As in the saved-info branch, only the pass-through case asks
                                    ' for copy-back into itemRow's column.
                                    MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(446672) <> 0)
                                    If copyBack(EnumLookup.GetInt(446676)) Then
                                        RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(218176), callArgs(EnumLookup.GetInt(446680)))
                                    End If
                                End If

                                nodeCells = NodeAccessor.GetCells(itemNode)
                                callArgs = New Object(EnumLookup.GetInt(446684) - 1) {}
                                ' Instead of the info row's two values, looked-up numbers are
                                ' passed here through the same member name and in the same order.
                                callArgs(EnumLookup.GetInt(446688)) = EnumLookup.GetInt(446692)
                                MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(446696) <> 0)

                                nodeCells = NodeAccessor.GetCells(itemNode)
                                callArgs = New Object(EnumLookup.GetInt(446700) - 1) {}
                                callArgs(EnumLookup.GetInt(446704)) = EnumLookup.GetInt(446708)
                                MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(446712) <> 0)

                                nodeCells = NodeAccessor.GetCells(itemNode)
                                callArgs = New Object(EnumLookup.GetInt(446716) - 1) {}
                                callArgs(EnumLookup.GetInt(446720)) = nodePath
                                copyBack = New Boolean(EnumLookup.GetInt(446724) - 1) {}
                                copyBack(EnumLookup.GetInt(446728)) = EnumLookup.GetInt(446732) <> 0
                                ' nodePath is sent with copy-back just as it is when an info row
                                ' exists, and any returned value is converted back to String the
                                ' same way.
                                MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(446736) <> 0)
                                If copyBack(EnumLookup.GetInt(446740)) Then
                                    nodePath = DirectCast(ValueTypeChanger.ChangeType(callArgs(EnumLookup.GetInt(446744)), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                                End If

                                nodeCells = NodeAccessor.GetCells(itemNode)
                                callArgs = New Object(EnumLookup.GetInt(446748) - 1) {}
                                sourceRow = itemRow
                                callArgs(EnumLookup.GetInt(446752)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(128439))
                                copyBack = New Boolean(EnumLookup.GetInt(446756) - 1) {}
                                copyBack(EnumLookup.GetInt(446760)) = EnumLookup.GetInt(446764) <> 0
                                ' The same three itemRow columns are passed with copy-back in the
                                ' same order as in the saved-info branch, so both branches can
                                ' change itemRow in the same way.
                                MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(446768) <> 0)
                                If copyBack(EnumLookup.GetInt(446772)) Then
                                    RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(128439), callArgs(EnumLookup.GetInt(446776)))
                                End If

                                nodeCells = NodeAccessor.GetCells(itemNode)
                                callArgs = New Object(EnumLookup.GetInt(446780) - 1) {}
                                sourceRow = itemRow
                                callArgs(EnumLookup.GetInt(446784)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(219702))
                                copyBack = New Boolean(EnumLookup.GetInt(446788) - 1) {}
                                copyBack(EnumLookup.GetInt(446792)) = EnumLookup.GetInt(446796) <> 0
                                ' Each of these calls checks its own copy-back flag, so a change
                                ' to this column leaves the other columns untouched.
                                MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(446800) <> 0)
                                If copyBack(EnumLookup.GetInt(446804)) Then
                                    RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(219702), callArgs(EnumLookup.GetInt(446808)))
                                End If

                                nodeCells = NodeAccessor.GetCells(itemNode)
                                callArgs = New Object(EnumLookup.GetInt(446812) - 1) {}
                                sourceRow = itemRow
                                callArgs(EnumLookup.GetInt(446816)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(EnumLookup.GetInt(446820) - 1) {}
                                copyBack(EnumLookup.GetInt(446824)) = EnumLookup.GetInt(446828) <> 0
                                ' The column that drives the three-way choice is passed once more
                                ' through the first member name, with its own copy-back.
                                MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(446832) <> 0)
                                If copyBack(EnumLookup.GetInt(446836)) Then
                                    RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(218176), callArgs(EnumLookup.GetInt(446840)))
                                End If

                                nodeCells = NodeAccessor.GetCells(itemNode)
                                callArgs = New Object(EnumLookup.GetInt(446844) - 1) {}
                                ' Where the saved-info branch passes the info row's formatted
                                ' value, this branch passes a looked-up number through the same
                                ' member.
                                callArgs(EnumLookup.GetInt(446848)) = EnumLookup.GetInt(446852)
                                MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(446856) <> 0)

                                ' Cleans the existing cell text with the same five removals as at
                                ' 164. Labels therefore look the same whether or not an info row
                                ' existed.
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(itemNode.Cells, EnumLookup.GetInt(446860)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(itemNode.Cells, EnumLookup.GetInt(446864))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                            End If

                            ' Runs after all cell values are set, so the summary sees the final
                            ' label and values of the node.
                            UpdateNodeSummary(itemNode)
                            If (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(129509)), 1, 0) = EnumLookup.GetInt(446868)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(158472)), 1, 0) = EnumLookup.GetInt(446872)) Then
                            End If

                            nodeCells = NodeAccessor.GetCells(itemNode)
                            indexArgs = New Object(EnumLookup.GetInt(446876) - 1) {}
                            ' The index placed in indexArgs selects which cell value the
                            ' late-bound read returns. The index array is rebuilt before each read
                            ' instead of being shared.
                            indexArgs(EnumLookup.GetInt(446880)) = EnumLookup.GetInt(446884)
                            ' The first node registered for a cell value keeps the entry. Later
                            ' nodes with the same value are not added and do not replace it.
                            If HashLookup.GetValue(_conceptNodes, KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(nodeCells, indexArgs, Nothing))) Is Nothing Then
                                nodeCells = NodeAccessor.GetCells(itemNode)
                                indexArgs = New Object(EnumLookup.GetInt(446888) - 1) {}
                                indexArgs(EnumLookup.GetInt(446892)) = EnumLookup.GetInt(446896)
                                ' The cell value is read a second time to build the key, rather
                                ' than reusing the first read. Both reads use the same index
                                ' lookup, so they agree unless the cells change in between.
                                HashAdder.AddEntry(_conceptNodes, KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(nodeCells, indexArgs, Nothing)), tgv_Taxonomy.FullIndexPath(itemNode))
                            End If
                            ' Each element key is mapped to the index path of its first node. A
                            ' repeat occurrence is instead appended to _pathBuilder as key, code
                            ' and parent value with separators, so duplicates can be reported
                            ' later.
                            If HashLookup.GetValue(_elementNodes, KeyConverter.ToKey(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                                ' KeyConverter.ToKey is applied to the same key column both for
                                ' the lookup and for the add, so the stored key is exactly the one
                                ' that later lookups compare against.
                                HashAdder.AddEntry(_elementNodes, KeyConverter.ToKey(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(itemNode))
                            Else
                                ' Each repeat adds one entry: the key, a looked-up separator, the
                                ' raw code column, the separator again, the parent's cell value
                                ' and a closing piece. If one key occurs three times, its first
                                ' node is registered and two entries are appended.
                                TextAppender.Append(_pathBuilder, StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(26016)), ManifestDataHolder.GetString2(43338)), RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(21130))), ManifestDataHolder.GetString2(43338)), CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(itemNode.Parent.Cells, EnumLookup.GetInt(446900)))), ManifestDataHolder.GetString2(58765)))
                            End If

                            ' Original-period amounts. Each matching row adds its amount to the
                            ' value read back from the grid. For example, if the cell holds 100
                            ' and two rows carry 40 and 60, the cell ends at 200. Running this
                            ' loop twice would count the amounts twice.
                            nodeCells = NodeAccessor.GetCells(itemNode)
                            indexArgs = New Object(EnumLookup.GetInt(446904) - 1) {}
                            indexArgs(EnumLookup.GetInt(446908)) = EnumLookup.GetInt(446912)
                            ' Amount rows come from a table named by lookup and are filtered
                            ' through FilterBuilder2 by the node's cell value and by the period
                            ' value AppSettings.Original.
                            Dim originalRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(nodeCells, indexArgs, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.Original))
                            For Each amountRow As DataRow In originalRows
                                Dim amountCell As DataGridViewCell = CellCollectionAccessor.GetCell(itemNode.Cells, EnumLookup.GetInt(446920))
                                total = DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(itemNode.Cells, EnumLookup.GetInt(446924)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(amountRow, ManifestDataHolder.GetString2(21383)))
                                CellWriter.SetValue(amountCell, DoubleBoxer.Box(total))
                            Next
                            nodeCells = NodeAccessor.GetCells(itemNode)
                            indexArgs = New Object(EnumLookup.GetInt(446932) - 1) {}
                            indexArgs(EnumLookup.GetInt(446936)) = EnumLookup.GetInt(446940)
                            ' Formatting only happens when at least one Original row exists. A
                            ' concept without amounts keeps whatever the cell held.
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(nodeCells, indexArgs, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.Original)).Length > EnumLookup.GetInt(446944) Then
                                ' FormatDefaultValue receives the summed value as text, and its
                                ' result replaces the numeric total. After this line, the cell
                                ' holds whatever that method returns rather than a Double.
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(itemNode.Cells, EnumLookup.GetInt(446948)), FormatDefaultValue(StringConverter.ToText(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(itemNode.Cells, EnumLookup.GetInt(446952))))))
                            End If

                            ' Current-period amounts are totalled the same way into their own
                            ' cell, after the Original ones.
                            nodeCells = NodeAccessor.GetCells(itemNode)
                            indexArgs = New Object(EnumLookup.GetInt(446956) - 1) {}
                            indexArgs(EnumLookup.GetInt(446960)) = EnumLookup.GetInt(446964)
                            ' This is the same filter as the Original lookup, with
                            ' AppSettings.Current as the period value instead.
                            Dim currentRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(nodeCells, indexArgs, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.Current))
                            For Each amountRow As DataRow In currentRows
                                Dim amountCell As DataGridViewCell = CellCollectionAccessor.GetCell(itemNode.Cells, EnumLookup.GetInt(446972))
                                total = DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(itemNode.Cells, EnumLookup.GetInt(446976)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(amountRow, ManifestDataHolder.GetString2(21383)))
                                CellWriter.SetValue(amountCell, DoubleBoxer.Box(total))
                            Next
                            nodeCells = NodeAccessor.GetCells(itemNode)
                            indexArgs = New Object(EnumLookup.GetInt(446984) - 1) {}
                            indexArgs(EnumLookup.GetInt(446988)) = EnumLookup.GetInt(446992)
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(nodeCells, indexArgs, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.Current)).Length > EnumLookup.GetInt(446996) Then
                                ' As with Original amounts, a concept that has no Current rows
                                ' skips formatting and keeps its cell as it was.
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(itemNode.Cells, EnumLookup.GetInt(447000)), FormatDefaultValue(StringConverter.ToText(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(itemNode.Cells, EnumLookup.GetInt(447004))))))
                            End If

                            ' The counter goes up once per node. Its value becomes this node's row
                            ' number in _dataTable and the Indentnation that nested calls store.
                            _rowCounter += EnumLookup.GetInt(447008)
                            ' rowValues is a fresh array for each item. Its slots are set by
                            ' looked-up indexes, and any slot not set here stays Nothing when the
                            ' row is added.
                            Dim rowValues As Object() = New Object(EnumLookup.GetInt(447012) - 1) {}
                            rowValues(EnumLookup.GetInt(447016)) = _rowCounter
                            ' The key and group columns are stored as Double. A value that cannot
                            ' be converted throws here, and because the group branch has no
                            ' per-item Try, the outer Catch ends the walk before this row is
                            ' added.
                            rowValues(EnumLookup.GetInt(447020)) = DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(26016)))
                            rowValues(EnumLookup.GetInt(447024)) = Indentnation
                            rowValues(EnumLookup.GetInt(447028)) = DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(128536)))
                            ' The code column is stored as read, without conversion, unlike the
                            ' key and group columns above it.
                            rowValues(EnumLookup.GetInt(447032)) = RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(21130))
                            ' Records the parent node's cell value, so the working row can be tied
                            ' to the node it was placed under.
                            rowValues(EnumLookup.GetInt(447036)) = CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(parentnode.Cells, EnumLookup.GetInt(447040)))
                            rowValues(EnumLookup.GetInt(447044)) = RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(28060))
                            nodeCells = NodeAccessor.GetCells(itemNode)
                            indexArgs = New Object(EnumLookup.GetInt(447052) - 1) {}
                            indexArgs(EnumLookup.GetInt(447056)) = EnumLookup.GetInt(447060)
                            ' The node's cell value is read once more, after registration, totals
                            ' and formatting, so the working row stores the value as it stands
                            ' now.
                            rowValues(EnumLookup.GetInt(447048)) = AppHelpers.LateIndexReader.InvokeGet(nodeCells, indexArgs, Nothing)
                            ' Unlike the plain child rows at 650, the third of these slots carries
                            ' the code of the row that owns the group, not an empty string.
                            rowValues(EnumLookup.GetInt(447064)) = ""
                            rowValues(EnumLookup.GetInt(447068)) = ""
                            ' row here is the row that owns the group, not itemRow. Every item
                            ' under one group row therefore carries the same code in this slot.
                            rowValues(EnumLookup.GetInt(447072)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130))
                            ' Read after all the cell writes above, so the stored value reflects
                            ' the totals and formatting.
                            rowValues(EnumLookup.GetInt(447076)) = NumberConverter.Format(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(itemNode.Cells, EnumLookup.GetInt(447080)))))
                            ' The values are added as one new row of _dataTable. The array length
                            ' and slot positions decide which column each value lands in.
                            RowAdder.AddRow(RowCollectionProvider.GetRows(_dataTable), rowValues)
                            ' The working row is added and saved before the recursion. Rows from
                            ' nested levels therefore follow it in _dataTable with higher
                            ' counters.
                            TableChangesAccepter.AcceptChanges(_dataTable)
                            ' Descends into the new item node with the item's key and its group's
                            ' key. _rowCounter is passed as well, so nested rows point back at
                            ' this one.
                            PopulateNodes(itemNode, IntConverter.ToInteger(RowFieldReader.GetColumnValue(itemRow, ManifestDataHolder.GetString2(26016))), dsGet, IntConverter.ToInteger(RowFieldReader.GetColumnValue(groupRow, ManifestDataHolder.GetString2(128536))), _rowCounter, "", StringConverter.ToText(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130))))
                            ' HasChildren is checked after the recursion, so the extra entry
                            ' depends on whether PopulateNodes attached anything under itemNode.
                            If itemNode.HasChildren Then
                                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(itemNode), NodeStyleColorProvider.CreateDefault())
                            End If
                        Next
                    Next
                    ' Leaving after the last group ends this call. For a group row, the rows
                    ' selected into dr at the start are therefore never turned into nodes.
                    Exit Sub
                End If
                ' Reached only when neither special branch applied. It clears the flag that the
                ' skip test at 336 relies on.
                _isFilling = EnumLookup.GetInt(447092) <> 0
            End If

            ' Rows are visited in dr's sort order, and each row that passes the skip test becomes
            ' the next sibling under parentnode.
            For Each childRow As DataRow In dr
                ' Each child row has its own Try. An error outside the three inner Try blocks, for
                ' example while adding the working row, drops the rest of this child, leaves its
                ' node in the grid and moves on to the next row.
                Try
                    ' Matching rows are skipped before any node is added. They get no node, no
                    ' working row and no counter increment.
                    If StringMatcher.Contains(TextNormalizer.Normalize(SessionState.Clean(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21130)))), ManifestDataHolder.GetString2(334142)) And (If(_isFilling, 1, 0) = EnumLookup.GetInt(447100)) Then
                        ' Continue For leaves before Nodes.Add, so a skipped row leaves no empty
                        ' node behind under parentnode.
                        Continue For
                    End If
                    ' An empty node is added first and then fetched back from the end of Nodes,
                    ' the same way as at 64.
                    parentnode.Nodes.Add("")
                    Dim childNode As AdvancedDataGridView.TreeGridNode = parentnode.Nodes(parentnode.Nodes.Count - EnumLookup.GetInt(447104))
                    ' taxonomyCode2 starts as the raw code column and is trimmed only for the
                    ' special kind of row. This one variable then feeds the code cells, the amount
                    ' filter, the fallback label and the duplicate log.
                    Dim taxonomyCode2 As String = StringConverter.ToText(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21130)))
                    ' For rows of this kind, _currentName is taken from the row. The code is cut
                    ' to the text after a separator, offset by a looked-up amount. _currentName is
                    ' a field, so later rows that do not match keep this name, and it feeds the
                    ' amount filter at 564.
                    If AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(219576))))), ManifestDataHolder.GetString2(19952), EnumLookup.GetInt(447108) <> 0) = 0 Then
                        ' _currentName is this row's label column. Because it is a form field, it
                        ' stays set across recursive calls until another row of the same kind
                        ' replaces it.
                        _currentName = StringConverter.ToText(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(27604)))
                        ' The kept text starts at the separator's position plus a looked-up
                        ' offset. If the separator is found at position 5, Substring keeps
                        ' everything from 5 plus that offset to the end.
                        taxonomyCode2 = StringConverter2.AsString(StringSlicer.Substring(taxonomyCode2, IndexFinder.IndexOf(taxonomyCode2, ManifestDataHolder.GetString2(26361)) + EnumLookup.GetInt(447112)))
                    End If
                    ' The trimmed code is written before the late-bound member call and before
                    ' FullPath at 361. Those later steps therefore see the code already in place.
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447116)), taxonomyCode2)
                    Dim ischk As Boolean = StringMatcher.Contains(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447120)))), ManifestDataHolder.GetString2(12913))
                    ' Like item nodes in the group branch, each child node gets its own new list
                    ' as its Tag.
                    NodeTagSetter.SetTag(childNode, ListFactory.CreateStyle())

                    nodeCells = NodeAccessor.GetCells(childNode)
                    callArgs = New Object(EnumLookup.GetInt(447124) - 1) {}
                    sourceRow = childRow
                    ' childRow's key column is the argument. Later steps read the column again
                    ' through RowFieldReader, so after a copy-back they all see the changed key.
                    callArgs(EnumLookup.GetInt(447128)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(26016))
                    copyBack = New Boolean(EnumLookup.GetInt(447132) - 1) {}
                    copyBack(EnumLookup.GetInt(447136)) = EnumLookup.GetInt(447140) <> 0
                    ' Same by-reference copy-back as at 73. childRow's key column changes only if
                    ' the callee reports a change.
                    MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(447144) <> 0)
                    If copyBack(EnumLookup.GetInt(447148)) Then
                        ' childRow is one of the rows selected from dsGet, so this write changes
                        ' that row in place, and later selections in the walk see the new key.
                        RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(26016), callArgs(EnumLookup.GetInt(447152)))
                    End If

                    ' FullPath is taken after the code cell and the key call have run. The info
                    ' lookup below always uses this value, even if a later call hands back a
                    ' different path.
                    Dim strTaxomy As String = tgv_Taxonomy.FullPath(childNode, "")
                    ' Three separate Try blocks follow. A failure stops the rest of its own block
                    ' only. The next block, the working row at 637 and the recursion still run, so
                    ' a node can be recorded with cells only partly filled.
                    Try
                        ' The trimmed code is written again inside the Try, into a cell whose
                        ' index is looked up separately from the earlier write.
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447156)), taxonomyCode2)
                        ' The label is converted with KeyConverter.ToKey and then normalised. If
                        ' this throws, the info lookup, summary and registration are all skipped
                        ' for this node, but the second Try still runs.
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447160)), TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(27604))))))
                        ' Looks up the saved info row by node path, as at 80. Without a match, the
                        ' fixed defaults in the Else at 454 apply.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(strTaxomy), ManifestDataHolder.GetString2(12688))).Length > EnumLookup.GetInt(447164) Then
                            ' drTaxnomyInfo is the first of possibly several info rows with this
                            ' path, and it alone supplies the info values for the calls below.
                            Dim drTaxnomyInfo As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(strTaxomy), ManifestDataHolder.GetString2(12688)))(EnumLookup.GetInt(447168))
                            ' The three-way choice on childRow's column uses the same two
                            ' looked-up values and replacement strings as the group branch.
                            If AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218199), EnumLookup.GetInt(447172) <> 0) = 0 Then
                                nodeCells = NodeAccessor.GetCells(childNode)
                                callArgs = New Object(EnumLookup.GetInt(447176) - 1) {}
                                callArgs(EnumLookup.GetInt(447180)) = ManifestDataHolder.GetString2(218210)
                                MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(447184) <> 0)
                            ElseIf AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218215), EnumLookup.GetInt(447188) <> 0) = 0 Then
                                nodeCells = NodeAccessor.GetCells(childNode)
                                callArgs = New Object(EnumLookup.GetInt(447192) - 1) {}
                                callArgs(EnumLookup.GetInt(447196)) = ManifestDataHolder.GetString2(218228)
                                MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(447200) <> 0)
                            Else
                                nodeCells = NodeAccessor.GetCells(childNode)
                                callArgs = New Object(EnumLookup.GetInt(447204) - 1) {}
                                sourceRow = childRow
                                callArgs(EnumLookup.GetInt(447208)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(EnumLookup.GetInt(447212) - 1) {}
                                copyBack(EnumLookup.GetInt(447216)) = EnumLookup.GetInt(447220) <> 0
                                ' Only the pass-through case requests copy-back, because only
                                ' there is the argument a value taken from childRow.
                                MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(447224) <> 0)
                                If copyBack(EnumLookup.GetInt(447228)) Then
                                    RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(218176), callArgs(EnumLookup.GetInt(447232)))
                                End If
                            End If

                            nodeCells = NodeAccessor.GetCells(childNode)
                            callArgs = New Object(EnumLookup.GetInt(447236) - 1) {}
                            ' Two info-row values are passed through the same member without
                            ' copy-back, so drTaxnomyInfo is only read and never written.
                            callArgs(EnumLookup.GetInt(447240)) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(drTaxnomyInfo, ManifestDataHolder.GetString2(19812))))
                            MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(447244) <> 0)

                            nodeCells = NodeAccessor.GetCells(childNode)
                            callArgs = New Object(EnumLookup.GetInt(447248) - 1) {}
                            callArgs(EnumLookup.GetInt(447252)) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(drTaxnomyInfo, ManifestDataHolder.GetString2(21098))))
                            MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(447256) <> 0)

                            nodeCells = NodeAccessor.GetCells(childNode)
                            callArgs = New Object(EnumLookup.GetInt(447260) - 1) {}
                            callArgs(EnumLookup.GetInt(447264)) = strTaxomy
                            copyBack = New Boolean(EnumLookup.GetInt(447268) - 1) {}
                            copyBack(EnumLookup.GetInt(447272)) = EnumLookup.GetInt(447276) <> 0
                            ' The info lookup ran before this call, so it always used the path
                            ' from FullPath, not any value handed back here.
                            MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(447280) <> 0)
                            If copyBack(EnumLookup.GetInt(447284)) Then
                                ' Keeps strTaxomy in step with any value the late-bound call hands
                                ' back.
                                strTaxomy = DirectCast(ValueTypeChanger.ChangeType(callArgs(EnumLookup.GetInt(447288)), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If

                            nodeCells = NodeAccessor.GetCells(childNode)
                            callArgs = New Object(EnumLookup.GetInt(447292) - 1) {}
                            sourceRow = childRow
                            callArgs(EnumLookup.GetInt(447296)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(128439))
                            copyBack = New Boolean(EnumLookup.GetInt(447300) - 1) {}
                            copyBack(EnumLookup.GetInt(447304)) = EnumLookup.GetInt(447308) <> 0
                            ' Each childRow column passed with copy-back may be rewritten in
                            ' place. Since childRow came from the selection on dsGet, later
                            ' selections in this walk can see those changes.
                            MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(447312) <> 0)
                            If copyBack(EnumLookup.GetInt(447316)) Then
                                RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(128439), callArgs(EnumLookup.GetInt(447320)))
                            End If

                            nodeCells = NodeAccessor.GetCells(childNode)
                            callArgs = New Object(EnumLookup.GetInt(447324) - 1) {}
                            sourceRow = childRow
                            callArgs(EnumLookup.GetInt(447328)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(219702))
                            copyBack = New Boolean(EnumLookup.GetInt(447332) - 1) {}
                            copyBack(EnumLookup.GetInt(447336)) = EnumLookup.GetInt(447340) <> 0
                            ' This column gets its own copy-back check, so a change here cannot
                            ' overwrite the column handled just before it.
                            MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(447344) <> 0)
                            If copyBack(EnumLookup.GetInt(447348)) Then
                                RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(219702), callArgs(EnumLookup.GetInt(447352)))
                            End If

                            nodeCells = NodeAccessor.GetCells(childNode)
                            callArgs = New Object(EnumLookup.GetInt(447356) - 1) {}
                            sourceRow = childRow
                            callArgs(EnumLookup.GetInt(447360)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(EnumLookup.GetInt(447364) - 1) {}
                            copyBack(EnumLookup.GetInt(447368)) = EnumLookup.GetInt(447372) <> 0
                            ' The column that drove the three-way choice is passed again through
                            ' the first member name, with copy-back into the same column.
                            MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(447376) <> 0)
                            If copyBack(EnumLookup.GetInt(447380)) Then
                                RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(218176), callArgs(EnumLookup.GetInt(447384)))
                            End If

                            nodeCells = NodeAccessor.GetCells(childNode)
                            callArgs = New Object(EnumLookup.GetInt(447388) - 1) {}
                            ' The info row's value from the column that selects the special
                            ' branches is formatted and passed without copy-back.
                            callArgs(EnumLookup.GetInt(447392)) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(drTaxnomyInfo, ManifestDataHolder.GetString2(148082))))
                            MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(447396) <> 0)

                            ' The info row's label is preferred when it is non-empty. Otherwise
                            ' the cell's own text is cleaned of the same five substrings.
                            If AppHelpers.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(drTaxnomyInfo, ManifestDataHolder.GetString2(27604)))), "", EnumLookup.GetInt(447400) <> 0) <> 0 Then
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447404)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(drTaxnomyInfo, ManifestDataHolder.GetString2(27604)))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                            Else
                                ' Reading the cell back means that the normalised label written
                                ' earlier in this Try is the text that gets cleaned.
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447408)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447412))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                            End If
                        Else
                            ' Without a saved info row, childRow alone decides which value the
                            ' cell receives next.
                            If AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218199), EnumLookup.GetInt(447416) <> 0) = 0 Then
                                nodeCells = NodeAccessor.GetCells(childNode)
                                callArgs = New Object(EnumLookup.GetInt(447420) - 1) {}
                                callArgs(EnumLookup.GetInt(447424)) = ManifestDataHolder.GetString2(218210)
                                MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(447428) <> 0)
                            ElseIf AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218215), EnumLookup.GetInt(447432) <> 0) = 0 Then
                                nodeCells = NodeAccessor.GetCells(childNode)
                                callArgs = New Object(EnumLookup.GetInt(447436) - 1) {}
                                callArgs(EnumLookup.GetInt(447440)) = ManifestDataHolder.GetString2(218228)
                                MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(447444) <> 0)
                            Else
                                nodeCells = NodeAccessor.GetCells(childNode)
                                callArgs = New Object(EnumLookup.GetInt(447448) - 1) {}
                                sourceRow = childRow
                                callArgs(EnumLookup.GetInt(447452)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(EnumLookup.GetInt(447456) - 1) {}
                                copyBack(EnumLookup.GetInt(447460)) = EnumLookup.GetInt(447464) <> 0
                                MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(447468) <> 0)
                                If copyBack(EnumLookup.GetInt(447472)) Then
                                    RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(218176), callArgs(EnumLookup.GetInt(447476)))
                                End If
                            End If

                            nodeCells = NodeAccessor.GetCells(childNode)
                            callArgs = New Object(EnumLookup.GetInt(447480) - 1) {}
                            ' In place of the two info-row values, looked-up numbers go through
                            ' the same member name and in the same order as the saved branch.
                            callArgs(EnumLookup.GetInt(447484)) = EnumLookup.GetInt(447488)
                            MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(447492) <> 0)

                            nodeCells = NodeAccessor.GetCells(childNode)
                            callArgs = New Object(EnumLookup.GetInt(447496) - 1) {}
                            callArgs(EnumLookup.GetInt(447500)) = EnumLookup.GetInt(447504)
                            MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(447508) <> 0)

                            nodeCells = NodeAccessor.GetCells(childNode)
                            callArgs = New Object(EnumLookup.GetInt(447512) - 1) {}
                            callArgs(EnumLookup.GetInt(447516)) = strTaxomy
                            copyBack = New Boolean(EnumLookup.GetInt(447520) - 1) {}
                            copyBack(EnumLookup.GetInt(447524)) = EnumLookup.GetInt(447528) <> 0
                            ' strTaxomy goes out with copy-back exactly as in the saved branch,
                            ' and any returned value is converted back to String.
                            MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(447532) <> 0)
                            If copyBack(EnumLookup.GetInt(447536)) Then
                                strTaxomy = DirectCast(ValueTypeChanger.ChangeType(callArgs(EnumLookup.GetInt(447540)), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If

                            nodeCells = NodeAccessor.GetCells(childNode)
                            callArgs = New Object(EnumLookup.GetInt(447544) - 1) {}
                            sourceRow = childRow
                            callArgs(EnumLookup.GetInt(447548)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(128439))
                            copyBack = New Boolean(EnumLookup.GetInt(447552) - 1) {}
                            copyBack(EnumLookup.GetInt(447556)) = EnumLookup.GetInt(447560) <> 0
                            ' The same three childRow columns follow with copy-back in the same
                            ' order as in the saved branch, so both paths change childRow in the
                            ' same way.
                            MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(447564) <> 0)
                            If copyBack(EnumLookup.GetInt(447568)) Then
                                RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(128439), callArgs(EnumLookup.GetInt(447572)))
                            End If

                            nodeCells = NodeAccessor.GetCells(childNode)
                            callArgs = New Object(EnumLookup.GetInt(447576) - 1) {}
                            sourceRow = childRow
                            callArgs(EnumLookup.GetInt(447580)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(219702))
                            copyBack = New Boolean(EnumLookup.GetInt(447584) - 1) {}
                            copyBack(EnumLookup.GetInt(447588)) = EnumLookup.GetInt(447592) <> 0
                            MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(447596) <> 0)
                            If copyBack(EnumLookup.GetInt(447600)) Then
                                RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(219702), callArgs(EnumLookup.GetInt(447604)))
                            End If

                            nodeCells = NodeAccessor.GetCells(childNode)
                            callArgs = New Object(EnumLookup.GetInt(447608) - 1) {}
                            sourceRow = childRow
                            callArgs(EnumLookup.GetInt(447612)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(EnumLookup.GetInt(447616) - 1) {}
                            copyBack(EnumLookup.GetInt(447620)) = EnumLookup.GetInt(447624) <> 0
                            MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, EnumLookup.GetInt(447628) <> 0)
                            If copyBack(EnumLookup.GetInt(447632)) Then
                                RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(218176), callArgs(EnumLookup.GetInt(447636)))
                            End If

                            nodeCells = NodeAccessor.GetCells(childNode)
                            callArgs = New Object(EnumLookup.GetInt(447640) - 1) {}
                            ' Where the saved branch passes the info row's formatted value, a
                            ' looked-up number goes through the same member here.
                            callArgs(EnumLookup.GetInt(447644)) = EnumLookup.GetInt(447648)
                            MemberInvoker.CallMember(nodeCells, Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(447652) <> 0)

                            ' Only the cleanup of the cell's own text runs here. Unlike the saved
                            ' branch, there is no info label to prefer.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447656)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447660))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                        End If

                        ' The summary and registration run inside the first Try. A failure above
                        ' means this node is neither summarised nor registered in _conceptNodes or
                        ' _elementNodes.
                        UpdateNodeSummary(childNode)
                        ' Registration reads the cell value through the late-bound indexer. If
                        ' that read throws, the first Try's Catch takes it and both maps stay
                        ' unchanged for this node.
                        nodeCells = NodeAccessor.GetCells(childNode)
                        indexArgs = New Object(EnumLookup.GetInt(447664) - 1) {}
                        indexArgs(EnumLookup.GetInt(447668)) = EnumLookup.GetInt(447672)
                        If HashLookup.GetValue(_conceptNodes, KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(nodeCells, indexArgs, Nothing))) Is Nothing Then
                            nodeCells = NodeAccessor.GetCells(childNode)
                            indexArgs = New Object(EnumLookup.GetInt(447676) - 1) {}
                            indexArgs(EnumLookup.GetInt(447680)) = EnumLookup.GetInt(447684)
                            ' An entry is added only when the lookup returns Nothing. Because
                            ' _conceptNodes is a form field, this first-wins rule holds across all
                            ' recursive calls of one walk.
                            HashAdder.AddEntry(_conceptNodes, KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(nodeCells, indexArgs, Nothing)), tgv_Taxonomy.FullIndexPath(childNode))
                        End If
                        ' _elementNodes is keyed by childRow's key column after any copy-back, so
                        ' a key changed by the late-bound calls is registered under its new value.
                        If HashLookup.GetValue(_elementNodes, KeyConverter.ToKey(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                            HashAdder.AddEntry(_elementNodes, KeyConverter.ToKey(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(childNode))
                        Else
                            ' A duplicate element key is logged with taxonomyCode2, the trimmed
                            ' code shown in the node, rather than the raw column value.
                            TextAppender.Append(_pathBuilder, StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016)), ManifestDataHolder.GetString2(43338)), taxonomyCode2), ManifestDataHolder.GetString2(43338)), CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Parent.Cells, EnumLookup.GetInt(447688)))), ManifestDataHolder.GetString2(58765)))
                        End If
                    Catch ex As Exception
                    End Try

                    ' The second Try covers the label fallback, the comment cell and both amount
                    ' totals. It runs even when the first Try failed part way.
                    Try
                        ' Both cells are cleared first, so values left over from another row
                        ' cannot survive into this node.
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447692)), "")
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447696)), "")
                        ' The label step runs only when the tested cell reads as empty after
                        ' Clean. If that cell is one of the two cleared just above, the test
                        ' passes every time.
                        If AppHelpers.StringComparer.CompareString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447700)))), "", EnumLookup.GetInt(447704) <> 0) = 0 Then
                            ' The amount row is matched by code, _currentName and the Original
                            ' period. _currentName may come from an earlier row, as noted at 342.
                            Dim filterParts As String() = New String(EnumLookup.GetInt(447708) - 1) {}
                            ' filterParts holds alternating looked-up pieces and values: the code,
                            ' then _currentName, then the period. ArrayJoiner joins them in slot
                            ' order into one filter string.
                            filterParts(EnumLookup.GetInt(447712)) = ManifestDataHolder.GetString2(12716)
                            filterParts(EnumLookup.GetInt(447716)) = SessionState.ToStr(taxonomyCode2)
                            filterParts(EnumLookup.GetInt(447720)) = ManifestDataHolder.GetString2(360075)
                            filterParts(EnumLookup.GetInt(447724)) = SessionState.ToStr(_currentName)
                            filterParts(EnumLookup.GetInt(447728)) = ManifestDataHolder.GetString2(21329)
                            filterParts(EnumLookup.GetInt(447732)) = AppSettings.Original
                            ' Only a count equal to the looked-up value leads to the amount row's
                            ' label. Any other count, including zero, falls back to the trimmed
                            ' code.
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(12130)), ArrayJoiner.JoinValues(filterParts)).Length = EnumLookup.GetInt(447736) Then
                                ' The identical filter is rebuilt and run again to fetch the first
                                ' row. Both selections must stay the same, or the count test and
                                ' the row used can disagree.
                                filterParts = New String(EnumLookup.GetInt(447740) - 1) {}
                                filterParts(EnumLookup.GetInt(447744)) = ManifestDataHolder.GetString2(12716)
                                filterParts(EnumLookup.GetInt(447748)) = SessionState.ToStr(taxonomyCode2)
                                filterParts(EnumLookup.GetInt(447752)) = ManifestDataHolder.GetString2(360075)
                                filterParts(EnumLookup.GetInt(447756)) = SessionState.ToStr(_currentName)
                                filterParts(EnumLookup.GetInt(447760)) = ManifestDataHolder.GetString2(21329)
                                filterParts(EnumLookup.GetInt(447764)) = AppSettings.Original
                                ' The first row of the repeated selection supplies the label for
                                ' this node.
                                Dim amountInfoRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(12130)), ArrayJoiner.JoinValues(filterParts))(EnumLookup.GetInt(447768))
                                ' A non-empty label on the amount row wins. Otherwise the trimmed
                                ' code is used. Both are cleaned with the same five removals.
                                If AppHelpers.StringComparer.CompareString(SessionState.Clean(RowFieldReader.GetColumnValue(amountInfoRow, ManifestDataHolder.GetString2(218258))), "", EnumLookup.GetInt(447772) <> 0) <> 0 Then
                                    ' Here SessionState.Clean is applied directly to the amount
                                    ' row's label column before the five removals, without the
                                    ' AsString step used elsewhere.
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447776)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(SessionState.Clean(RowFieldReader.GetColumnValue(amountInfoRow, ManifestDataHolder.GetString2(218258))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                                Else
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447780)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(taxonomyCode2), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                                End If
                            Else
                                ' The fallback uses taxonomyCode2, the code as the node shows it.
                                ' For trimmed rows, the label therefore leaves out the text before
                                ' the separator.
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447784)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(taxonomyCode2), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                            End If
                        End If

                        ' Only rows whose flag column passes both marker tests get a comment cell.
                        ' Any other row leaves that cell untouched.
                        If (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(129509)), 1, 0) = EnumLookup.GetInt(447788)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(158472)), 1, 0) = EnumLookup.GetInt(447792)) Then
                            ' This nested Try sits inside the second Try, so a failure in the
                            ' comment lookup does not stop the amount totals below.
                            Try
                                ' The cell is cleared before the lookup, so a node with no comment
                                ' row ends up empty rather than keeping old text.
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447796)), "")
                                nodeCells = NodeAccessor.GetCells(childNode)
                                indexArgs = New Object(EnumLookup.GetInt(447800) - 1) {}
                                indexArgs(EnumLookup.GetInt(447804)) = EnumLookup.GetInt(447808)
                                ' Comment rows are found by the node's cell value. Only the first
                                ' match is shown, and failures are swallowed by the inner Try.
                                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(nodeCells, indexArgs, Nothing)), ManifestDataHolder.GetString2(12688))).Length > EnumLookup.GetInt(447812) Then
                                    nodeCells = NodeAccessor.GetCells(childNode)
                                    indexArgs = New Object(EnumLookup.GetInt(447816) - 1) {}
                                    indexArgs(EnumLookup.GetInt(447820)) = EnumLookup.GetInt(447824)
                                    ' commentRow is the first row of the repeated selection on the
                                    ' comments table, filtered through FilterBuilder3 by the
                                    ' node's cell value.
                                    Dim commentRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(nodeCells, indexArgs, Nothing)), ManifestDataHolder.GetString2(12688)))(EnumLookup.GetInt(447828))
                                    ' The comment column is cleaned and converted to a string
                                    ' before it is written into the cell.
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447832)), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(commentRow, ManifestDataHolder.GetString2(19943)))))
                                End If
                            Catch ex As Exception
                            End Try
                        End If

                        ' Original-period amounts are added up into the cell in the same way as at
                        ' 272. Each pass reads the grid value back, so amounts accumulate.
                        nodeCells = NodeAccessor.GetCells(childNode)
                        indexArgs = New Object(EnumLookup.GetInt(447836) - 1) {}
                        indexArgs(EnumLookup.GetInt(447840)) = EnumLookup.GetInt(447844)
                        ' For a plain child, the Original selection is keyed by the node's cell
                        ' value read through the late-bound indexer, with AppSettings.Original as
                        ' the period.
                        Dim originalRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(nodeCells, indexArgs, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.Original))
                        For Each amountRow As DataRow In originalRows
                            Dim amountCell As DataGridViewCell = CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447852))
                            ' Amounts build on each other. For a cell of 0 and amount rows of 10,
                            ' 20 and 30, the cell reads 10, then 30, then 60, because each pass
                            ' reads the value the previous pass wrote.
                            total = DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447856)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(amountRow, ManifestDataHolder.GetString2(21383)))
                            CellWriter.SetValue(amountCell, DoubleBoxer.Box(total))
                        Next
                        nodeCells = NodeAccessor.GetCells(childNode)
                        indexArgs = New Object(EnumLookup.GetInt(447864) - 1) {}
                        indexArgs(EnumLookup.GetInt(447868)) = EnumLookup.GetInt(447872)
                        ' The cell is formatted only when Original rows exist, as at 284.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(nodeCells, indexArgs, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.Original)).Length > EnumLookup.GetInt(447876) Then
                            ' FormatDefaultValue sees the final Original total as text, and its
                            ' result replaces the numeric value in the cell.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447880)), FormatDefaultValue(StringConverter.ToText(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447884))))))
                        End If

                        ' Current-period amounts are totalled into their own cell after the
                        ' Original ones.
                        nodeCells = NodeAccessor.GetCells(childNode)
                        indexArgs = New Object(EnumLookup.GetInt(447888) - 1) {}
                        indexArgs(EnumLookup.GetInt(447892)) = EnumLookup.GetInt(447896)
                        ' Current rows use AppSettings.Current in place of AppSettings.Original.
                        ' Everything else in the filter is built the same way.
                        Dim currentRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(nodeCells, indexArgs, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.Current))
                        For Each amountRow As DataRow In currentRows
                            Dim amountCell As DataGridViewCell = CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447904))
                            total = DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447908)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(amountRow, ManifestDataHolder.GetString2(21383)))
                            CellWriter.SetValue(amountCell, DoubleBoxer.Box(total))
                        Next
                        nodeCells = NodeAccessor.GetCells(childNode)
                        indexArgs = New Object(EnumLookup.GetInt(447916) - 1) {}
                        indexArgs(EnumLookup.GetInt(447920)) = EnumLookup.GetInt(447924)
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(nodeCells, indexArgs, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.Current)).Length > EnumLookup.GetInt(447928) Then
                            ' A failure anywhere in this Try drops only the remaining totals for
                            ' this node. The working row below still records whatever the cell
                            ' holds at that point.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447932)), FormatDefaultValue(StringConverter.ToText(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(447936))))))
                        End If
                    Catch ex As Exception
                    End Try

                    ' This runs even if the Try blocks above failed, so every node that got past
                    ' 339 receives a working row and a counter value.
                    _rowCounter += EnumLookup.GetInt(447940)
                    ' rowValues is a fresh array for each child, so no slot from a previous child
                    ' carries over. Slots not set here stay Nothing.
                    Dim rowValues As Object() = New Object(EnumLookup.GetInt(447944) - 1) {}
                    ' _rowCounter is read right after the increment. This row's counter is
                    ' therefore the same value the recursive call below receives as Indentnation.
                    rowValues(EnumLookup.GetInt(447948)) = _rowCounter
                    ' The key and group columns are converted to Double. A value that cannot be
                    ' converted throws, and the per-row Catch drops this child before its row is
                    ' added and before the recursion.
                    rowValues(EnumLookup.GetInt(447952)) = DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016)))
                    ' Indentnation holds the counter of the row under which this call was made,
                    ' and 0 when a caller passes none. Each working row therefore points at its
                    ' parent's row.
                    rowValues(EnumLookup.GetInt(447956)) = Indentnation
                    rowValues(EnumLookup.GetInt(447960)) = DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(128536)))
                    rowValues(EnumLookup.GetInt(447964)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(21130))
                    ' The parent's cell value comes from parentnode, so every child added in this
                    ' loop stores the same value in this slot.
                    rowValues(EnumLookup.GetInt(447968)) = CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(parentnode.Cells, EnumLookup.GetInt(447972)))
                    rowValues(EnumLookup.GetInt(447976)) = RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(28060))
                    nodeCells = NodeAccessor.GetCells(childNode)
                    indexArgs = New Object(EnumLookup.GetInt(447984) - 1) {}
                    indexArgs(EnumLookup.GetInt(447988)) = EnumLookup.GetInt(447992)
                    ' This cell value is read after all three Try blocks, so it reflects whatever
                    ' they managed to write, even if some of them failed.
                    rowValues(EnumLookup.GetInt(447980)) = AppHelpers.LateIndexReader.InvokeGet(nodeCells, indexArgs, Nothing)
                    ' These slots stay empty for plain child rows. The group branch fills the
                    ' third of them at 319.
                    rowValues(EnumLookup.GetInt(447996)) = ""
                    rowValues(EnumLookup.GetInt(448000)) = ""
                    rowValues(EnumLookup.GetInt(448004)) = ""
                    ' The stored value is the cell read back, cleaned and passed through
                    ' NumberConverter.Format after the totals were written.
                    rowValues(EnumLookup.GetInt(448008)) = NumberConverter.Format(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Cells, EnumLookup.GetInt(448012)))))
                    ' The row is added whether or not the node's cells were filled completely.
                    RowAdder.AddRow(RowCollectionProvider.GetRows(_dataTable), rowValues)
                    ' Saved before recursing, so the table already holds this row when rows for
                    ' the child's own children are added.
                    TableChangesAccepter.AcceptChanges(_dataTable)
                    ' The child's rows receive this row's counter as Indentnation. An empty
                    ' strParent makes the nested call use the key-only filter at 22.
                    PopulateTreeNodes(childRow, childNode, dsGet, "", _rowCounter)
                    ' Only nodes that actually gained children during the recursion get the extra
                    ' entry added.
                    If childNode.HasChildren Then
                        ' The extra entry is added after the recursive call. A child whose own
                        ' rows were all skipped or failed before Nodes.Add gets none.
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(childNode), NodeStyleColorProvider.CreateDefault())
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
            ' Trace.TraceError writes to the configured trace listeners. The error ends only this
            ' call: a nested call returns normally to its caller's loop, which goes on with the
            ' next sibling. Nested calls always pass an empty strParent, so the message names a
            ' parent only for a call made with one.
            System.Diagnostics.Trace.TraceError("PopulateTreeNodes: the walk under " & strParent & " stopped early. " & ex.ToString())
        End Try
    End Sub

End Class
