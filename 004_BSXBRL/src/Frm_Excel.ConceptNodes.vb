' Builds tgv_Taxonomy tree-grid nodes under a given node from a source DataTable, recursing over
' concept rows. For one concept row the method takes one of three paths. Two specialised paths
' hand keys to AddTaxonomyNodes or item ids to BuildTreeNodes and then return. The generic path
' walks the concept's child rows itself: for each child it adds a TreeGridNode, fills its cells
' through late-bound member calls, totals amounts from the export data set and logs one row in
' dt_taxonomy before descending into that child. The calls share form state: _rowCounter numbers
' logged rows and is passed down as the parent number icnt, _isDirty is set per concept and
' filters siblings, _selectedPath carries over to later siblings and deeper levels, and
' _fullPathTable and _expandedNodes keep the first grid path seen for each key. Failures are
' swallowed at several Try levels, so a bad row leaves a partial tree rather than raising an
' error.
Imports AdvancedDataGridView

Partial Public Class Frm_Excel
    Inherits Form

    ''' <summary>
    ''' Returns nothing. Its results are the new grid nodes under parentNode, rows appended to
    ''' dt_taxonomy, values written back into sourceTable rows through copy-back, and updates to
    ''' several form fields. thisramvaluetype only changes the filter that picks childRows at the
    ''' start, and the recursive call at the end passes an empty string, so the type narrows the
    ''' first level only. icnt is stored in every dt_taxonomy row this call logs itself and is
    ''' handed to AddTaxonomyNodes in the first branch, so a caller passes the counter value of the
    ''' row that owns parentNode.
    ''' </summary>
    Private Sub AddTaxonomyNodes2(conceptRow As DataRow, parentNode As TreeGridNode, sourceTable As DataTable, Optional thisramvaluetype As String = "", Optional icnt As Integer = 0)
        ' The outer Try catches anything not handled lower down, including failures inside the two
        ' specialised branches, which have no inner Try around their item loops. A failure there
        ' ends the whole call silently, and every node and logged row already added stays in
        ' place.
        Try
            Dim levelCompare As Integer = App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(conceptRow, App.ManifestDataHolder.GetString2(21130)))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(372971)), App.ManifestKeyHolder.GetInt(223404) <> 0)
            Dim childRows As DataRow()
            ' An empty thisramvaluetype, the default, gives the plain filter: a fixed fragment
            ' joined to the concept's GetString2(26016) value. Any other value is first wrapped by
            ' FilterBuilder3 between two fixed fragments, and that text goes before the same id,
            ' so the child set is narrowed by type. A manifest flag picks the comparison mode of
            ' the empty test.
            If App.StringComparer.CompareString(thisramvaluetype, "", App.ManifestKeyHolder.GetInt(223408) <> 0) = 0 Then
                ' childRows is chosen before the branch test, but only the generic loop near the
                ' end reads it, because both specialised branches return first. Both filter forms
                ' share the GetString2(128608) sort string, so sibling order in the grid follows
                ' that sort and not the physical order of sourceTable.
                childRows = App.RowSelector.SelectRows(sourceTable, App.StringConverter.ToText(App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(26021), App.RowFieldReader.GetColumnValue(conceptRow, App.ManifestDataHolder.GetString2(26016)))), App.ManifestDataHolder.GetString2(128608))
            Else
                ' Example: a call with a non-empty type selects with the wrapped type text
                ' followed by the id, while the default call selects with the plain fragment
                ' followed by the id. The two calls can therefore return different child sets for
                ' the same concept row, and only this first level is affected.
                childRows = App.RowSelector.SelectRows(sourceTable, App.StringConverter.ToText(App.StringJoiner2.Join(App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(219526), thisramvaluetype, App.ManifestDataHolder.GetString2(219551)), App.RowFieldReader.GetColumnValue(conceptRow, App.ManifestDataHolder.GetString2(26016)))), App.ManifestDataHolder.GetString2(128608))
            End If
            ' refRow, callArgs and copyBack are scratch buffers reused by every late-bound call
            ' below. refRow names the source row that receives a copied-back argument, so it is
            ' reassigned to the current item or child row before each call whose argument may come
            ' back changed.
            Dim refRow As DataRow
            Dim callArgs As Object()
            Dim copyBack As Boolean()
            ' The gate tests whether the cleaned, normalized text of the concept's
            ' GetString2(79502) column contains a key-normalized fixed text. When it holds, the
            ' formatted GetString2(148082) value picks one of the two specialised branches. When
            ' neither branch matches, control falls through to the generic child loop with
            ' _isDirty set again.
            If App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(conceptRow, App.ManifestDataHolder.GetString2(79502))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(373060))) Then
                ' _isDirty is a form field set before either branch runs. The generic loop copies
                ' it into conceptDirty, so the value that stands when that loop starts (this one,
                ' or the one set when neither branch matches) decides which children the loop
                ' skips.
                _isDirty = App.ManifestKeyHolder.GetInt(223412) <> 0
                ' Both specialised branches test the same formatted value against different
                ' manifest constants. The column value is unwrapped and cleaned before
                ' NumberConverter formats it, so the comparison is on that formatted text and not
                ' on the raw column object.
                If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(conceptRow, App.ManifestDataHolder.GetString2(148082))))) = App.ManifestKeyHolder.GetConstant(223416) Then
                    Try
                        ' _sheetIndex comes from the row at a manifest index among the rows
                        ' matching the concept's GetString2(28330) value. If fewer rows match, or
                        ' the id fails to convert, the exception is swallowed and _sheetIndex
                        ' keeps whatever value it held before, possibly one set for another
                        ' concept.
                        _sheetIndex = App.IntConverter.ToInteger(App.RowFieldReader.GetColumnValue(App.RowSelector.SelectRows(sourceTable, App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(26021), App.RowFieldReader.GetColumnValue(conceptRow, App.ManifestDataHolder.GetString2(28330))), App.ManifestDataHolder.GetString2(373087))), App.ManifestDataHolder.GetString2(128608))(App.ManifestKeyHolder.GetInt(223424)), App.ManifestDataHolder.GetString2(26016)))
                    Catch ex As Exception
                    End Try
                    ' ramRows come from a filter that places the concept's GetString2(96981) value
                    ' between a leading and a trailing fixed fragment. They are sorted with the
                    ' same sort string as the child rows, so the ramRows are handled in that
                    ' order.
                    Dim ramRows As DataRow() = App.RowSelector.SelectRows(sourceTable, App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(368745), App.RowFieldReader.GetColumnValue(conceptRow, App.ManifestDataHolder.GetString2(96981))), App.ManifestDataHolder.GetString2(12688))), App.ManifestDataHolder.GetString2(128608))
                    ' The start index and step of this loop, like those of every other loop in
                    ' this method, come from the manifest rather than from literals, so which
                    ' array entries are visited depends on those two values.
                    For ramIndex As Integer = App.ManifestKeyHolder.GetInt(223428) To ramRows.Length - 1 Step App.ManifestKeyHolder.GetInt(223456)
                        Dim ramRow As DataRow = ramRows(ramIndex)
                        ' _changeHistory is replaced by a new list for each ramRow, so it only
                        ' ever holds the sub-row ids of one ramRow. Because it is a form field,
                        ' code that reads it after this method returns sees the list of the last
                        ' ramRow handled.
                        _changeHistory = App.ListFactory.CreateStyle()
                        ' subRows are the rows linked to this ramRow through the GetString2(26326)
                        ' fragment and the ramRow's own GetString2(26016) id. They share the
                        ' common sort string, so the ids are collected in sorted order.
                        Dim subRows As DataRow() = App.RowSelector.SelectRows(sourceTable, App.StringConverter.ToText(App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(26326), App.RowFieldReader.GetColumnValue(ramRow, App.ManifestDataHolder.GetString2(26016)))), App.ManifestDataHolder.GetString2(128608))
                        For subIndex As Integer = App.ManifestKeyHolder.GetInt(223432) To subRows.Length - 1 Step App.ManifestKeyHolder.GetInt(223436)
                            Dim subRow As DataRow = subRows(subIndex)
                            ' All ids of this ramRow are gathered into the list before the next
                            ' loop adds any node. The nodes that AddTaxonomyNodes creates
                            ' therefore cannot change which sub rows were found for this pass.
                            App.ListIndexer.Add(_changeHistory, App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(subRow, App.ManifestDataHolder.GetString2(26016))))
                        Next
                        For Each historyItem As Object In _changeHistory
                            ' Each collected id is converted to an integer and passed to
                            ' AddTaxonomyNodes as its key. The keys of every ramRow attach their
                            ' nodes under the same parentNode, so several ramRows extend one level
                            ' rather than nesting.
                            Dim parentKey As Integer = App.IntConverter.ToInteger(historyItem)
                            ' The manifest-sized array carries a cell index, and InvokeGet uses it
                            ' to read one of parentNode's cells late-bound. That cell's cleaned
                            ' value is passed to AddTaxonomyNodes together with a manifest
                            ' constant, icnt, an empty string and the concept's GetString2(21130)
                            ' text.
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(223440) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(223444)) = App.ManifestKeyHolder.GetInt(223448)
                            AddTaxonomyNodes(parentNode, parentKey, sourceTable, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(parentNode), callArgs, Nothing))), App.ManifestKeyHolder.GetInt(223452), icnt, "", App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(conceptRow, App.ManifestDataHolder.GetString2(21130))))
                        Next
                        ' Styling runs after each ramRow pass, so with several ramRows it can be
                        ' applied repeatedly to the same parentNode once that node has children. A
                        ' parentNode that gains no children stays unstyled.
                        If parentNode.HasChildren Then
                            App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(parentNode), App.NodeStyleColorProvider.CreateDefault())
                        End If
                    Next
                    ' Returning here means the generic child loop never runs for this concept, and
                    ' the childRows chosen at the start are dropped.
                    Return
                End If
                ' In the second branch each list row's items become nodes directly in this method.
                ' The deeper levels under each item are handed to BuildTreeNodes instead of
                ' recursing into this method.
                If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(conceptRow, App.ManifestDataHolder.GetString2(148082))))) = App.ManifestKeyHolder.GetConstant(223460) Then
                    ' listRows use the same filter as the _sheetIndex lookup in the first branch,
                    ' which is built from the concept's GetString2(28330) value and the same
                    ' trailing fragment, with the common sort string.
                    Dim listRows As DataRow() = App.RowSelector.SelectRows(sourceTable, App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(26021), App.RowFieldReader.GetColumnValue(conceptRow, App.ManifestDataHolder.GetString2(28330))), App.ManifestDataHolder.GetString2(373087))), App.ManifestDataHolder.GetString2(128608))
                    For listIndex As Integer = App.ManifestKeyHolder.GetInt(223468) To listRows.Length - 1 Step App.ManifestKeyHolder.GetInt(224248)
                        Dim listRow As DataRow = listRows(listIndex)
                        Dim listSerial As Integer = App.IntConverter.ToInteger(App.RowFieldReader.GetColumnValue(listRow, App.ManifestDataHolder.GetString2(128536)))
                        ' The items of one list row are selected by that list row's
                        ' GetString2(96981) value, wrapped the same way as the concept value used
                        ' for ramRows in the first branch.
                        Dim itemRows As DataRow() = App.RowSelector.SelectRows(sourceTable, App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(368745), App.RowFieldReader.GetColumnValue(listRow, App.ManifestDataHolder.GetString2(96981))), App.ManifestDataHolder.GetString2(12688))), App.ManifestDataHolder.GetString2(128608))
                        For itemIndex As Integer = App.ManifestKeyHolder.GetInt(223472) To itemRows.Length - 1 Step App.ManifestKeyHolder.GetInt(224244)
                            Dim itemRow As DataRow = itemRows(itemIndex)
                            ' isSpecial is reset for each item from the low eight bits of a
                            ' manifest value. Only a value whose low byte is nonzero makes it
                            ' start out true, whatever the higher bits hold.
                            Dim isSpecial As Boolean = (App.ManifestKeyHolder.GetInt(223476) And &HFF) <> 0
                            ' All seven tests read the item's GetString2(79519) text. And does not
                            ' short-circuit, so all seven Contains calls run for every item. Each
                            ' 1 or 0 result is compared with its own manifest integer, so each
                            ' pattern can be required either present or absent. The last four
                            ' patterns are key-normalized before matching, while the first three
                            ' are used as read.
                            If (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(129509)), 1, 0) = App.ManifestKeyHolder.GetInt(223480)) And
                               (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(158472)), 1, 0) = App.ManifestKeyHolder.GetInt(223484)) And
                               (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(158501)), 1, 0) = App.ManifestKeyHolder.GetInt(223488)) And
                               (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(135311))), 1, 0) = App.ManifestKeyHolder.GetInt(223492)) And
                               (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(135176))), 1, 0) = App.ManifestKeyHolder.GetInt(223496)) And
                               (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(158534))), 1, 0) = App.ManifestKeyHolder.GetInt(223500)) And
                               (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(158565))), 1, 0) = App.ManifestKeyHolder.GetInt(223504)) Then
                                ' When every test passes, the flag takes the low byte of a second
                                ' manifest value. Such items must also have a matching row in
                                ' ExportData's GetString2(20559) table, found through the
                                ' GetString2(26326) fragment and the item id.
                                isSpecial = (App.ManifestKeyHolder.GetInt(223508) And &HFF) <> 0
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(26326), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(26016))))))).Length = 0 Then
                                    ' A skipped item gets no node, no dt_taxonomy row and no
                                    ' counter increment, so the items after it are numbered as if
                                    ' it were absent.
                                    Continue For
                                End If
                            End If
                            ' The cell array is sized from the manifest, and only one slot is
                            ' filled, with the item's GetString2(21130) text. The other cells
                            ' start out Nothing until the late-bound calls below fill them.
                            Dim newCells As Object() = New Object(App.ManifestKeyHolder.GetInt(223512) - 1) {}
                            newCells(App.ManifestKeyHolder.GetInt(223516)) = App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(21130))
                            parentNode.Nodes.Add(newCells)
                            ' The new node is read back by counting from the end of the collection
                            ' with a manifest offset, which assumes that Nodes.Add appends to the
                            ' end.
                            Dim node As TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - App.ManifestKeyHolder.GetInt(223520))
                            ' Each node's Tag gets a new list of its own, so no two nodes built
                            ' here share a Tag object.
                            App.NodeTagSetter.SetTag(node, App.ListFactory.CreateStyle())
                            ' The item id is passed by position to the GetString2(218048) member
                            ' of the node's cells, called late-bound. The copyBack slot is set
                            ' from the manifest. When the call reports the argument as changed,
                            ' the new value is written into the item row, so building the grid can
                            ' alter sourceTable rows.
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(223524) - 1) {}
                            refRow = itemRow
                            callArgs(App.ManifestKeyHolder.GetInt(223528)) = App.RowFieldReader.GetColumnValue(refRow, App.ManifestDataHolder.GetString2(26016))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(223532) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(223536)) = App.ManifestKeyHolder.GetInt(223540) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(223544) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(223548)) Then
                                App.RowValueWriter.SetRowValue(refRow, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(223552)))))
                            End If
                            ' nodeKey is read from a cell only after the id call, so it reflects
                            ' whatever that call stored. It then serves as the key of the style
                            ' lookup below.
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(223556) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(223560)) = App.ManifestKeyHolder.GetInt(223564)
                            Dim nodeKey As String = App.StringConverter.ToText(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), callArgs, Nothing))
                            ' The key cell gets the item's GetString2(27604) value, converted to a
                            ' key and normalized. This happens before any style text could replace
                            ' the cell's content later on.
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(223568)), App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(27604))))))
                            ' The style row is looked up in ExportData's GetString2(218055) table
                            ' by nodeKey. The select runs twice, once to count and once to take
                            ' the row at a manifest index. Because the count is checked against a
                            ' separate manifest threshold, that index must lie inside every count
                            ' the threshold lets through.
                            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(218055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(nodeKey), App.ManifestDataHolder.GetString2(12688))).Length > App.ManifestKeyHolder.GetInt(223572) Then
                                Dim styleRow As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(218055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(nodeKey), App.ManifestDataHolder.GetString2(12688)))(App.ManifestKeyHolder.GetInt(223576))
                                ' A three-way choice on the item's GetString2(218176) text. Each
                                ' of two known values maps to a fixed replacement passed to the
                                ' GetString2(32923) member; any other value is passed as read,
                                ' with copy-back into the item row. Each test takes its comparison
                                ' mode from the manifest.
                                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(223580) <> 0) = 0 Then
                                    callArgs = New Object(App.ManifestKeyHolder.GetInt(223584) - 1) {}
                                    callArgs(App.ManifestKeyHolder.GetInt(223588)) = App.ManifestDataHolder.GetString2(218210)
                                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(223592) <> 0)
                                ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(223596) <> 0) = 0 Then
                                    callArgs = New Object(App.ManifestKeyHolder.GetInt(223600) - 1) {}
                                    callArgs(App.ManifestKeyHolder.GetInt(223604)) = App.ManifestDataHolder.GetString2(218228)
                                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(223608) <> 0)
                                Else
                                    callArgs = New Object(App.ManifestKeyHolder.GetInt(223612) - 1) {}
                                    refRow = itemRow
                                    callArgs(App.ManifestKeyHolder.GetInt(223616)) = App.RowFieldReader.GetColumnValue(refRow, App.ManifestDataHolder.GetString2(218176))
                                    copyBack = New Boolean(App.ManifestKeyHolder.GetInt(223620) - 1) {}
                                    copyBack(App.ManifestKeyHolder.GetInt(223624)) = App.ManifestKeyHolder.GetInt(223628) <> 0
                                    ' Only in this fallback case can the called member change the
                                    ' item's GetString2(218176) value; the two fixed cases pass
                                    ' constants and leave the row untouched.
                                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(223632) <> 0)
                                    If copyBack(App.ManifestKeyHolder.GetInt(223636)) Then
                                        App.RowValueWriter.SetRowValue(refRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(223640)))))
                                    End If
                                End If
                                ' The style row's GetString2(19812) and GetString2(21098) values
                                ' are passed as formatted text to the GetString2(218048) member,
                                ' one call each and in that order, without copy-back.
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(223644) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(223648)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(styleRow, App.ManifestDataHolder.GetString2(19812)))))
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(223652) <> 0)
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(223656) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(223660)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(styleRow, App.ManifestDataHolder.GetString2(21098)))))
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(223664) <> 0)
                                ' nodeKey is passed by reference. A changed value comes back
                                ' through copyBack and is converted to String with ChangeType
                                ' before it replaces nodeKey.
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(223668) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(223672)) = nodeKey
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(223676) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(223680)) = App.ManifestKeyHolder.GetInt(223684) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(223688) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(223692)) Then
                                    nodeKey = CStr(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(223696))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)))
                                End If
                                ' The item's GetString2(128439) and GetString2(219702) values go
                                ' through GetString2(32923) with copy-back into the item row. Its
                                ' GetString2(218176) value then goes through GetString2(218048) in
                                ' the same way, so that column can be updated twice for one item.
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(223700) - 1) {}
                                refRow = itemRow
                                callArgs(App.ManifestKeyHolder.GetInt(223704)) = App.RowFieldReader.GetColumnValue(refRow, App.ManifestDataHolder.GetString2(128439))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(223708) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(223712)) = App.ManifestKeyHolder.GetInt(223716) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(223720) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(223724)) Then
                                    App.RowValueWriter.SetRowValue(refRow, App.ManifestDataHolder.GetString2(128439), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(223728)))))
                                End If
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(223732) - 1) {}
                                refRow = itemRow
                                callArgs(App.ManifestKeyHolder.GetInt(223736)) = App.RowFieldReader.GetColumnValue(refRow, App.ManifestDataHolder.GetString2(219702))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(223740) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(223744)) = App.ManifestKeyHolder.GetInt(223748) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(223752) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(223756)) Then
                                    App.RowValueWriter.SetRowValue(refRow, App.ManifestDataHolder.GetString2(219702), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(223760)))))
                                End If
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(223764) - 1) {}
                                refRow = itemRow
                                callArgs(App.ManifestKeyHolder.GetInt(223768)) = App.RowFieldReader.GetColumnValue(refRow, App.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(223772) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(223776)) = App.ManifestKeyHolder.GetInt(223780) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(223784) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(223788)) Then
                                    App.RowValueWriter.SetRowValue(refRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(223792)))))
                                End If
                                ' The style row's formatted GetString2(148082) value is the last
                                ' value passed before the display text is settled.
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(223796) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(223800)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(styleRow, App.ManifestDataHolder.GetString2(148082)))))
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(223804) <> 0)
                                ' A non-empty GetString2(27604) text on the style row overrides
                                ' the cell outright. Otherwise the cell keeps its own text with
                                ' five fixed substrings removed.
                                If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(styleRow, App.ManifestDataHolder.GetString2(27604))))), "", App.ManifestKeyHolder.GetInt(223808) <> 0) <> 0 Then
                                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(223812)), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(styleRow, App.ManifestDataHolder.GetString2(27604))))))
                                Else
                                    ' The five replacements run in sequence, each on the result of
                                    ' the one before. Removing one substring can join text into
                                    ' another pattern, so changing their order can change the
                                    ' output.
                                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(223816)), App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(223820)))))), App.ManifestDataHolder.GetString2(218113), ""), App.ManifestDataHolder.GetString2(75870), ""), App.ManifestDataHolder.GetString2(218134), ""), App.ManifestDataHolder.GetString2(218159), ""), App.ManifestDataHolder.GetString2(218000), ""))
                                End If
                            Else
                                ' Without a style row the same three-way choice on
                                ' GetString2(218176) runs. Manifest constants then take the place
                                ' of every value the style row would have supplied.
                                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(223824) <> 0) = 0 Then
                                    callArgs = New Object(App.ManifestKeyHolder.GetInt(223828) - 1) {}
                                    callArgs(App.ManifestKeyHolder.GetInt(223832)) = App.ManifestDataHolder.GetString2(218210)
                                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(223836) <> 0)
                                ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(223840) <> 0) = 0 Then
                                    callArgs = New Object(App.ManifestKeyHolder.GetInt(223844) - 1) {}
                                    callArgs(App.ManifestKeyHolder.GetInt(223848)) = App.ManifestDataHolder.GetString2(218228)
                                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(223852) <> 0)
                                Else
                                    callArgs = New Object(App.ManifestKeyHolder.GetInt(223856) - 1) {}
                                    refRow = itemRow
                                    callArgs(App.ManifestKeyHolder.GetInt(223860)) = App.RowFieldReader.GetColumnValue(refRow, App.ManifestDataHolder.GetString2(218176))
                                    copyBack = New Boolean(App.ManifestKeyHolder.GetInt(223864) - 1) {}
                                    copyBack(App.ManifestKeyHolder.GetInt(223868)) = App.ManifestKeyHolder.GetInt(223872) <> 0
                                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(223876) <> 0)
                                    If copyBack(App.ManifestKeyHolder.GetInt(223880)) Then
                                        App.RowValueWriter.SetRowValue(refRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(223884)))))
                                    End If
                                End If
                                ' Two manifest constants stand in for the style row's two
                                ' formatted values and are passed to GetString2(218048) in the
                                ' same order as in the styled branch.
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(223888) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(223892)) = App.ManifestKeyHolder.GetInt(223896)
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(223900) <> 0)
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(223904) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(223908)) = App.ManifestKeyHolder.GetInt(223912)
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(223916) <> 0)
                                ' nodeKey makes the same by-reference round trip as in the styled
                                ' branch, with a changed value converted back to String.
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(223920) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(223924)) = nodeKey
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(223928) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(223932)) = App.ManifestKeyHolder.GetInt(223936) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(223940) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(223944)) Then
                                    nodeKey = CStr(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(223948))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)))
                                End If
                                ' The item's GetString2(128439), GetString2(219702) and
                                ' GetString2(218176) values get the same copy-back calls into the
                                ' item row as in the styled branch.
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(223952) - 1) {}
                                refRow = itemRow
                                callArgs(App.ManifestKeyHolder.GetInt(223956)) = App.RowFieldReader.GetColumnValue(refRow, App.ManifestDataHolder.GetString2(128439))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(223960) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(223964)) = App.ManifestKeyHolder.GetInt(223968) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(223972) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(223976)) Then
                                    App.RowValueWriter.SetRowValue(refRow, App.ManifestDataHolder.GetString2(128439), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(223980)))))
                                End If
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(223984) - 1) {}
                                refRow = itemRow
                                callArgs(App.ManifestKeyHolder.GetInt(223988)) = App.RowFieldReader.GetColumnValue(refRow, App.ManifestDataHolder.GetString2(219702))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(223992) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(223996)) = App.ManifestKeyHolder.GetInt(224000) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(224004) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(224008)) Then
                                    App.RowValueWriter.SetRowValue(refRow, App.ManifestDataHolder.GetString2(219702), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(224012)))))
                                End If
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(224016) - 1) {}
                                refRow = itemRow
                                callArgs(App.ManifestKeyHolder.GetInt(224020)) = App.RowFieldReader.GetColumnValue(refRow, App.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(224024) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(224028)) = App.ManifestKeyHolder.GetInt(224032) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(224036) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(224040)) Then
                                    App.RowValueWriter.SetRowValue(refRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(224044)))))
                                End If
                                ' A manifest constant replaces the style row's GetString2(148082)
                                ' value. The display cell then always gets the stripped text,
                                ' because there is no style text that could override it.
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(224048) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(224052)) = App.ManifestKeyHolder.GetInt(224056)
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(node), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(224060) <> 0)
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(224064)), App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(224068)))))), App.ManifestDataHolder.GetString2(218113), ""), App.ManifestDataHolder.GetString2(75870), ""), App.ManifestDataHolder.GetString2(218134), ""), App.ManifestDataHolder.GetString2(218159), ""), App.ManifestDataHolder.GetString2(218000), ""))
                            End If
                            ' LoadNodeValue runs after all cell-filling calls and before the node
                            ' is registered or totalled, so it sees the settled key and display
                            ' cells.
                            LoadNodeValue(node)
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(224072) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(224076)) = App.ManifestKeyHolder.GetInt(224080)
                            ' The node's key cell value, converted to a key, indexes
                            ' _fullPathTable. Only a missing key gets an entry, so when two nodes
                            ' share a key, the grid path of the first node built is kept.
                            If App.HashLookup.GetValue(_fullPathTable, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), callArgs, Nothing))) Is Nothing Then
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(224084) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(224088)) = App.ManifestKeyHolder.GetInt(224092)
                                App.HashAdder.AddEntry(_fullPathTable, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), callArgs, Nothing)), tgv_Taxonomy.FullIndexPath(node))
                            End If
                            ' _expandedNodes is keyed by the source row id rather than by the cell
                            ' key, and it also keeps the first path. The same source id reached
                            ' again under another parent keeps its earlier path.
                            If App.HashLookup.GetValue(_expandedNodes, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                                App.HashAdder.AddEntry(_expandedNodes, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(node))
                            End If
                            ' Both total cells are blanked for every item. Special items skip the
                            ' sums, so they show empty totals.
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(224096)), "")
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(224100)), "")
                            ' For totals, ExportData's GetString2(12130) rows that match the
                            ' node's key cell are summed per state: first the rows tagged
                            ' AppSettings.Original, then those tagged AppSettings.Current, each
                            ' into its own cell.
                            If Not isSpecial Then
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(224104) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(224108)) = App.ManifestKeyHolder.GetInt(224112)
                                Dim originalRows As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), callArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.Original))
                                For originalIndex As Integer = App.ManifestKeyHolder.GetInt(224116) To originalRows.Length - 1 Step App.ManifestKeyHolder.GetInt(224128)
                                    Dim originalRow As DataRow = originalRows(originalIndex)
                                    ' For each matched row, the cell's current numeric value plus
                                    ' the row's GetString2(21383) amount is written back, which
                                    ' makes a running sum. For example, a cell holding 2 that
                                    ' meets a row of 3 ends up holding 5.
                                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(224120)), App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(224124))))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(originalRow, App.ManifestDataHolder.GetString2(21383)))))
                                Next
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(224132) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(224136)) = App.ManifestKeyHolder.GetInt(224140)
                                Dim currentRows As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), callArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.Current))
                                For currentIndex As Integer = App.ManifestKeyHolder.GetInt(224144) To currentRows.Length - 1 Step App.ManifestKeyHolder.GetInt(224156)
                                    Dim currentRow As DataRow = currentRows(currentIndex)
                                    ' This works the same way as the Original sum, on the rows
                                    ' tagged AppSettings.Current and with its own pair of cell
                                    ' indexes.
                                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(224148)), App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(224152))))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(currentRow, App.ManifestDataHolder.GetString2(21383)))))
                                Next
                            End If
                            ' The counter advances before the row is logged, so this item's
                            ' dt_taxonomy row and its BuildTreeNodes call both carry the new
                            ' value.
                            _rowCounter += App.ManifestKeyHolder.GetInt(224160)
                            ' The log row is filled slot by slot at manifest indexes: the counter,
                            ' the item id as a double, icnt as the parent number, the item's
                            ' GetString2(128536) value as a double, the item label, a cell of the
                            ' parent node and the item's GetString2(28060) value. The slots that
                            ' follow are filled in turn further on, and their positions must line
                            ' up with dt_taxonomy's columns for AddRow.
                            Dim taxonomyValues As Object() = New Object(App.ManifestKeyHolder.GetInt(224164) - 1) {}
                            taxonomyValues(App.ManifestKeyHolder.GetInt(224168)) = _rowCounter
                            taxonomyValues(App.ManifestKeyHolder.GetInt(224172)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(26016))))
                            taxonomyValues(App.ManifestKeyHolder.GetInt(224176)) = icnt
                            taxonomyValues(App.ManifestKeyHolder.GetInt(224180)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(128536))))
                            taxonomyValues(App.ManifestKeyHolder.GetInt(224184)) = App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(21130))
                            taxonomyValues(App.ManifestKeyHolder.GetInt(224188)) = App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(parentNode.Cells, App.ManifestKeyHolder.GetInt(224192)))
                            taxonomyValues(App.ManifestKeyHolder.GetInt(224196)) = App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(28060))
                            ' keyPosition is a slot index read once from the manifest. It receives
                            ' the node's key cell value, which InvokeGet reads late-bound.
                            Dim keyPosition As Integer = App.ManifestKeyHolder.GetInt(224200)
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(224204) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(224208)) = App.ManifestKeyHolder.GetInt(224212)
                            taxonomyValues(keyPosition) = App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), callArgs, Nothing)
                            ' Two slots stay empty. The concept label, the formatted cell value
                            ' and the item's GetString2(27604) value then complete the row.
                            taxonomyValues(App.ManifestKeyHolder.GetInt(224216)) = ""
                            taxonomyValues(App.ManifestKeyHolder.GetInt(224220)) = ""
                            taxonomyValues(App.ManifestKeyHolder.GetInt(224224)) = App.RowFieldReader.GetColumnValue(conceptRow, App.ManifestDataHolder.GetString2(21130))
                            taxonomyValues(App.ManifestKeyHolder.GetInt(224228)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(224232))))))
                            taxonomyValues(App.ManifestKeyHolder.GetInt(224236)) = App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(27604))
                            ' Calling AcceptChanges right after each Add leaves every dt_taxonomy
                            ' row Unchanged, including any other pending edits in that table, so
                            ' later code cannot pick out newly logged rows by RowState.
                            App.RowAdder.AddRow(App.RowCollectionProvider.GetRows(dt_taxonomy), taxonomyValues)
                            App.TableChangesAccepter.AcceptChanges(dt_taxonomy)
                            ' BuildTreeNodes receives the item id, the list row's
                            ' GetString2(128536) value, the counter value just logged, an empty
                            ' string and the concept label. If this item was logged with 12, for
                            ' example, BuildTreeNodes receives 12.
                            BuildTreeNodes(node, App.IntConverter.ToInteger(App.RowFieldReader.GetColumnValue(itemRow, App.ManifestDataHolder.GetString2(26016))), sourceTable, App.IntConverter.ToInteger(App.RowFieldReader.GetColumnValue(listRow, App.ManifestDataHolder.GetString2(128536))), _rowCounter, "", App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(conceptRow, App.ManifestDataHolder.GetString2(21130))))
                            ' The item node is styled only if it now has children. A childless
                            ' special item is instead expanded or collapsed according to a
                            ' manifest flag.
                            If node.HasChildren Then
                                App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(node), App.NodeStyleColorProvider.CreateDefault())
                            ElseIf isSpecial Then
                                App.TreeNodeExpander.SetExpanded(node, App.ManifestKeyHolder.GetInt(224240) <> 0)
                            End If
                        Next
                    Next
                    ' Returning skips the generic child loop for this concept.
                    Return
                End If
                ' When neither formatted value matches, _isDirty is set again from another
                ' manifest flag before control falls through to the generic loop.
                _isDirty = App.ManifestKeyHolder.GetInt(224252) <> 0
            End If
            ' rowsToAdd is the childRows chosen at the start, so thisramvaluetype shapes only this
            ' first level of the loop.
            Dim rowsToAdd As DataRow() = childRows
            Dim conceptDirty As Boolean = _isDirty
            ' Each child recurses before the next child is read, so the tree and the _rowCounter
            ' numbers are built depth first.
            For rowIndex As Integer = App.ManifestKeyHolder.GetInt(224256) To rowsToAdd.Length - 1 Step App.ManifestKeyHolder.GetInt(225072)
                Dim childRow As DataRow = rowsToAdd(rowIndex)
                ' A failure outside the inner Try below ends the work on this child. This covers
                ' the node add, the label and id steps, and the counter and log steps. No further
                ' row is logged for it, no recursion follows, and the loop moves on to the next
                ' sibling.
                Try
                    ' _isDirty is a form field, not a local. The recursive call further down can
                    ' set it again for a child concept that passes the GetString2(79502) test, so
                    ' siblings are filtered with conceptDirty, the value copied for this concept
                    ' before the loop. The text tested here is
                    ' also one of the patterns stripped from the cell value further down.
                    If App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(21130))))), App.ManifestDataHolder.GetString2(218134)) And (If(conceptDirty, 1, 0) = App.ManifestKeyHolder.GetInt(224260)) Then
                        ' A child skipped here gets no node, no dt_taxonomy row and no
                        ' descendants, and the counter does not move.
                        Continue For
                    End If
                    ' The same seven-pattern test on GetString2(79519) as in the item loop runs
                    ' here, with its own manifest constants and the same requirement of a matching
                    ' ExportData GetString2(20559) row.
                    Dim isSpecialRow As Boolean = (App.ManifestKeyHolder.GetInt(224264) And &HFF) <> 0
                    If (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(129509)), 1, 0) = App.ManifestKeyHolder.GetInt(224268)) And
                       (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(158472)), 1, 0) = App.ManifestKeyHolder.GetInt(224272)) And
                       (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(158501)), 1, 0) = App.ManifestKeyHolder.GetInt(224276)) And
                       (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(135311))), 1, 0) = App.ManifestKeyHolder.GetInt(224280)) And
                       (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(135176))), 1, 0) = App.ManifestKeyHolder.GetInt(224284)) And
                       (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(158534))), 1, 0) = App.ManifestKeyHolder.GetInt(224288)) And
                       (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(158565))), 1, 0) = App.ManifestKeyHolder.GetInt(224292)) Then
                        isSpecialRow = (App.ManifestKeyHolder.GetInt(224296) And &HFF) <> 0
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(26326), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(26016))))))).Length = 0 Then
                            Continue For
                        End If
                    End If
                    ' The child starts as an empty-text node and its cells are written afterwards.
                    ' It is fetched back by a manifest offset counted from the end of the
                    ' collection.
                    parentNode.Nodes.Add("")
                    Dim childNode As TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - App.ManifestKeyHolder.GetInt(224300))
                    Dim labelText As String = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(21130)))
                    ' When the child's GetString2(219576) text equals a fixed value, the child's
                    ' GetString2(27604) value becomes _selectedPath and the label keeps only the
                    ' text after a marker, shifted by a manifest offset. For example, a marker
                    ' found at index 4 with an offset of 1 keeps the label from index 5 on.
                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(219576)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(224304) <> 0) = 0 Then
                        ' _selectedPath is a form field that is never reset per call. Later
                        ' siblings and deeper children that fail this test reuse the last path
                        ' set, and that path feeds the filter in the totals block.
                        _selectedPath = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(27604)))
                        labelText = App.StringConverter2.AsString(App.StringSlicer.Substring(labelText, App.IndexFinder.IndexOf(labelText, App.ManifestDataHolder.GetString2(26361)) + App.ManifestKeyHolder.GetInt(224308)))
                    End If
                    ' The label is written to one cell before the late-bound calls, and written
                    ' again to another cell inside the inner Try.
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childNode.Cells, App.ManifestKeyHolder.GetInt(224312)), labelText)
                    App.NodeTagSetter.SetTag(childNode, App.ListFactory.CreateStyle())
                    ' This makes the same id call with copy-back into the child row as the item
                    ' loop, so the child's GetString2(26016) value may be changed by the called
                    ' member.
                    callArgs = New Object(App.ManifestKeyHolder.GetInt(224316) - 1) {}
                    refRow = childRow
                    callArgs(App.ManifestKeyHolder.GetInt(224320)) = App.RowFieldReader.GetColumnValue(refRow, App.ManifestDataHolder.GetString2(26016))
                    copyBack = New Boolean(App.ManifestKeyHolder.GetInt(224324) - 1) {}
                    copyBack(App.ManifestKeyHolder.GetInt(224328)) = App.ManifestKeyHolder.GetInt(224332) <> 0
                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childNode), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(224336) <> 0)
                    If copyBack(App.ManifestKeyHolder.GetInt(224340)) Then
                        App.RowValueWriter.SetRowValue(refRow, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(224344)))))
                    End If
                    callArgs = New Object(App.ManifestKeyHolder.GetInt(224348) - 1) {}
                    callArgs(App.ManifestKeyHolder.GetInt(224352)) = App.ManifestKeyHolder.GetInt(224356)
                    ' childKey is read from a cell after the id call and is the key of the style
                    ' lookup below.
                    Dim childKey As String = App.StringConverter.ToText(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(childNode), callArgs, Nothing))
                    Dim keyCompare As Integer = App.StringComparer.CompareString(childKey, App.ManifestDataHolder.GetString2(373160), App.ManifestKeyHolder.GetInt(224360) <> 0)
                    Try
                        ' The inner Try spans styling, LoadNodeValue, path registration and
                        ' totals. If any step fails, the rest of that span is skipped, but the
                        ' child is still counted, logged and recursed into.
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childNode.Cells, App.ManifestKeyHolder.GetInt(224364)), labelText)
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childNode.Cells, App.ManifestKeyHolder.GetInt(224368)), App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(27604))))))
                        ' The style row is looked up by childKey in ExportData's
                        ' GetString2(218055) table, with the same threshold and index rules as in
                        ' the item loop.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(218055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(childKey), App.ManifestDataHolder.GetString2(12688))).Length > App.ManifestKeyHolder.GetInt(224372) Then
                            Dim styleRow As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(218055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(childKey), App.ManifestDataHolder.GetString2(12688)))(App.ManifestKeyHolder.GetInt(224376))
                            ' This is the same three-way mapping on GetString2(218176) as in the
                            ' item loop: two fixed replacements, or else the row's own value with
                            ' copy-back.
                            If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(224380) <> 0) = 0 Then
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(224384) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(224388)) = App.ManifestDataHolder.GetString2(218210)
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childNode), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(224392) <> 0)
                            ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(224396) <> 0) = 0 Then
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(224400) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(224404)) = App.ManifestDataHolder.GetString2(218228)
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childNode), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(224408) <> 0)
                            Else
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(224412) - 1) {}
                                refRow = childRow
                                callArgs(App.ManifestKeyHolder.GetInt(224416)) = App.RowFieldReader.GetColumnValue(refRow, App.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(224420) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(224424)) = App.ManifestKeyHolder.GetInt(224428) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childNode), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(224432) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(224436)) Then
                                    App.RowValueWriter.SetRowValue(refRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(224440)))))
                                End If
                            End If
                            ' The style row's GetString2(19812) and GetString2(21098) values are
                            ' passed formatted, then childKey makes its by-reference round trip.
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(224444) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(224448)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(styleRow, App.ManifestDataHolder.GetString2(19812)))))
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childNode), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(224452) <> 0)
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(224456) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(224460)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(styleRow, App.ManifestDataHolder.GetString2(21098)))))
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childNode), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(224464) <> 0)
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(224468) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(224472)) = childKey
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(224476) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(224480)) = App.ManifestKeyHolder.GetInt(224484) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childNode), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(224488) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(224492)) Then
                                childKey = CStr(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(224496))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)))
                            End If
                            ' In this styled path the child's GetString2(128439),
                            ' GetString2(219702) and GetString2(218176) values are passed cleaned
                            ' and without copy-back. This path never writes those columns back to
                            ' the child row, unlike the unstyled path and both item branches.
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(224500) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(224504)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(128439))))
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childNode), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(224508) <> 0)
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(224512) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(224516)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(219702))))
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childNode), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(224520) <> 0)
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(224524) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(224528)) = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(218176))))
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childNode), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(224532) <> 0)
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(224536) - 1) {}
                            ' The style row's GetString2(148082) value is passed formatted, as in
                            ' the item loop's styled branch.
                            callArgs(App.ManifestKeyHolder.GetInt(224540)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(styleRow, App.ManifestDataHolder.GetString2(148082)))))
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childNode), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(224544) <> 0)
                            ' A non-empty style text overrides the display cell. Otherwise the
                            ' cell's own text loses the same five substrings, in the same order as
                            ' elsewhere.
                            If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(styleRow, App.ManifestDataHolder.GetString2(27604))))), "", App.ManifestKeyHolder.GetInt(224548) <> 0) <> 0 Then
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childNode.Cells, App.ManifestKeyHolder.GetInt(224552)), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(styleRow, App.ManifestDataHolder.GetString2(27604))))))
                            Else
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childNode.Cells, App.ManifestKeyHolder.GetInt(224556)), App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(childNode.Cells, App.ManifestKeyHolder.GetInt(224560)))))), App.ManifestDataHolder.GetString2(218113), ""), App.ManifestDataHolder.GetString2(75870), ""), App.ManifestDataHolder.GetString2(218134), ""), App.ManifestDataHolder.GetString2(218159), ""), App.ManifestDataHolder.GetString2(218000), ""))
                            End If
                        Else
                            ' An unstyled child mirrors the item loop's unstyled branch, including
                            ' copy-back into the child row and manifest constants in place of
                            ' style values.
                            If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(224564) <> 0) = 0 Then
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(224568) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(224572)) = App.ManifestDataHolder.GetString2(218210)
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childNode), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(224576) <> 0)
                            ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(224580) <> 0) = 0 Then
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(224584) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(224588)) = App.ManifestDataHolder.GetString2(218228)
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childNode), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(224592) <> 0)
                            Else
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(224596) - 1) {}
                                refRow = childRow
                                callArgs(App.ManifestKeyHolder.GetInt(224600)) = App.RowFieldReader.GetColumnValue(refRow, App.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(224604) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(224608)) = App.ManifestKeyHolder.GetInt(224612) <> 0
                                App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childNode), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(224616) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(224620)) Then
                                    App.RowValueWriter.SetRowValue(refRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(224624)))))
                                End If
                            End If
                            ' Two manifest constants stand in for the style row's formatted
                            ' values, and then childKey makes its round trip.
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(224628) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(224632)) = App.ManifestKeyHolder.GetInt(224636)
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childNode), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(224640) <> 0)
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(224644) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(224648)) = App.ManifestKeyHolder.GetInt(224652)
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childNode), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(224656) <> 0)
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(224660) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(224664)) = childKey
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(224668) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(224672)) = App.ManifestKeyHolder.GetInt(224676) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childNode), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(224680) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(224684)) Then
                                childKey = CStr(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(224688))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)))
                            End If
                            ' GetString2(128439), GetString2(219702) and GetString2(218176) are
                            ' passed with copy-back, so this path can change those columns of the
                            ' child row in sourceTable.
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(224692) - 1) {}
                            refRow = childRow
                            callArgs(App.ManifestKeyHolder.GetInt(224696)) = App.RowFieldReader.GetColumnValue(refRow, App.ManifestDataHolder.GetString2(128439))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(224700) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(224704)) = App.ManifestKeyHolder.GetInt(224708) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childNode), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(224712) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(224716)) Then
                                App.RowValueWriter.SetRowValue(refRow, App.ManifestDataHolder.GetString2(128439), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(224720)))))
                            End If
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(224724) - 1) {}
                            refRow = childRow
                            callArgs(App.ManifestKeyHolder.GetInt(224728)) = App.RowFieldReader.GetColumnValue(refRow, App.ManifestDataHolder.GetString2(219702))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(224732) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(224736)) = App.ManifestKeyHolder.GetInt(224740) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childNode), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(224744) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(224748)) Then
                                App.RowValueWriter.SetRowValue(refRow, App.ManifestDataHolder.GetString2(219702), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(224752)))))
                            End If
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(224756) - 1) {}
                            refRow = childRow
                            callArgs(App.ManifestKeyHolder.GetInt(224760)) = App.RowFieldReader.GetColumnValue(refRow, App.ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(224764) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(224768)) = App.ManifestKeyHolder.GetInt(224772) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childNode), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(224776) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(224780)) Then
                                App.RowValueWriter.SetRowValue(refRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(224784)))))
                            End If
                            ' A manifest constant takes the place of the style row's
                            ' GetString2(148082) value, and the stripped text always fills the
                            ' display cell.
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(224788) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(224792)) = App.ManifestKeyHolder.GetInt(224796)
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(childNode), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(224800) <> 0)
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childNode.Cells, App.ManifestKeyHolder.GetInt(224804)), App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(childNode.Cells, App.ManifestKeyHolder.GetInt(224808)))))), App.ManifestDataHolder.GetString2(218113), ""), App.ManifestDataHolder.GetString2(75870), ""), App.ManifestDataHolder.GetString2(218134), ""), App.ManifestDataHolder.GetString2(218159), ""), App.ManifestDataHolder.GetString2(218000), ""))
                        End If
                        ' LoadNodeValue runs only if styling succeeded, because it sits inside the
                        ' inner Try after those calls.
                        LoadNodeValue(childNode)
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(224812) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(224816)) = App.ManifestKeyHolder.GetInt(224820)
                        ' The child is registered in _fullPathTable and _expandedNodes under the
                        ' same first-path-wins rule as items.
                        If App.HashLookup.GetValue(_fullPathTable, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(childNode), callArgs, Nothing))) Is Nothing Then
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(224824) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(224828)) = App.ManifestKeyHolder.GetInt(224832)
                            App.HashAdder.AddEntry(_fullPathTable, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(childNode), callArgs, Nothing)), tgv_Taxonomy.FullIndexPath(childNode))
                        End If
                        If App.HashLookup.GetValue(_expandedNodes, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                            App.HashAdder.AddEntry(_expandedNodes, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(childNode))
                        End If
                        If Not isSpecialRow Then
                            ' A failure while blanking or totalling is swallowed here. Any partial
                            ' sum already written is cleared from the total cells, and the row is
                            ' still counted, logged and recursed into.
                            Try
                                ' Both total cells are blanked first, so any failure later in this
                                ' block leaves them empty rather than holding a stale value.
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childNode.Cells, App.ManifestKeyHolder.GetInt(224836)), "")
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childNode.Cells, App.ManifestKeyHolder.GetInt(224840)), "")
                                Dim pathRow As DataRow
                                ' When the checked cell is still empty, its text is rebuilt from
                                ' the export rows that match the label, _selectedPath and
                                ' AppSettings.Original. The filter is joined from six parts in
                                ' that order.
                                If App.StringComparer.CompareString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(childNode.Cells, App.ManifestKeyHolder.GetInt(224844))))), "", App.ManifestKeyHolder.GetInt(224848) <> 0) = 0 Then
                                    Dim filterParts As String() = New String(App.ManifestKeyHolder.GetInt(224852) - 1) {}
                                    filterParts(App.ManifestKeyHolder.GetInt(224856)) = App.ManifestDataHolder.GetString2(12716)
                                    filterParts(App.ManifestKeyHolder.GetInt(224860)) = App.SessionState.ToStr(labelText)
                                    filterParts(App.ManifestKeyHolder.GetInt(224864)) = App.ManifestDataHolder.GetString2(360075)
                                    filterParts(App.ManifestKeyHolder.GetInt(224868)) = App.SessionState.ToStr(_selectedPath)
                                    filterParts(App.ManifestKeyHolder.GetInt(224872)) = App.ManifestDataHolder.GetString2(21329)
                                    filterParts(App.ManifestKeyHolder.GetInt(224876)) = App.AppSettings.Original
                                    ' Only when the match count equals a manifest value is the row
                                    ' at a manifest index used. Its GetString2(218258) text fills
                                    ' the cell when it is not empty, otherwise the label does. Any
                                    ' other count also falls back to the label.
                                    If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.ArrayJoiner.JoinValues(filterParts)).Length = App.ManifestKeyHolder.GetInt(224880) Then
                                        Dim pathFilterParts As String() = New String(App.ManifestKeyHolder.GetInt(224884) - 1) {}
                                        pathFilterParts(App.ManifestKeyHolder.GetInt(224888)) = App.ManifestDataHolder.GetString2(12716)
                                        pathFilterParts(App.ManifestKeyHolder.GetInt(224892)) = App.SessionState.ToStr(labelText)
                                        pathFilterParts(App.ManifestKeyHolder.GetInt(224896)) = App.ManifestDataHolder.GetString2(360075)
                                        pathFilterParts(App.ManifestKeyHolder.GetInt(224900)) = App.SessionState.ToStr(_selectedPath)
                                        pathFilterParts(App.ManifestKeyHolder.GetInt(224904)) = App.ManifestDataHolder.GetString2(21329)
                                        pathFilterParts(App.ManifestKeyHolder.GetInt(224908)) = App.AppSettings.Original
                                        pathRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.ArrayJoiner.JoinValues(pathFilterParts))(App.ManifestKeyHolder.GetInt(224912))
                                        If App.StringComparer.CompareString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(pathRow, App.ManifestDataHolder.GetString2(218258)))), "", App.ManifestKeyHolder.GetInt(224916) <> 0) <> 0 Then
                                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childNode.Cells, App.ManifestKeyHolder.GetInt(224920)), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(pathRow, App.ManifestDataHolder.GetString2(218258)))))
                                        Else
                                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childNode.Cells, App.ManifestKeyHolder.GetInt(224924)), labelText)
                                        End If
                                    Else
                                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childNode.Cells, App.ManifestKeyHolder.GetInt(224928)), labelText)
                                    End If
                                End If
                                ' Totals work as in the item loop, matched by the child's key
                                ' cell. Original amounts are summed first and Current amounts
                                ' second, each into its own cell.
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(224932) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(224936)) = App.ManifestKeyHolder.GetInt(224940)
                                Dim originalRows As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(childNode), callArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.Original))
                                For originalIndex As Integer = App.ManifestKeyHolder.GetInt(224944) To originalRows.Length - 1 Step App.ManifestKeyHolder.GetInt(224956)
                                    Dim originalRow As DataRow = originalRows(originalIndex)
                                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childNode.Cells, App.ManifestKeyHolder.GetInt(224948)), App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(childNode.Cells, App.ManifestKeyHolder.GetInt(224952))))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(originalRow, App.ManifestDataHolder.GetString2(21383)))))
                                Next
                                callArgs = New Object(App.ManifestKeyHolder.GetInt(224960) - 1) {}
                                callArgs(App.ManifestKeyHolder.GetInt(224964)) = App.ManifestKeyHolder.GetInt(224968)
                                Dim currentRows As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(childNode), callArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.Current))
                                For currentIndex As Integer = App.ManifestKeyHolder.GetInt(224972) To currentRows.Length - 1 Step App.ManifestKeyHolder.GetInt(224984)
                                    Dim currentRow As DataRow = currentRows(currentIndex)
                                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childNode.Cells, App.ManifestKeyHolder.GetInt(224976)), App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(childNode.Cells, App.ManifestKeyHolder.GetInt(224980))))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(currentRow, App.ManifestDataHolder.GetString2(21383)))))
                                Next
                            Catch ex As Exception
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childNode.Cells, App.ManifestKeyHolder.GetInt(224948)), "")
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(childNode.Cells, App.ManifestKeyHolder.GetInt(224976)), "")
                            End Try
                        End If
                    Catch ex As Exception
                    End Try
                    ' The counter moves outside the inner Try, so a child whose styling or totals
                    ' failed still gets its own number and log row.
                    _rowCounter += App.ManifestKeyHolder.GetInt(224988)
                    ' The log row matches the item loop's layout up to the key slot. After it come
                    ' three empty strings where the item loop stores two plus the concept label,
                    ' and then the formatted cell value and the child's GetString2(27604) value.
                    Dim taxonomyValues As Object() = New Object(App.ManifestKeyHolder.GetInt(224992) - 1) {}
                    taxonomyValues(App.ManifestKeyHolder.GetInt(224996)) = _rowCounter
                    taxonomyValues(App.ManifestKeyHolder.GetInt(225000)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(26016))))
                    taxonomyValues(App.ManifestKeyHolder.GetInt(225004)) = icnt
                    taxonomyValues(App.ManifestKeyHolder.GetInt(225008)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(128536))))
                    taxonomyValues(App.ManifestKeyHolder.GetInt(225012)) = App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(21130))
                    taxonomyValues(App.ManifestKeyHolder.GetInt(225016)) = App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(parentNode.Cells, App.ManifestKeyHolder.GetInt(225020)))
                    taxonomyValues(App.ManifestKeyHolder.GetInt(225024)) = App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(28060))
                    Dim keyPosition As Integer = App.ManifestKeyHolder.GetInt(225028)
                    callArgs = New Object(App.ManifestKeyHolder.GetInt(225032) - 1) {}
                    callArgs(App.ManifestKeyHolder.GetInt(225036)) = App.ManifestKeyHolder.GetInt(225040)
                    taxonomyValues(keyPosition) = App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(childNode), callArgs, Nothing)
                    taxonomyValues(App.ManifestKeyHolder.GetInt(225044)) = ""
                    taxonomyValues(App.ManifestKeyHolder.GetInt(225048)) = ""
                    taxonomyValues(App.ManifestKeyHolder.GetInt(225052)) = ""
                    taxonomyValues(App.ManifestKeyHolder.GetInt(225056)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(childNode.Cells, App.ManifestKeyHolder.GetInt(225060))))))
                    taxonomyValues(App.ManifestKeyHolder.GetInt(225064)) = App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(27604))
                    ' As in the item loop, AcceptChanges follows each Add, so every dt_taxonomy
                    ' row, including this one, ends up Unchanged.
                    App.RowAdder.AddRow(App.RowCollectionProvider.GetRows(dt_taxonomy), taxonomyValues)
                    App.TableChangesAccepter.AcceptChanges(dt_taxonomy)
                    ' The child row becomes the concept, the child node becomes the parent, the
                    ' type is empty and the counter just logged becomes icnt. If this child was
                    ' logged as 7, for example, every row its call logs itself records 7 as its
                    ' parent number.
                    AddTaxonomyNodes2(childRow, childNode, sourceTable, "", _rowCounter)
                    ' Styling runs after the recursion, so it sees the grandchildren just added. A
                    ' childless special row instead gets the manifest-driven expand state.
                    If childNode.HasChildren Then
                        App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(childNode), App.NodeStyleColorProvider.CreateDefault())
                    ElseIf isSpecialRow Then
                        App.TreeNodeExpander.SetExpanded(childNode, App.ManifestKeyHolder.GetInt(225068) <> 0)
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub

End Class
