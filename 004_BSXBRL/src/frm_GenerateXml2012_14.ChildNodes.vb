' Builds the taxonomy tree grid one level at a time. LoadTaxonomyTree takes a parent DataRow and
' its TreeGridNode, selects the parent's child rows from the DataTable ts, and adds a node for
' each one. It then fills the node's cells, appends a matching row to dt_taxonomy and recurses
' into the new node. Rows marked by dimension take a separate path: they either hand member ids to
' BuildTaxonomyNodes or build member nodes here and recurse through BuildTaxonomyTree. Cells are
' written partly through typed helpers and partly by calling members of the cells collection by
' name, with changed arguments copied back into the source row. Form fields carry state across
' every call, most of all _rowCounter, _lastSearchText, _levelLookup, _nodePathsByKey and
' _labelBuilder, and empty Catch blocks absorb any exception.
Option Strict Off
Option Explicit On

Partial Public Class frm_GenerateXml2012_14
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one level of the tree under tn from the rows of ts that the parent row selects, then
    ''' recurses into each new node. code1 switches the child filter between its two forms, and
    ''' level is only handed on to BuildTaxonomyNodes. The method returns nothing: its results are
    ''' the nodes added under tn, their cell values, the rows appended to dt_taxonomy and the
    ''' entries left in the shared form fields.
    ''' </summary>
    Private Sub LoadTaxonomyTree(row As DataRow, tn As AdvancedDataGridView.TreeGridNode, ts As DataTable, Optional code1 As String = "", Optional level As Integer = 0)
        ' Any exception not caught by an inner block lands in this outer Catch and ends the method
        ' silently. Nodes and dt_taxonomy rows already added stay in place. In the dimension
        ' branch this drops every later member, while the element-row loop has its own per-row
        ' Try.
        Try
            ' Filled once, before the dimension branch is tested, and read only by the element-row
            ' loop; when a dimension sub-case matches, the method leaves before this array is
            ' walked.
            Dim matchedRows As DataRow()
            ' CompareString returns 0 when code1 equals the empty string under the compare option
            ' given by the looked-up flag, so the default value of code1 takes the first filter
            ' form. Both forms key the selection on the parent row's column named by
            ' GetString2(26016). Both pass the same third argument, GetString2(128608), that every
            ' selection from ts in this method uses.
            If AppHelpers.StringComparer.CompareString(code1, "", AppHelpers.EnumLookup.GetInt(587004) <> 0) = 0 Then
                ' The filter is built from one fixed column text and the parent's key after
                ' KeyConverter.ToKey, so nothing else about the parent affects which children
                ' match in this form.
                matchedRows = AppHelpers.RowSelector.SelectRows(ts, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(26021), AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(26016)))), AppHelpers.ManifestDataHolder.GetString2(128608))
            Else
                ' With a non-empty code1, FilterBuilder3 wraps code1 between two fixed fragments
                ' and the parent's key is joined on after it, so the same parent can yield
                ' different children depending on the code1 it is called with.
                matchedRows = AppHelpers.RowSelector.SelectRows(ts, AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(219526), code1, AppHelpers.ManifestDataHolder.GetString2(219551)), AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(26016)))), AppHelpers.ManifestDataHolder.GetString2(128608))
            End If

            ' copyRow, callArgs and copyBack are scratch variables reused by every call made by
            ' member name below. Each call builds a fresh callArgs array, and copyRow is pointed
            ' at the current source row just before any call whose changed argument must be
            ' written back.
            Dim copyRow As DataRow
            Dim callArgs As Object()
            Dim copyBack As Boolean()

            ''By dimension
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(79502))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(373060))) Then
                ' Entered only when the parent's type column, cleaned and normalized, contains the
                ' normalized marker text. _isLoading is set from a looked-up flag on entry. The
                ' reset at the end of this branch is reached only when neither sub-case below
                ' applies, because both of them leave through Exit Try.
                _isLoading = AppHelpers.EnumLookup.GetInt(587008) <> 0
                ' First sub-case: the parent's column named by GetString2(148082) is formatted by
                ' NumberConverter.Format and compared with a looked-up constant. The second
                ' sub-case tests the same column against a different constant. Because this block
                ' ends with Exit Try, at most one sub-case runs per call.
                If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(148082))))) = AppHelpers.EnumLookup.GetConstant(587012) Then
                    ' When the selection is empty or the looked-up index is past its end, the
                    ' indexer throws. The empty Catch swallows that, and _defaultLevel keeps
                    ' whatever value it held before, which may have been set for an earlier
                    ' parent.
                    Try
                        ' _defaultLevel takes the integer in the key column of one row, picked by
                        ' a looked-up index. The row comes from a selection built from a fixed
                        ' prefix, the parent's column named by GetString2(28330) and a closing
                        ' fragment. The second sub-case walks every row of this same selection.
                        _defaultLevel = AppHelpers.IntConverter.ToInteger(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector.SelectRows(ts, AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.ManifestDataHolder.GetString2(26021), AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(28330))), AppHelpers.ManifestDataHolder.GetString2(373087))), AppHelpers.ManifestDataHolder.GetString2(128608))(AppHelpers.EnumLookup.GetInt(587020)), AppHelpers.ManifestDataHolder.GetString2(26016)))
                    Catch ex As Exception
                    End Try

                    ' Each axis row is found by a filter made of a fixed prefix, the parent's
                    ' column named by GetString2(96981) and a closing fragment. The member ids of
                    ' one axis are gathered and processed in full before the next axis row is
                    ' taken.
                    For Each axisRow As DataRow In AppHelpers.RowSelector.SelectRows(ts, AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.ManifestDataHolder.GetString2(368745), AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(96981))), AppHelpers.ManifestDataHolder.GetString2(12688))), AppHelpers.ManifestDataHolder.GetString2(128608))
                        ' _errorList is replaced with a new list for every axis row, so ids never
                        ' carry over from one axis to the next. Because it is a form field, it
                        ' still holds the last axis's ids after the method returns.
                        _errorList = AppHelpers.ListFactory.CreateStyle()
                        ' Gathers, for the current axis, the key of each ts row whose filter
                        ' matches the axis row's key; the list is complete before any node is
                        ' built from it.
                        For Each childRow As DataRow In AppHelpers.RowSelector.SelectRows(ts, AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.ManifestDataHolder.GetString2(26326), AppHelpers.RowFieldReader.GetColumnValue(axisRow, AppHelpers.ManifestDataHolder.GetString2(26016)))), AppHelpers.ManifestDataHolder.GetString2(128608))
                            AppHelpers.ListIndexer.AddItem(_errorList, AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(26016))))
                        Next

                        ' Walks the ids in the order the selection returned them. Each id goes to
                        ' BuildTaxonomyNodes with tn as its parent argument, and no node is
                        ' created here for the axis row itself.
                        For Each item As Object In _errorList
                            ' Each stored id must convert to an integer. If IntConverter.ToInteger
                            ' throws for one, no inner Try is around it, so the outer Catch ends
                            ' the whole method at that point.
                            Dim memberId As Integer = AppHelpers.IntConverter.ToInteger(item)
                            ' levelArgs is the argument list for a late-bound read of tn's cells.
                            ' It is sized by a looked-up count, and its slot holds the looked-up
                            ' argument that picks the cell to read.
                            Dim levelArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(587036) - 1) {}
                            levelArgs(AppHelpers.EnumLookup.GetInt(587040)) = AppHelpers.EnumLookup.GetInt(587044)
                            ' BuildTaxonomyNodes gets tn and the member id. It also gets the
                            ' cleaned value of tn's cell, a looked-up constant, level unchanged,
                            ' an empty string and the parent's name column from GetString2(21130)
                            ' as text. _rowCounter is not passed in this call.
                            BuildTaxonomyNodes(tn, memberId, ts, AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(tn), levelArgs, Nothing))), AppHelpers.EnumLookup.GetInt(587048), level, "", AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(21130))))
                        Next

                        ' Runs after each axis, not once at the end, so with several axes the
                        ' style call can repeat for the same tn. It applies when tn has any child,
                        ' whether that child came from this axis or an earlier one.
                        If tn.HasChildren Then
                            ' Hands tn's default cell style and the color from
                            ' NodeStyleColorProvider.CreateDefault to ChildNodeAdder.AddNode; the
                            ' same pairing marks childNode and newNode at their own checks further
                            ' down.
                            AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(tn), AppHelpers.NodeStyleColorProvider.CreateDefault())
                        End If
                    Next
                    ' Exit Try leaves the outer Try block, so after this sub-case the element-row
                    ' loop and the _isLoading reset are skipped and the method returns.
                    Exit Try
                End If

                ' Second sub-case, compared against its own looked-up constant. Member nodes are
                ' built here in this method rather than by BuildTaxonomyNodes, and each one is
                ' filled, recorded in dt_taxonomy and recursed into before the next is created.
                If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(148082))))) = AppHelpers.EnumLookup.GetConstant(587056) Then
                    ' Walks every row of the selection whose single indexed row set _defaultLevel
                    ' in the first sub-case, one table row at a time.
                    For Each tableRow As DataRow In AppHelpers.RowSelector.SelectRows(ts, AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.ManifestDataHolder.GetString2(26021), AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(28330))), AppHelpers.ManifestDataHolder.GetString2(373087))), AppHelpers.ManifestDataHolder.GetString2(128608))
                        Dim tableLevel As Integer = AppHelpers.IntConverter.ToInteger(AppHelpers.RowFieldReader.GetColumnValue(tableRow, AppHelpers.ManifestDataHolder.GetString2(128536)))

                        ' Member rows come from the same filter shape as the axis rows above, but
                        ' keyed on the table row's column named by GetString2(96981) instead of
                        ' the parent row's.
                        For Each memberRow As DataRow In AppHelpers.RowSelector.SelectRows(ts, AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.ManifestDataHolder.GetString2(368745), AppHelpers.RowFieldReader.GetColumnValue(tableRow, AppHelpers.ManifestDataHolder.GetString2(96981))), AppHelpers.ManifestDataHolder.GetString2(12688))), AppHelpers.ManifestDataHolder.GetString2(128608))
                            ' The array passed to Nodes.Add holds the new node's values. Only the
                            ' slot at a looked-up index is filled, with the member's name column
                            ' named by GetString2(21130); every other slot stays Nothing.
                            Dim nodeArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(587072) - 1) {}
                            nodeArgs(AppHelpers.EnumLookup.GetInt(587076)) = AppHelpers.RowFieldReader.GetColumnValue(memberRow, AppHelpers.ManifestDataHolder.GetString2(21130))
                            tn.Nodes.Add(nodeArgs)
                            ' The new node is read back by position, count minus a looked-up
                            ' amount, which relies on Nodes.Add appending at the end of tn's
                            ' collection.
                            Dim childNode As AdvancedDataGridView.TreeGridNode = tn.Nodes(tn.Nodes.Count - AppHelpers.EnumLookup.GetInt(587080))
                            ' Each node's Tag gets its own new list from ListFactory.CreateStyle,
                            ' so no two nodes share one.
                            AppHelpers.NodeTagSetter.SetTag(childNode, AppHelpers.ListFactory.CreateStyle())
                            ' The cell gets _rowCounter plus a looked-up amount, computed before
                            ' _rowCounter itself is raised further down. With _rowCounter at 12,
                            ' the cell shows 12 plus that amount. The node's dt_taxonomy row is
                            ' numbered with the counter after its increase.
                            AppHelpers.CellSetter.SetCellValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(587084)), _rowCounter + AppHelpers.EnumLookup.GetInt(587088))

                            ' Copy-back call pattern used for the rest of the node. The member's
                            ' key goes into callArgs, copyBack gets its flag from a lookup, and
                            ' the member named by GetString2(218048) is called by name on
                            ' childNode's cells. Afterwards, if the flag is set, the value left in
                            ' callArgs is unwrapped and written into the same column of the row. A
                            ' change the callee makes to its argument therefore reaches the source
                            ' row.
                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(587092) - 1) {}
                            ' copyRow is pointed at memberRow again before each copy-back call;
                            ' the write-back goes to whatever row copyRow names at that moment.
                            copyRow = memberRow
                            callArgs(AppHelpers.EnumLookup.GetInt(587096)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(26016))
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(587100) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(587104)) = AppHelpers.EnumLookup.GetInt(587108) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(587112) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(587116)) Then
                                AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(26016), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(587120)))))
                            End If

                            ' Path of the new node within tgv_Taxonomy, taken once the node sits
                            ' under tn. It is the key for the label table lookup below and is
                            ' later passed through a copy-back call.
                            Dim nodePath As String = tgv_Taxonomy.FullPath(childNode, "")
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(587124)), AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(memberRow, AppHelpers.ManifestDataHolder.GetString2(27604))))))

                            ' Looks for label rows in the ModelDataSet table named by
                            ' GetString2(218055) whose filter column equals nodePath, closed by a
                            ' fixed fragment. The count is compared with a looked-up amount, and
                            ' the same Select runs again on the next line to fetch the row, so the
                            ' table is queried twice per node.
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(218055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(218078), AppHelpers.SessionState.ToStr(nodePath), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(587128) Then
                                ' labelRow is the match at a looked-up index of that second query;
                                ' it supplies the formatted values and the label text written
                                ' below.
                                Dim labelRow As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(218055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(218078), AppHelpers.SessionState.ToStr(nodePath), AppHelpers.ManifestDataHolder.GetString2(12688)))(AppHelpers.EnumLookup.GetInt(587132))

                                ' Three-way choice on the member's column named by
                                ' GetString2(218176), cleaned and normalized. One literal maps to
                                ' the fixed text GetString2(218210) and a second to
                                ' GetString2(218228). Both are written through the member named by
                                ' GetString2(32923) without copy-back. Any other value is passed
                                ' as it stands, with copy-back.
                                If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(memberRow, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218199), AppHelpers.EnumLookup.GetInt(587136) <> 0) = 0 Then
                                    callArgs = New Object(AppHelpers.EnumLookup.GetInt(587140) - 1) {}
                                    callArgs(AppHelpers.EnumLookup.GetInt(587144)) = AppHelpers.ManifestDataHolder.GetString2(218210)
                                    AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(587148) <> 0)
                                ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(memberRow, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218215), AppHelpers.EnumLookup.GetInt(587152) <> 0) = 0 Then
                                    callArgs = New Object(AppHelpers.EnumLookup.GetInt(587156) - 1) {}
                                    callArgs(AppHelpers.EnumLookup.GetInt(587160)) = AppHelpers.ManifestDataHolder.GetString2(218228)
                                    AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(587164) <> 0)
                                Else
                                    ' Fallback: the column's own value goes through the named
                                    ' member, and a value changed by the callee is written back to
                                    ' the same column of memberRow.
                                    callArgs = New Object(AppHelpers.EnumLookup.GetInt(587168) - 1) {}
                                    copyRow = memberRow
                                    callArgs(AppHelpers.EnumLookup.GetInt(587172)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176))
                                    copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(587176) - 1) {}
                                    copyBack(AppHelpers.EnumLookup.GetInt(587180)) = AppHelpers.EnumLookup.GetInt(587184) <> 0
                                    AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(587188) <> 0)
                                    If copyBack(AppHelpers.EnumLookup.GetInt(587192)) Then
                                        AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(587196)))))
                                    End If
                                End If

                                ' Two values from labelRow, the columns named by GetString2(19812)
                                ' and GetString2(21098), are formatted by NumberConverter.Format
                                ' and passed to the member named by GetString2(218048). These
                                ' calls pass no copy-back array, so nothing flows back to any row.
                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(587200) - 1) {}
                                callArgs(AppHelpers.EnumLookup.GetInt(587204)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(labelRow, AppHelpers.ManifestDataHolder.GetString2(19812)))))
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(587208) <> 0)

                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(587212) - 1) {}
                                callArgs(AppHelpers.EnumLookup.GetInt(587216)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(labelRow, AppHelpers.ManifestDataHolder.GetString2(21098)))))
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(587220) <> 0)

                                ' nodePath goes through the same member with copy-back. When the
                                ' flag is set, the returned value is converted by
                                ' ValueTypeChanger.ChangeType to the String type and replaces
                                ' nodePath.
                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(587224) - 1) {}
                                callArgs(AppHelpers.EnumLookup.GetInt(587228)) = nodePath
                                copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(587232) - 1) {}
                                copyBack(AppHelpers.EnumLookup.GetInt(587236)) = AppHelpers.EnumLookup.GetInt(587240) <> 0
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(587244) <> 0)
                                If copyBack(AppHelpers.EnumLookup.GetInt(587248)) Then
                                    nodePath = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(587252))), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                                End If

                                ' Three more copy-back calls follow, for the member columns named
                                ' by GetString2(128439), GetString2(219702) and
                                ' GetString2(218176). The first two go through the member named by
                                ' GetString2(32923) and the last through GetString2(218048). The
                                ' column already handled in the three-way choice is therefore
                                ' passed a second time, to the other member.
                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(587256) - 1) {}
                                copyRow = memberRow
                                callArgs(AppHelpers.EnumLookup.GetInt(587260)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(128439))
                                copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(587264) - 1) {}
                                copyBack(AppHelpers.EnumLookup.GetInt(587268)) = AppHelpers.EnumLookup.GetInt(587272) <> 0
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(587276) <> 0)
                                If copyBack(AppHelpers.EnumLookup.GetInt(587280)) Then
                                    AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(128439), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(587284)))))
                                End If

                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(587288) - 1) {}
                                copyRow = memberRow
                                callArgs(AppHelpers.EnumLookup.GetInt(587292)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(219702))
                                copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(587296) - 1) {}
                                copyBack(AppHelpers.EnumLookup.GetInt(587300)) = AppHelpers.EnumLookup.GetInt(587304) <> 0
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(587308) <> 0)
                                If copyBack(AppHelpers.EnumLookup.GetInt(587312)) Then
                                    AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(219702), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(587316)))))
                                End If

                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(587320) - 1) {}
                                copyRow = memberRow
                                callArgs(AppHelpers.EnumLookup.GetInt(587324)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(587328) - 1) {}
                                copyBack(AppHelpers.EnumLookup.GetInt(587332)) = AppHelpers.EnumLookup.GetInt(587336) <> 0
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(587340) <> 0)
                                If copyBack(AppHelpers.EnumLookup.GetInt(587344)) Then
                                    AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(587348)))))
                                End If

                                ' The label row's column named by GetString2(148082), the same
                                ' column the parent is tested on when the dimension branch starts,
                                ' is formatted and passed to the member named by
                                ' GetString2(32923).
                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(587352) - 1) {}
                                callArgs(AppHelpers.EnumLookup.GetInt(587356)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(labelRow, AppHelpers.ManifestDataHolder.GetString2(148082)))))
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(587360) <> 0)

                                ' Label text wins when the label row has any in its column named
                                ' by GetString2(27604); a non-zero CompareString result means the
                                ' cleaned text differs from the empty string.
                                If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(labelRow, AppHelpers.ManifestDataHolder.GetString2(27604))))), "", AppHelpers.EnumLookup.GetInt(587364) <> 0) <> 0 Then
                                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(587368)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(labelRow, AppHelpers.ManifestDataHolder.GetString2(27604))))))
                                Else
                                    ' Without label text, a cell's current value is cleaned and
                                    ' five fixed fragments are removed from it one after another.
                                    ' Each Replace works on the output of the one before, so text
                                    ' that only appears after an earlier removal can still be
                                    ' taken out by a later one.
                                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(587372)), AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(587376)))))), AppHelpers.ManifestDataHolder.GetString2(218113), ""), AppHelpers.ManifestDataHolder.GetString2(75870), ""), AppHelpers.ManifestDataHolder.GetString2(218134), ""), AppHelpers.ManifestDataHolder.GetString2(218159), ""), AppHelpers.ManifestDataHolder.GetString2(218000), ""))
                                End If
                            Else
                                ' No label row for this path. The same three-way choice on the
                                ' column named by GetString2(218176) applies, with the same fixed
                                ' texts and the same copy-back fallback.
                                If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(memberRow, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218199), AppHelpers.EnumLookup.GetInt(587380) <> 0) = 0 Then
                                    callArgs = New Object(AppHelpers.EnumLookup.GetInt(587384) - 1) {}
                                    callArgs(AppHelpers.EnumLookup.GetInt(587388)) = AppHelpers.ManifestDataHolder.GetString2(218210)
                                    AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(587392) <> 0)
                                ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(memberRow, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218215), AppHelpers.EnumLookup.GetInt(587396) <> 0) = 0 Then
                                    callArgs = New Object(AppHelpers.EnumLookup.GetInt(587400) - 1) {}
                                    callArgs(AppHelpers.EnumLookup.GetInt(587404)) = AppHelpers.ManifestDataHolder.GetString2(218228)
                                    AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(587408) <> 0)
                                Else
                                    callArgs = New Object(AppHelpers.EnumLookup.GetInt(587412) - 1) {}
                                    copyRow = memberRow
                                    callArgs(AppHelpers.EnumLookup.GetInt(587416)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176))
                                    copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(587420) - 1) {}
                                    copyBack(AppHelpers.EnumLookup.GetInt(587424)) = AppHelpers.EnumLookup.GetInt(587428) <> 0
                                    AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(587432) <> 0)
                                    If copyBack(AppHelpers.EnumLookup.GetInt(587436)) Then
                                        AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(587440)))))
                                    End If
                                End If

                                ' In place of the two formatted label values, two looked-up
                                ' constants are written through the member named by
                                ' GetString2(218048), one call each.
                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(587444) - 1) {}
                                callArgs(AppHelpers.EnumLookup.GetInt(587448)) = AppHelpers.EnumLookup.GetInt(587452)
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(587456) <> 0)

                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(587460) - 1) {}
                                callArgs(AppHelpers.EnumLookup.GetInt(587464)) = AppHelpers.EnumLookup.GetInt(587468)
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(587472) <> 0)

                                ' nodePath, the columns named by GetString2(128439) and
                                ' GetString2(219702), and then the column named by
                                ' GetString2(218176) go through the same copy-back calls as in the
                                ' label case, in the same order and to the same members.
                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(587476) - 1) {}
                                callArgs(AppHelpers.EnumLookup.GetInt(587480)) = nodePath
                                copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(587484) - 1) {}
                                copyBack(AppHelpers.EnumLookup.GetInt(587488)) = AppHelpers.EnumLookup.GetInt(587492) <> 0
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(587496) <> 0)
                                If copyBack(AppHelpers.EnumLookup.GetInt(587500)) Then
                                    nodePath = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(587504))), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                                End If

                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(587508) - 1) {}
                                copyRow = memberRow
                                callArgs(AppHelpers.EnumLookup.GetInt(587512)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(128439))
                                copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(587516) - 1) {}
                                copyBack(AppHelpers.EnumLookup.GetInt(587520)) = AppHelpers.EnumLookup.GetInt(587524) <> 0
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(587528) <> 0)
                                If copyBack(AppHelpers.EnumLookup.GetInt(587532)) Then
                                    AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(128439), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(587536)))))
                                End If

                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(587540) - 1) {}
                                copyRow = memberRow
                                callArgs(AppHelpers.EnumLookup.GetInt(587544)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(219702))
                                copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(587548) - 1) {}
                                copyBack(AppHelpers.EnumLookup.GetInt(587552)) = AppHelpers.EnumLookup.GetInt(587556) <> 0
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(587560) <> 0)
                                If copyBack(AppHelpers.EnumLookup.GetInt(587564)) Then
                                    AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(219702), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(587568)))))
                                End If

                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(587572) - 1) {}
                                copyRow = memberRow
                                callArgs(AppHelpers.EnumLookup.GetInt(587576)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(587580) - 1) {}
                                copyBack(AppHelpers.EnumLookup.GetInt(587584)) = AppHelpers.EnumLookup.GetInt(587588) <> 0
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(587592) <> 0)
                                If copyBack(AppHelpers.EnumLookup.GetInt(587596)) Then
                                    AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(587600)))))
                                End If

                                ' A looked-up constant takes the place of the label row's
                                ' formatted value and is passed to the member named by
                                ' GetString2(32923), as in the label case.
                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(587604) - 1) {}
                                callArgs(AppHelpers.EnumLookup.GetInt(587608)) = AppHelpers.EnumLookup.GetInt(587612)
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(587616) <> 0)

                                ' With no label row there is no label text to prefer, so the cell
                                ' always takes the fragment-stripped value of the other cell.
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(587620)), AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(587624)))))), AppHelpers.ManifestDataHolder.GetString2(218113), ""), AppHelpers.ManifestDataHolder.GetString2(75870), ""), AppHelpers.ManifestDataHolder.GetString2(218134), ""), AppHelpers.ManifestDataHolder.GetString2(218159), ""), AppHelpers.ManifestDataHolder.GetString2(218000), ""))
                            End If

                            ' Called only after every cell of childNode has been written, in both
                            ' the label and the no-label case.
                            FillNodeCellFromLookup(childNode)

                            ' The member's column named by GetString2(79519) is tested for three
                            ' fixed fragments. Each Contains result becomes 1 or 0 and must equal
                            ' its own looked-up value. And does not short-circuit in Visual Basic,
                            ' so all three reads and tests run even after one fails.
                            If (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(memberRow, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.ManifestDataHolder.GetString2(129509)), 1, 0) = AppHelpers.EnumLookup.GetInt(587628)) And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(memberRow, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.ManifestDataHolder.GetString2(158472)), 1, 0) = AppHelpers.EnumLookup.GetInt(587632)) And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(memberRow, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.ManifestDataHolder.GetString2(158501)), 1, 0) = AppHelpers.EnumLookup.GetInt(587636)) Then
                                ' Made before the recursion whether or not childNode has children;
                                ' a member that then gains children gets the same style call a
                                ' second time afterwards.
                                AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(childNode), AppHelpers.NodeStyleColorProvider.CreateDefault())
                            End If

                            Dim isHidden As Boolean = AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(587640))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(368631)))

                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(587644) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(587648)) = AppHelpers.EnumLookup.GetInt(587652)
                            ' _levelLookup keeps the index path of the first node whose cell
                            ' value, read late-bound at a looked-up index, produces a given key; a
                            ' later node with the same key leaves the entry alone. For example, if
                            ' two member nodes both yield key 40, the first node's FullIndexPath
                            ' stays in the table.
                            If AppHelpers.HashLookup.GetValue(_levelLookup, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(childNode), callArgs, Nothing))) Is Nothing Then
                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(587656) - 1) {}
                                callArgs(AppHelpers.EnumLookup.GetInt(587660)) = AppHelpers.EnumLookup.GetInt(587664)
                                AppHelpers.HashAdder.AddEntry(_levelLookup, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(childNode), callArgs, Nothing)), tgv_Taxonomy.FullIndexPath(childNode))
                            End If

                            ' _nodePathsByKey is keyed on the member's key column. The first node
                            ' for a key stores its FullIndexPath. Each later node with the same
                            ' key is not stored but reported by appending text to _labelBuilder.
                            If AppHelpers.HashLookup.GetValue(_nodePathsByKey, AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(memberRow, AppHelpers.ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                                AppHelpers.HashAdder.AddEntry(_nodePathsByKey, AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(memberRow, AppHelpers.ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(childNode))
                            Else
                                ' The appended text is the member key, a separator, the member's
                                ' name column, the separator again, the parent node's cell value
                                ' and a closing fragment, in that order. For example, a key met
                                ' under two parents leaves the first one's path in _nodePathsByKey
                                ' and one appended entry naming the second parent.
                                AppHelpers.TextAppender.Append(_labelBuilder, AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.RowFieldReader.GetColumnValue(memberRow, AppHelpers.ManifestDataHolder.GetString2(26016)), AppHelpers.ManifestDataHolder.GetString2(43338)), AppHelpers.RowFieldReader.GetColumnValue(memberRow, AppHelpers.ManifestDataHolder.GetString2(21130))), AppHelpers.ManifestDataHolder.GetString2(43338)), AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Parent.Cells, AppHelpers.EnumLookup.GetInt(587668)))), AppHelpers.ManifestDataHolder.GetString2(58765)))
                            End If

                            ' The cell is cleared before the lookup, so it ends empty when no row
                            ' matches or when anything in the lookup throws, which the empty Catch
                            ' swallows.
                            Try
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(587672)), "")
                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(587676) - 1) {}
                                callArgs(AppHelpers.EnumLookup.GetInt(587680)) = AppHelpers.EnumLookup.GetInt(587684)
                                ' Selects rows of the ModelDataSet table named by
                                ' GetString2(19827) on two columns. The column named by
                                ' GetString2(12716) must equal the node's cell value, and the
                                ' column named by GetString2(21329) must equal
                                ' AppSettings.Original. The Select is repeated on the next line to
                                ' fetch one row by a looked-up index, and that row's column named
                                ' by GetString2(19943) becomes the cell text.
                                If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(childNode), callArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original)).Length > AppHelpers.EnumLookup.GetInt(587688) Then
                                    callArgs = New Object(AppHelpers.EnumLookup.GetInt(587692) - 1) {}
                                    callArgs(AppHelpers.EnumLookup.GetInt(587696)) = AppHelpers.EnumLookup.GetInt(587700)
                                    Dim prevRow As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(childNode), callArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original))(AppHelpers.EnumLookup.GetInt(587704))
                                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(587708)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(prevRow, AppHelpers.ManifestDataHolder.GetString2(19943))))))
                                End If
                            Catch ex As Exception
                            End Try

                            ' Same lookup with AppSettings.Current in place of
                            ' AppSettings.Original, written to its own cell, so the node carries
                            ' one text for each setting.
                            Try
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(587712)), "")
                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(587716) - 1) {}
                                callArgs(AppHelpers.EnumLookup.GetInt(587720)) = AppHelpers.EnumLookup.GetInt(587724)
                                If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(childNode), callArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current)).Length > AppHelpers.EnumLookup.GetInt(587728) Then
                                    callArgs = New Object(AppHelpers.EnumLookup.GetInt(587732) - 1) {}
                                    callArgs(AppHelpers.EnumLookup.GetInt(587736)) = AppHelpers.EnumLookup.GetInt(587740)
                                    Dim currRow As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(childNode), callArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current))(AppHelpers.EnumLookup.GetInt(587744))
                                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(587748)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(currRow, AppHelpers.ManifestDataHolder.GetString2(19943))))))
                                End If
                            Catch ex As Exception
                            End Try

                            ' The callArgs set here are the index argument for the late-bound cell
                            ' read in the filter, evaluated once when the For Each starts. Each
                            ' matching row of the table named by GetString2(12130) sets the target
                            ' cell to a cell's value as Double plus the row's column named by
                            ' GetString2(21383). When both looked-up indexes name the same cell,
                            ' this builds a running sum: 0 with rows of 150 and 25 ends at 175.
                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(587752) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(587756)) = AppHelpers.EnumLookup.GetInt(587760)
                            For Each valueRow As DataRow In AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(childNode), callArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original))
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(587768)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(587772))))) + AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(valueRow, AppHelpers.ManifestDataHolder.GetString2(21383)))))
                            Next

                            ' Same sum against AppSettings.Current, written into its own cell.
                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(587780) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(587784)) = AppHelpers.EnumLookup.GetInt(587788)
                            For Each valueRow As DataRow In AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(childNode), callArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current))
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(587796)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(587800))))) + AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(valueRow, AppHelpers.ManifestDataHolder.GetString2(21383)))))
                            Next

                            ' _rowCounter is raised after the node's cells are filled and before
                            ' its dt_taxonomy row is built, so the row and the recursive call
                            ' below both see the new value.
                            _rowCounter += AppHelpers.EnumLookup.GetInt(587808)
                            ' The new dt_taxonomy row is assembled slot by slot at looked-up
                            ' positions. It holds the counter, the member key and the member's
                            ' GetString2(128536) column as Double, and the parent node's cell read
                            ' late-bound. Then come the member's name, tn's cell, the member's
                            ' GetString2(28060) column, a childNode cell, two empty strings, the
                            ' parent row's name, a formatted childNode cell, the member's
                            ' GetString2(27604) column and a parent node cell.
                            Dim newRowValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(587812) - 1) {}
                            newRowValues(AppHelpers.EnumLookup.GetInt(587816)) = _rowCounter
                            newRowValues(AppHelpers.EnumLookup.GetInt(587820)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(memberRow, AppHelpers.ManifestDataHolder.GetString2(26016))))
                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(587828) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(587832)) = AppHelpers.EnumLookup.GetInt(587836)
                            newRowValues(AppHelpers.EnumLookup.GetInt(587824)) = AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(childNode.Parent), callArgs, Nothing)
                            newRowValues(AppHelpers.EnumLookup.GetInt(587840)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(memberRow, AppHelpers.ManifestDataHolder.GetString2(128536))))
                            newRowValues(AppHelpers.EnumLookup.GetInt(587844)) = AppHelpers.RowFieldReader.GetColumnValue(memberRow, AppHelpers.ManifestDataHolder.GetString2(21130))
                            newRowValues(AppHelpers.EnumLookup.GetInt(587848)) = AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tn.Cells, AppHelpers.EnumLookup.GetInt(587852)))
                            newRowValues(AppHelpers.EnumLookup.GetInt(587856)) = AppHelpers.RowFieldReader.GetColumnValue(memberRow, AppHelpers.ManifestDataHolder.GetString2(28060))
                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(587864) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(587868)) = AppHelpers.EnumLookup.GetInt(587872)
                            newRowValues(AppHelpers.EnumLookup.GetInt(587860)) = AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(childNode), callArgs, Nothing)
                            newRowValues(AppHelpers.EnumLookup.GetInt(587876)) = ""
                            newRowValues(AppHelpers.EnumLookup.GetInt(587880)) = ""
                            newRowValues(AppHelpers.EnumLookup.GetInt(587884)) = AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(21130))
                            newRowValues(AppHelpers.EnumLookup.GetInt(587888)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(587892))))))
                            newRowValues(AppHelpers.EnumLookup.GetInt(587896)) = AppHelpers.RowFieldReader.GetColumnValue(memberRow, AppHelpers.ManifestDataHolder.GetString2(27604))
                            newRowValues(AppHelpers.EnumLookup.GetInt(587900)) = AppHelpers.CellAccessor.GetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Parent.Cells, AppHelpers.EnumLookup.GetInt(587904)))
                            ' One row is added per member node, and
                            ' TableChangesAccepter.AcceptChanges is called on dt_taxonomy right
                            ' after each add rather than once at the end.
                            AppHelpers.RowAdder.AddRow(AppHelpers.RowCollectionProvider.GetRows(dt_taxonomy), newRowValues)
                            AppHelpers.TableChangesAccepter.AcceptChanges(dt_taxonomy)

                            ' BuildTaxonomyTree continues below childNode. It gets the member's
                            ' key as an integer, ts, the table row's column named by
                            ' GetString2(128536) as an integer, the raised _rowCounter, an empty
                            ' string and the parent row's name. It runs before the next member row
                            ' is read, so each member's subtree is finished before its next
                            ' sibling is created.
                            BuildTaxonomyTree(childNode, AppHelpers.IntConverter.ToInteger(AppHelpers.RowFieldReader.GetColumnValue(memberRow, AppHelpers.ManifestDataHolder.GetString2(26016))), ts, AppHelpers.IntConverter.ToInteger(AppHelpers.RowFieldReader.GetColumnValue(tableRow, AppHelpers.ManifestDataHolder.GetString2(128536))), _rowCounter, "", AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(21130))))
                            ' The style call applies only if the recursive call left children
                            ' under childNode.
                            If childNode.HasChildren Then
                                AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(childNode), AppHelpers.NodeStyleColorProvider.CreateDefault())
                            End If
                        Next
                    Next
                    ' Leaves the outer Try as in the first sub-case, skipping the element rows and
                    ' the _isLoading reset.
                    Exit Try
                End If
                ' Reached only when the parent carries the marker but matches neither sub-case;
                ' the element-row loop still runs afterwards.
                _isLoading = AppHelpers.EnumLookup.GetInt(587916) <> 0
            End If

            ''Element rows
            For Each sourceRow As DataRow In matchedRows
                ' Per-row Try: an exception not caught by an inner block skips the rest of this
                ' source row. That can leave its node under tn with only some cells filled and no
                ' dt_taxonomy row, and the loop moves on to the next row.
                Try
                    Dim isVisible As Boolean = AppHelpers.BoolConverter2.Combine(AppHelpers.BoolConverter.FromObject((AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(21130))))), AppHelpers.ManifestDataHolder.GetString2(334142)) And (If(_isLoading, 1, 0) = AppHelpers.EnumLookup.GetInt(587924))) Or ((AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(NatureOfReport), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(107313)), AppHelpers.EnumLookup.GetInt(587928) <> 0) = AppHelpers.EnumLookup.GetInt(587932)) And AppHelpers.ListContainsChecker.Contains(_columnIndexes, AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(21130)))))), AppHelpers.BoolPairOperator.Evaluate(AppHelpers.ComboSelectedIndexReader.GetSelectedIndex(WebCombo1) = AppHelpers.EnumLookup.GetInt(587936), AppHelpers.ValueEqualityChecker.Matches(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(21130)), AppHelpers.ManifestDataHolder.GetString2(127754), AppHelpers.EnumLookup.GetInt(587940) <> 0)))

                    ' The node starts with one empty value; its text is written into its cells
                    ' afterwards.
                    tn.Nodes.Add("")
                    ' Read back as the last node of tn, as in the dimension branch.
                    Dim newNode As AdvancedDataGridView.TreeGridNode = tn.Nodes(tn.Nodes.Count - AppHelpers.EnumLookup.GetInt(587944))
                    ' nodeText starts as the source row's name column. It is the text used for the
                    ' node, the mapping filter and the duplicate report below.
                    Dim nodeText As String = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(21130)))
                    ' When the source row's column named by GetString2(219576), cleaned and
                    ' normalized, equals the fixed text GetString2(19952), _lastSearchText is
                    ' updated and nodeText is shortened.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(219576)))))), AppHelpers.ManifestDataHolder.GetString2(19952), AppHelpers.EnumLookup.GetInt(587948) <> 0) = 0 Then
                        ' _lastSearchText is a form field. A row that does not take this branch
                        ' still uses the value set by the latest row that did, including one from
                        ' another level of the recursion.
                        _lastSearchText = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(27604)))
                        ' nodeText keeps only the part after a marker: IndexFinder gives the
                        ' marker's position and a looked-up amount is added before Substring. For
                        ' instance, a marker at position 4 and an added amount k keep the text
                        ' from position 4 + k onward.
                        nodeText = AppHelpers.StringConverter2.AsString(AppHelpers.StringSlicer.Substring(nodeText, AppHelpers.IndexFinder.IndexOf(nodeText, AppHelpers.ManifestDataHolder.GetString2(26361)) + AppHelpers.EnumLookup.GetInt(587952)))
                    End If
                    ' The first cell takes nodeText before the key call and before fullPath is
                    ' taken; the same text goes into a second cell inside the label block.
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(587956)), nodeText)
                    AppHelpers.NodeTagSetter.SetTag(newNode, AppHelpers.ListFactory.CreateStyle())
                    ' Same counter-plus-amount cell as for dimension members, computed before this
                    ' row's increase.
                    AppHelpers.CellSetter.SetCellValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(587960)), _rowCounter + AppHelpers.EnumLookup.GetInt(587964))

                    ' Copy-back call with the source row's key, the same pattern as for dimension
                    ' members: a value the callee changes is written back into sourceRow.
                    callArgs = New Object(AppHelpers.EnumLookup.GetInt(587968) - 1) {}
                    copyRow = sourceRow
                    callArgs(AppHelpers.EnumLookup.GetInt(587972)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(26016))
                    copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(587976) - 1) {}
                    copyBack(AppHelpers.EnumLookup.GetInt(587980)) = AppHelpers.EnumLookup.GetInt(587984) <> 0
                    AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(newNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(587988) <> 0)
                    If copyBack(AppHelpers.EnumLookup.GetInt(587992)) Then
                        AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(26016), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(587996)))))
                    End If

                    ' Path of newNode, taken after the key call, used as the label table key.
                    Dim fullPath As String = tgv_Taxonomy.FullPath(newNode, "")
                    ' Inner Try for labels and key bookkeeping. A failure here skips the rest of
                    ' this block, including the _levelLookup and _nodePathsByKey entries, but the
                    ' value block after it still runs.
                    Try
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588000)), nodeText)
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588004)), AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(27604))))))

                        ' Label lookup by fullPath, with the same table and filter shape as for
                        ' dimension members; the Select runs twice here too.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(218055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(218078), AppHelpers.SessionState.ToStr(fullPath), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(588008) Then
                            Dim labelRow As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(218055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(218078), AppHelpers.SessionState.ToStr(fullPath), AppHelpers.ManifestDataHolder.GetString2(12688)))(AppHelpers.EnumLookup.GetInt(588012))

                            ' Same three-way choice on the column named by GetString2(218176) as
                            ' for dimension members.
                            If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218199), AppHelpers.EnumLookup.GetInt(588016) <> 0) = 0 Then
                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(588020) - 1) {}
                                callArgs(AppHelpers.EnumLookup.GetInt(588024)) = AppHelpers.ManifestDataHolder.GetString2(218210)
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(newNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(588028) <> 0)
                            ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218215), AppHelpers.EnumLookup.GetInt(588032) <> 0) = 0 Then
                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(588036) - 1) {}
                                callArgs(AppHelpers.EnumLookup.GetInt(588040)) = AppHelpers.ManifestDataHolder.GetString2(218228)
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(newNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(588044) <> 0)
                            Else
                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(588048) - 1) {}
                                copyRow = sourceRow
                                callArgs(AppHelpers.EnumLookup.GetInt(588052)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(588056) - 1) {}
                                copyBack(AppHelpers.EnumLookup.GetInt(588060)) = AppHelpers.EnumLookup.GetInt(588064) <> 0
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(newNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(588068) <> 0)
                                If copyBack(AppHelpers.EnumLookup.GetInt(588072)) Then
                                    AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(588076)))))
                                End If
                            End If

                            ' Formatted label values come first, then fullPath with copy-back.
                            ' After that the element path differs from the dimension path in which
                            ' calls copy back and which member receives each value.
                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(588080) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(588084)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(labelRow, AppHelpers.ManifestDataHolder.GetString2(19812)))))
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(newNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(588088) <> 0)

                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(588092) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(588096)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(labelRow, AppHelpers.ManifestDataHolder.GetString2(21098)))))
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(newNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(588100) <> 0)

                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(588104) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(588108)) = fullPath
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(588112) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(588116)) = AppHelpers.EnumLookup.GetInt(588120) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(newNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(588124) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(588128)) Then
                                fullPath = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(588132))), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If

                            ' The columns named by GetString2(128439) and GetString2(219702) are
                            ' passed cleaned and with no copy-back array, so these calls never
                            ' rewrite the source row.
                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(588136) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(588140)) = AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(128439))))
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(newNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(588144) <> 0)

                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(588148) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(588152)) = AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(219702))))
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(newNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(588156) <> 0)

                            ' The column named by GetString2(218176) goes to the member named by
                            ' GetString2(218048) without copy-back, and the formatted label column
                            ' named by GetString2(148082) follows to the same member rather than
                            ' GetString2(32923).
                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(588160) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(588164)) = AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(218176))))
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(newNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(588168) <> 0)

                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(588172) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(588176)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(labelRow, AppHelpers.ManifestDataHolder.GetString2(148082)))))
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(newNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(588180) <> 0)

                            ' Label text or the fragment-stripped cell, chosen as for dimension
                            ' members.
                            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(labelRow, AppHelpers.ManifestDataHolder.GetString2(27604))))), "", AppHelpers.EnumLookup.GetInt(588184) <> 0) <> 0 Then
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588188)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(labelRow, AppHelpers.ManifestDataHolder.GetString2(27604))))))
                            Else
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588192)), AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588196)))))), AppHelpers.ManifestDataHolder.GetString2(218113), ""), AppHelpers.ManifestDataHolder.GetString2(75870), ""), AppHelpers.ManifestDataHolder.GetString2(218134), ""), AppHelpers.ManifestDataHolder.GetString2(218159), ""), AppHelpers.ManifestDataHolder.GetString2(218000), ""))
                            End If
                        Else
                            ' No label row. The same three-way choice applies, followed by two
                            ' looked-up constants and fullPath with copy-back. After those come
                            ' copy-back calls for the columns named by GetString2(128439),
                            ' GetString2(219702) and GetString2(218176).
                            If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218199), AppHelpers.EnumLookup.GetInt(588200) <> 0) = 0 Then
                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(588204) - 1) {}
                                callArgs(AppHelpers.EnumLookup.GetInt(588208)) = AppHelpers.ManifestDataHolder.GetString2(218210)
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(newNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(588212) <> 0)
                            ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218215), AppHelpers.EnumLookup.GetInt(588216) <> 0) = 0 Then
                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(588220) - 1) {}
                                callArgs(AppHelpers.EnumLookup.GetInt(588224)) = AppHelpers.ManifestDataHolder.GetString2(218228)
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(newNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(588228) <> 0)
                            Else
                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(588232) - 1) {}
                                copyRow = sourceRow
                                callArgs(AppHelpers.EnumLookup.GetInt(588236)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(588240) - 1) {}
                                copyBack(AppHelpers.EnumLookup.GetInt(588244)) = AppHelpers.EnumLookup.GetInt(588248) <> 0
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(newNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(588252) <> 0)
                                If copyBack(AppHelpers.EnumLookup.GetInt(588256)) Then
                                    AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(588260)))))
                                End If
                            End If

                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(588264) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(588268)) = AppHelpers.EnumLookup.GetInt(588272)
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(newNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(588276) <> 0)

                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(588280) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(588284)) = AppHelpers.EnumLookup.GetInt(588288)
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(newNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(588292) <> 0)

                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(588296) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(588300)) = fullPath
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(588304) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(588308)) = AppHelpers.EnumLookup.GetInt(588312) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(newNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(588316) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(588320)) Then
                                fullPath = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(588324))), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If

                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(588328) - 1) {}
                            copyRow = sourceRow
                            callArgs(AppHelpers.EnumLookup.GetInt(588332)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(128439))
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(588336) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(588340)) = AppHelpers.EnumLookup.GetInt(588344) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(newNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(588348) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(588352)) Then
                                AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(128439), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(588356)))))
                            End If

                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(588360) - 1) {}
                            copyRow = sourceRow
                            callArgs(AppHelpers.EnumLookup.GetInt(588364)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(219702))
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(588368) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(588372)) = AppHelpers.EnumLookup.GetInt(588376) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(newNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(588380) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(588384)) Then
                                AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(219702), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(588388)))))
                            End If

                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(588392) - 1) {}
                            copyRow = sourceRow
                            callArgs(AppHelpers.EnumLookup.GetInt(588396)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(588400) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(588404)) = AppHelpers.EnumLookup.GetInt(588408) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(newNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(588412) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(588416)) Then
                                AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(588420)))))
                            End If

                            ' The closing constant goes to the member named by GetString2(218048),
                            ' where the dimension path sends it to GetString2(32923).
                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(588424) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(588428)) = AppHelpers.EnumLookup.GetInt(588432)
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(newNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(588436) <> 0)

                            ' As for dimension members without a label row, the cell always takes
                            ' the fragment-stripped text.
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588440)), AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588444)))))), AppHelpers.ManifestDataHolder.GetString2(218113), ""), AppHelpers.ManifestDataHolder.GetString2(75870), ""), AppHelpers.ManifestDataHolder.GetString2(218134), ""), AppHelpers.ManifestDataHolder.GetString2(218159), ""), AppHelpers.ManifestDataHolder.GetString2(218000), ""))
                        End If

                        ' Called once newNode's cells are set, inside this Try, so it is skipped
                        ' when an earlier step of the block throws.
                        FillNodeCellFromLookup(newNode)

                        Dim isHidden As Boolean = AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588448))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(368631)))

                        ' First-key-wins entry in _levelLookup, as for dimension members.
                        callArgs = New Object(AppHelpers.EnumLookup.GetInt(588452) - 1) {}
                        callArgs(AppHelpers.EnumLookup.GetInt(588456)) = AppHelpers.EnumLookup.GetInt(588460)
                        If AppHelpers.HashLookup.GetValue(_levelLookup, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(newNode), callArgs, Nothing))) Is Nothing Then
                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(588464) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(588468)) = AppHelpers.EnumLookup.GetInt(588472)
                            AppHelpers.HashAdder.AddEntry(_levelLookup, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(newNode), callArgs, Nothing)), tgv_Taxonomy.FullIndexPath(newNode))
                        End If

                        ' Duplicate keys are reported to _labelBuilder as for dimension members.
                        ' The only difference is that the middle part is nodeText after any
                        ' shortening, not the raw name column.
                        If AppHelpers.HashLookup.GetValue(_nodePathsByKey, AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                            AppHelpers.HashAdder.AddEntry(_nodePathsByKey, AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(newNode))
                        Else
                            AppHelpers.TextAppender.Append(_labelBuilder, AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(26016)), AppHelpers.ManifestDataHolder.GetString2(43338)), nodeText), AppHelpers.ManifestDataHolder.GetString2(43338)), AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Parent.Cells, AppHelpers.EnumLookup.GetInt(588476)))), AppHelpers.ManifestDataHolder.GetString2(58765)))
                        End If
                    Catch ex As Exception
                    End Try

                    ' Value block under its own Try. It runs even when the label block failed, and
                    ' a failure here leaves the remaining value cells unset while the dt_taxonomy
                    ' row is still added.
                    Try
                        ' Both cells are cleared first, so when the lookups below find nothing
                        ' they stay empty.
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588480)), "")
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588484)), "")
                        Dim mappedRow As DataRow
                        ' A mapping is looked up only when the tested cell is empty after Clean;
                        ' otherwise the cell's existing value is left as it is.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588488))))), "", AppHelpers.EnumLookup.GetInt(588492) <> 0) = 0 Then
                            ' The filter has six parts joined by ArrayJoiner.JoinValues. The
                            ' column named by GetString2(12716) is paired with nodeText, a
                            ' connector with _lastSearchText, and the column named by
                            ' GetString2(21329) with AppSettings.Original. Each value goes through
                            ' SessionState.ToStr first.
                            Dim filterParts As String() = New String(AppHelpers.EnumLookup.GetInt(588496) - 1) {}
                            filterParts(AppHelpers.EnumLookup.GetInt(588500)) = AppHelpers.ManifestDataHolder.GetString2(12716)
                            filterParts(AppHelpers.EnumLookup.GetInt(588504)) = AppHelpers.SessionState.ToStr(nodeText)
                            filterParts(AppHelpers.EnumLookup.GetInt(588508)) = AppHelpers.ManifestDataHolder.GetString2(360075)
                            filterParts(AppHelpers.EnumLookup.GetInt(588512)) = AppHelpers.SessionState.ToStr(_lastSearchText)
                            filterParts(AppHelpers.EnumLookup.GetInt(588516)) = AppHelpers.ManifestDataHolder.GetString2(21329)
                            filterParts(AppHelpers.EnumLookup.GetInt(588520)) = AppHelpers.AppSettings.Original
                            ' When the match count equals a looked-up count, the same six-part
                            ' filter is rebuilt and run again to fetch one row; any other count
                            ' gives the cell nodeText.
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.ArrayJoiner.JoinValues(filterParts)).Length = AppHelpers.EnumLookup.GetInt(588524) Then
                                filterParts = New String(AppHelpers.EnumLookup.GetInt(588528) - 1) {}
                                filterParts(AppHelpers.EnumLookup.GetInt(588532)) = AppHelpers.ManifestDataHolder.GetString2(12716)
                                filterParts(AppHelpers.EnumLookup.GetInt(588536)) = AppHelpers.SessionState.ToStr(nodeText)
                                filterParts(AppHelpers.EnumLookup.GetInt(588540)) = AppHelpers.ManifestDataHolder.GetString2(360075)
                                filterParts(AppHelpers.EnumLookup.GetInt(588544)) = AppHelpers.SessionState.ToStr(_lastSearchText)
                                filterParts(AppHelpers.EnumLookup.GetInt(588548)) = AppHelpers.ManifestDataHolder.GetString2(21329)
                                filterParts(AppHelpers.EnumLookup.GetInt(588552)) = AppHelpers.AppSettings.Original
                                mappedRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.ArrayJoiner.JoinValues(filterParts))(AppHelpers.EnumLookup.GetInt(588556))
                                ' The mapped row's column named by GetString2(218258) is used when
                                ' it holds text; when it is empty the cell falls back to nodeText.
                                If AppHelpers.StringComparer.CompareString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(mappedRow, AppHelpers.ManifestDataHolder.GetString2(218258)))), "", AppHelpers.EnumLookup.GetInt(588560) <> 0) <> 0 Then
                                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588564)), AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(mappedRow, AppHelpers.ManifestDataHolder.GetString2(218258)))))
                                Else
                                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588568)), nodeText)
                                End If
                            Else
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588572)), nodeText)
                            End If
                        End If

                        ' Same three-fragment test as for dimension members, here on the source
                        ' row. Only nodes that pass it get the Original and Current text lookups,
                        ' which dimension members get unconditionally.
                        If (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.ManifestDataHolder.GetString2(129509)), 1, 0) = AppHelpers.EnumLookup.GetInt(588576)) And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.ManifestDataHolder.GetString2(158472)), 1, 0) = AppHelpers.EnumLookup.GetInt(588580)) And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.ManifestDataHolder.GetString2(158501)), 1, 0) = AppHelpers.EnumLookup.GetInt(588584)) Then
                            ' Original-side text lookup as for dimension members, with the cell
                            ' cleared first and any failure swallowed.
                            Try
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588588)), "")
                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(588592) - 1) {}
                                callArgs(AppHelpers.EnumLookup.GetInt(588596)) = AppHelpers.EnumLookup.GetInt(588600)
                                If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(newNode), callArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original)).Length > AppHelpers.EnumLookup.GetInt(588604) Then
                                    callArgs = New Object(AppHelpers.EnumLookup.GetInt(588608) - 1) {}
                                    callArgs(AppHelpers.EnumLookup.GetInt(588612)) = AppHelpers.EnumLookup.GetInt(588616)
                                    Dim prevRow As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(newNode), callArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original))(AppHelpers.EnumLookup.GetInt(588620))
                                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588624)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(prevRow, AppHelpers.ManifestDataHolder.GetString2(19943))))))
                                End If
                            Catch ex As Exception
                            End Try

                            ' Current-side counterpart of the lookup above, written to its own
                            ' cell.
                            Try
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588628)), "")
                                callArgs = New Object(AppHelpers.EnumLookup.GetInt(588632) - 1) {}
                                callArgs(AppHelpers.EnumLookup.GetInt(588636)) = AppHelpers.EnumLookup.GetInt(588640)
                                If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(newNode), callArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current)).Length > AppHelpers.EnumLookup.GetInt(588644) Then
                                    callArgs = New Object(AppHelpers.EnumLookup.GetInt(588648) - 1) {}
                                    callArgs(AppHelpers.EnumLookup.GetInt(588652)) = AppHelpers.EnumLookup.GetInt(588656)
                                    Dim currRow As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(newNode), callArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current))(AppHelpers.EnumLookup.GetInt(588660))
                                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588664)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(currRow, AppHelpers.ManifestDataHolder.GetString2(19943))))))
                                End If
                            Catch ex As Exception
                            End Try

                            ' Made before the recursion whether or not newNode has children; a
                            ' node that then gains children gets the default-color call again
                            ' afterwards.
                            AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(newNode), AppHelpers.NodeStyleColorProvider.CreateDefault())
                        Else
                            ' Nodes failing the test get the color from ForeColorProvider.GetColor
                            ' now; if the recursion adds children, they also receive the
                            ' default-color call afterwards.
                            AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(newNode), AppHelpers.ForeColorProvider.GetColor())
                        End If

                        ' Sums of the column named by GetString2(21383) for the Original and
                        ' Current sides, built as for dimension members. Here a failure in these
                        ' sums is swallowed by this block's Catch and the row is still recorded in
                        ' dt_taxonomy. The same failure in the dimension branch ends the method.
                        callArgs = New Object(AppHelpers.EnumLookup.GetInt(588668) - 1) {}
                        callArgs(AppHelpers.EnumLookup.GetInt(588672)) = AppHelpers.EnumLookup.GetInt(588676)
                        For Each valueRow As DataRow In AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(newNode), callArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original))
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588684)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588688))))) + AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(valueRow, AppHelpers.ManifestDataHolder.GetString2(21383)))))
                        Next

                        callArgs = New Object(AppHelpers.EnumLookup.GetInt(588696) - 1) {}
                        callArgs(AppHelpers.EnumLookup.GetInt(588700)) = AppHelpers.EnumLookup.GetInt(588704)
                        For Each valueRow As DataRow In AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(newNode), callArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current))
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588712)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(588716))))) + AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(valueRow, AppHelpers.ManifestDataHolder.GetString2(21383)))))
                        Next
                    Catch ex As Exception
                    End Try

                    ' The counter is raised after the node's values are filled and before its row
                    ' is built, so the recursive call below starts from the new value.
                    _rowCounter += AppHelpers.EnumLookup.GetInt(588724)
                    ' The value list matches the dimension row up to the childNode cell and
                    ' differs only in its tail. Three empty strings and a looked-up constant stand
                    ' in for the dimension row's two empty strings, parent name and formatted
                    ' cell. It ends with the source row's GetString2(27604) column and a parent
                    ' node cell.
                    Dim newRowValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(588728) - 1) {}
                    newRowValues(AppHelpers.EnumLookup.GetInt(588732)) = _rowCounter
                    newRowValues(AppHelpers.EnumLookup.GetInt(588736)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(26016))))
                    callArgs = New Object(AppHelpers.EnumLookup.GetInt(588744) - 1) {}
                    callArgs(AppHelpers.EnumLookup.GetInt(588748)) = AppHelpers.EnumLookup.GetInt(588752)
                    newRowValues(AppHelpers.EnumLookup.GetInt(588740)) = AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(newNode.Parent), callArgs, Nothing)
                    newRowValues(AppHelpers.EnumLookup.GetInt(588756)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(128536))))
                    newRowValues(AppHelpers.EnumLookup.GetInt(588760)) = AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(21130))
                    newRowValues(AppHelpers.EnumLookup.GetInt(588764)) = AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tn.Cells, AppHelpers.EnumLookup.GetInt(588768)))
                    newRowValues(AppHelpers.EnumLookup.GetInt(588772)) = AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(28060))
                    callArgs = New Object(AppHelpers.EnumLookup.GetInt(588780) - 1) {}
                    callArgs(AppHelpers.EnumLookup.GetInt(588784)) = AppHelpers.EnumLookup.GetInt(588788)
                    newRowValues(AppHelpers.EnumLookup.GetInt(588776)) = AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(newNode), callArgs, Nothing)
                    newRowValues(AppHelpers.EnumLookup.GetInt(588792)) = ""
                    newRowValues(AppHelpers.EnumLookup.GetInt(588796)) = ""
                    newRowValues(AppHelpers.EnumLookup.GetInt(588800)) = ""
                    newRowValues(AppHelpers.EnumLookup.GetInt(588804)) = AppHelpers.EnumLookup.GetInt(588808)
                    newRowValues(AppHelpers.EnumLookup.GetInt(588812)) = AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(27604))
                    newRowValues(AppHelpers.EnumLookup.GetInt(588816)) = AppHelpers.CellAccessor.GetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Parent.Cells, AppHelpers.EnumLookup.GetInt(588820)))
                    ' One dt_taxonomy row per element node, with AcceptChanges called on the table
                    ' right after each add, as in the dimension branch.
                    AppHelpers.RowAdder.AddRow(AppHelpers.RowCollectionProvider.GetRows(dt_taxonomy), newRowValues)
                    AppHelpers.TableChangesAccepter.AcceptChanges(dt_taxonomy)

                    ' Recurses with sourceRow as the new parent and code1 empty, so children
                    ' always use the first filter form, and level receives _rowCounter.
                    ' Depth-first order numbers nodes in pre-order: with a step of one, a node at
                    ' 5 has its first child at 6, that child's only child at 7, and a second child
                    ' at 8. The calls end only where a row selects no children, so rows in ts that
                    ' lead back to a row already on the path never stop recursing.
                    LoadTaxonomyTree(sourceRow, newNode, ts, "", _rowCounter)
                    ' The style call applies only when the subtree below newNode is not empty.
                    If newNode.HasChildren Then
                        AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(newNode), AppHelpers.NodeStyleColorProvider.CreateDefault())
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub

End Class
