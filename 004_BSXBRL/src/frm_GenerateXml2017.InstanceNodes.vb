' Builds one level of the taxonomy tree grid from the rows of a balance table, creating a node for
' each matching child row and adding a matching row to dt_taxonomy for each node.
' AddTaxonomyNodes2 first selects the child rows of the description row it is given. Depending on
' fields of that row, it then takes one of two special branches and exits, or it walks the
' selected rows. The first branch builds nodes per group through BuildTreeNodes. The second builds
' section items inline, then expands them through BuildTreeNodes. The general walk fills each
' node's cells from the export data set and recurses into itself for the child. Form-level state
' is shared across all calls and recursion levels: _rowCounter numbers the nodes as they are
' created, _currentKey carries the latest marked key, NodeIndexPaths and CodeIndexPaths keep the
' first index path seen per key, repeated codes are reported to OutputBuilder, and _isSaving and
' _progressCount are set along the way.
Partial Public Class frm_GenerateXml2017
    Inherits Form

    ''' <summary>
    ''' Adds under tn the nodes for the children of tdesc found in tbal, and for each one a row in
    ''' dt_taxonomy. A non-empty parentrowid narrows the first child selection. calbalance is only
    ''' forwarded to BuildTreeNodes in the grouped branch. The method returns nothing. Its results
    ''' are the new tree nodes, the rows added to dt_taxonomy, and the updates to form fields, hash
    ''' tables and OutputBuilder, all of which it reads and changes in place.
    ''' </summary>
    Private Sub AddTaxonomyNodes2(ByVal tdesc As DataRow, ByVal tn As AdvancedDataGridView.TreeGridNode, ByVal tbal As DataTable, Optional ByVal parentrowid As String = "", Optional ByVal calbalance As Integer = 0)

        ' The outer Try covers the whole method. A failure outside the per-row handlers, for
        ' example in the first child selection or in the section branch's amount sums, ends the
        ' call with nothing reported. Any nodes and dt_taxonomy rows already added stay in place.
        Try

            Dim dr_tbal() As DataRow
            ' With an empty parentrowid (the default, and what the recursive call at the end
            ' passes), children are matched on tdesc's key field alone. Otherwise the filter also
            ' carries parentrowid. Only the general loop at the end reads dr_tbal; both special
            ' branches exit before reaching it.
            If AppHelpers.StringComparer.CompareString(parentrowid, "", AppHelpers.EnumLookup.GetInt(547896) <> 0) = 0 Then

                dr_tbal = AppHelpers.RowSelector.SelectRows(tbal, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(26021), AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(tdesc, AppHelpers.ManifestDataHolder.GetString2(26016)))), AppHelpers.ManifestDataHolder.GetString2(128608))

            Else

                ' The filter is built by wrapping parentrowid in a prefix and suffix and then
                ' appending tdesc's key field. parentrowid is therefore pasted into the filter
                ' expression as given. Both selections pass the same third argument to SelectRows.
                dr_tbal = AppHelpers.RowSelector.SelectRows(tbal, AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(219526), parentrowid, AppHelpers.ManifestDataHolder.GetString2(219551)), AppHelpers.RowFieldReader.GetColumnValue(tdesc, AppHelpers.ManifestDataHolder.GetString2(26016)))), AppHelpers.ManifestDataHolder.GetString2(128608))

            End If


            Dim tdesc_caldiff As Integer = AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(tdesc, AppHelpers.ManifestDataHolder.GetString2(359927)))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(616177)), AppHelpers.EnumLookup.GetInt(547900) <> 0)

            ' Loop variables are declared once for the whole method and reused across the
            ' branches. copyRow, args, copyBack and indexArgs are rebuilt before every late-bound
            ' call, so no value carries over from one call into the next.
            Dim groupRows() As DataRow
            Dim groupIndex As Integer
            Dim groupRow As DataRow
            Dim memberRows() As DataRow
            Dim memberIndex As Integer
            Dim memberRow As DataRow
            Dim errorKey As Integer
            Dim sectionRows() As DataRow
            Dim sectionIndex As Integer
            Dim sectionRow As DataRow
            Dim itemRows() As DataRow
            Dim itemIndex As Integer
            Dim itemRow As DataRow
            Dim itemNode As AdvancedDataGridView.TreeGridNode
            Dim fullPath As String
            Dim copyRow As DataRow
            Dim args() As Object
            Dim copyBack() As Boolean
            Dim elementRow As DataRow
            Dim originalRow As DataRow
            Dim currentRow As DataRow
            Dim originalValues() As DataRow
            Dim originalIndex As Integer
            Dim originalValueRow As DataRow
            Dim currentValues() As DataRow
            Dim currentIndex As Integer
            Dim currentValueRow As DataRow
            Dim indexArgs() As Object
            Dim nodeValues() As Object
            Dim rowValues() As Object
            Dim labelParts() As String

            ' Special handling starts only when tdesc's cleaned, normalised field contains the
            ' marker text. _isSaving is set first. That value is what remains when either branch
            ' below exits early, because the reset further down is then skipped.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(tdesc, AppHelpers.ManifestDataHolder.GetString2(79502)))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(373060))) Then
                _isSaving = AppHelpers.EnumLookup.GetInt(547904) <> 0

                ' First special branch: tdesc's numeric field, cleaned and formatted, equals one
                ' looked-up constant. Nodes are built through BuildTreeNodes for each collected
                ' key, and the call then ends without running the general loop over dr_tbal.
                If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(tdesc, AppHelpers.ManifestDataHolder.GetString2(148082)))) = AppHelpers.EnumLookup.GetConstant(547908) Then
                    Try
                        ' _progressCount takes the key field of one selected row. The filter is a
                        ' prefix, tdesc's other field and a suffix. When nothing matches, the
                        ' index is out of range or the conversion fails, the exception is
                        ' swallowed and _progressCount keeps whatever value it had before.
                        _progressCount = AppHelpers.IntConverter.ToInteger(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector.SelectRows(tbal, AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.ManifestDataHolder.GetString2(26021), AppHelpers.RowFieldReader.GetColumnValue(tdesc, AppHelpers.ManifestDataHolder.GetString2(28330))), AppHelpers.ManifestDataHolder.GetString2(373087))), AppHelpers.ManifestDataHolder.GetString2(128608))(AppHelpers.EnumLookup.GetInt(547916)), AppHelpers.ManifestDataHolder.GetString2(26016)))
                    Catch ex As Exception
                    End Try

                    ' Groups are the tbal rows matched by a filter built from tdesc's group field
                    ' between a fixed prefix and suffix. Each group is handled on its own: collect
                    ' its member keys, build their nodes, then restyle tn.
                    groupRows = AppHelpers.RowSelector.SelectRows(tbal, AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.ManifestDataHolder.GetString2(368745), AppHelpers.RowFieldReader.GetColumnValue(tdesc, AppHelpers.ManifestDataHolder.GetString2(96981))), AppHelpers.ManifestDataHolder.GetString2(12688))), AppHelpers.ManifestDataHolder.GetString2(128608))
                    For groupIndex = AppHelpers.EnumLookup.GetInt(547920) To groupRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(547948)
                        groupRow = groupRows(groupIndex)
                        ' _errorList is a form field recreated for each group. While
                        ' BuildTreeNodes runs, it holds only the current group's member keys.
                        ' After the loop it holds the last group's keys.
                        _errorList = AppHelpers.ListFactory.CreateStyle()
                        ' Members are the rows whose filter field matches the group row's key
                        ' field. All their keys are collected before any node is built, so the
                        ' list is complete when the build loop starts.
                        memberRows = AppHelpers.RowSelector.SelectRows(tbal, AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.ManifestDataHolder.GetString2(26326), AppHelpers.RowFieldReader.GetColumnValue(groupRow, AppHelpers.ManifestDataHolder.GetString2(26016)))), AppHelpers.ManifestDataHolder.GetString2(128608))
                        For memberIndex = AppHelpers.EnumLookup.GetInt(547924) To memberRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(547928)
                            memberRow = memberRows(memberIndex)
                            AppHelpers.ListIndexer.AddItem(_errorList, AppHelpers.RowFieldReader.GetColumnValue(memberRow, AppHelpers.ManifestDataHolder.GetString2(26016)))
                        Next

                        ' Each collected key is converted to an integer and handed to
                        ' BuildTreeNodes. The call also receives tbal, tn's late-read cell value,
                        ' a looked-up constant, calbalance, an empty string and tdesc's label. The
                        ' new nodes therefore hang directly under tn rather than under a per-group
                        ' node.
                        For Each errorItem As Object In _errorList
                            errorKey = AppHelpers.IntConverter.ToInteger(errorItem)
                            ' indexArgs is a one-shot argument array for the late-bound indexer
                            ' read on the node's Cells. Both its size and the index it holds come
                            ' from EnumLookup. The same pattern is repeated for every late read in
                            ' this method.
                            indexArgs = New Object(AppHelpers.EnumLookup.GetInt(547932) - 1) {}
                            indexArgs(AppHelpers.EnumLookup.GetInt(547936)) = AppHelpers.EnumLookup.GetInt(547940)
                            BuildTreeNodes(tn, errorKey, tbal, AppHelpers.SessionState.Clean(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(tn), indexArgs, Nothing)), AppHelpers.EnumLookup.GetInt(547944), calbalance, "", AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(tdesc, AppHelpers.ManifestDataHolder.GetString2(21130))))
                        Next

                        ' tn is restyled after each group once it has any children, so the check
                        ' sees the nodes BuildTreeNodes just added. A tn that still has no
                        ' children after a group is left unstyled by this step.
                        If tn.HasChildren Then
                            AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(tn), AppHelpers.NodeStyleColorProvider.CreateDefault())
                        End If
                    Next
                    ' Leaving here skips both the later reset of _isSaving and the general child
                    ' loop. Nodes for this description come only from BuildTreeNodes.
                    Exit Sub
                End If

                ' Second special branch, chosen when the same formatted field equals a different
                ' constant. Sections are selected with the same filter as the _progressCount
                ' lookup. Items within each section are selected the way groups were above. Each
                ' item then gets a node built inline before BuildTreeNodes expands it.
                If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(tdesc, AppHelpers.ManifestDataHolder.GetString2(148082)))) = AppHelpers.EnumLookup.GetConstant(547952) Then
                    sectionRows = AppHelpers.RowSelector.SelectRows(tbal, AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.ManifestDataHolder.GetString2(26021), AppHelpers.RowFieldReader.GetColumnValue(tdesc, AppHelpers.ManifestDataHolder.GetString2(28330))), AppHelpers.ManifestDataHolder.GetString2(373087))), AppHelpers.ManifestDataHolder.GetString2(128608))
                    For sectionIndex = AppHelpers.EnumLookup.GetInt(547960) To sectionRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(548808)
                        sectionRow = sectionRows(sectionIndex)
                        Dim sectionKey As Integer = AppHelpers.IntConverter.ToInteger(AppHelpers.RowFieldReader.GetColumnValue(sectionRow, AppHelpers.ManifestDataHolder.GetString2(128536)))
                        itemRows = AppHelpers.RowSelector.SelectRows(tbal, AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.ManifestDataHolder.GetString2(368745), AppHelpers.RowFieldReader.GetColumnValue(sectionRow, AppHelpers.ManifestDataHolder.GetString2(96981))), AppHelpers.ManifestDataHolder.GetString2(12688))), AppHelpers.ManifestDataHolder.GetString2(128608))
                        For itemIndex = AppHelpers.EnumLookup.GetInt(547964) To itemRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(548804)
                            itemRow = itemRows(itemIndex)
                            ' nodeValues seeds the new node's cells with the item's label field at
                            ' one looked-up position. The node is then fetched back by counting
                            ' from the end of tn.Nodes, so nothing may be added to tn between the
                            ' Add and this read.
                            nodeValues = New Object(AppHelpers.EnumLookup.GetInt(547968) - 1) {}
                            nodeValues(AppHelpers.EnumLookup.GetInt(547972)) = AppHelpers.RowFieldReader.GetColumnValue(itemRow, AppHelpers.ManifestDataHolder.GetString2(21130))
                            tn.Nodes.Add(nodeValues)
                            itemNode = tn.Nodes(tn.Nodes.Count - AppHelpers.EnumLookup.GetInt(547976))
                            ' Each item node gets a freshly created list as its Tag and a cell
                            ' holding _rowCounter plus an offset. _rowCounter is advanced only
                            ' later, when the dt_taxonomy row is built. Example: with _rowCounter
                            ' at 10 and both lookups giving 1, this cell shows 11 and the row
                            ' later records 11.
                            AppHelpers.NodeTagSetter.SetTag(itemNode, AppHelpers.ListFactory.CreateStyle())
                            AppHelpers.CellSetter.SetCell(AppHelpers.CellCollectionAccessor.GetCell(itemNode.Cells, AppHelpers.EnumLookup.GetInt(547980)), _rowCounter + AppHelpers.EnumLookup.GetInt(547984))

                            ' The item's key is passed to a late-bound member on the node's Cells.
                            ' copyBack is seeded before the call and read afterwards. When its
                            ' flag is set, the possibly changed argument is written back into the
                            ' item row's key field, so the call can update the source row as well
                            ' as the node.
                            copyRow = itemRow
                            args = New Object(AppHelpers.EnumLookup.GetInt(547988) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(547992)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(26016))
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(547996) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(548000)) = AppHelpers.EnumLookup.GetInt(548004) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(itemNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(548008) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(548012)) Then
                                AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(26016), args(AppHelpers.EnumLookup.GetInt(548016)))
                            End If

                            ' fullPath is read after the node is attached under tn, so it covers
                            ' the parent chain. It is the key for the element lookup in the export
                            ' data set that follows.
                            fullPath = tgv_Taxonomy.FullPath(itemNode, "")
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(itemNode.Cells, AppHelpers.EnumLookup.GetInt(548020)), AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(itemRow, AppHelpers.ManifestDataHolder.GetString2(27604)))))

                            ' The element table is filtered on fullPath between a prefix and
                            ' suffix. Select runs once to count the matches and again to take one
                            ' row, so both runs must see the same table contents. With enough
                            ' matches the cells are filled from that element row; otherwise the
                            ' Else branch uses looked-up constants.
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(218055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(218078), AppHelpers.SessionState.ToStr(fullPath), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(548024) Then
                                elementRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(218055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(218078), AppHelpers.SessionState.ToStr(fullPath), AppHelpers.ManifestDataHolder.GetString2(12688)))(AppHelpers.EnumLookup.GetInt(548028))

                                ' Three-way choice on the item's cleaned, normalised type field.
                                ' Two known values each map to a fixed text passed without
                                ' write-back. Any other value is passed through from the row
                                ' itself, and a write-back can change the row's type field.
                                If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(itemRow, AppHelpers.ManifestDataHolder.GetString2(218176))))), AppHelpers.ManifestDataHolder.GetString2(218199), AppHelpers.EnumLookup.GetInt(548032) <> 0) = 0 Then
                                    args = New Object(AppHelpers.EnumLookup.GetInt(548036) - 1) {}
                                    args(AppHelpers.EnumLookup.GetInt(548040)) = AppHelpers.ManifestDataHolder.GetString2(218210)
                                    AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(itemNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(548044) <> 0)
                                ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(itemRow, AppHelpers.ManifestDataHolder.GetString2(218176))))), AppHelpers.ManifestDataHolder.GetString2(218215), AppHelpers.EnumLookup.GetInt(548048) <> 0) = 0 Then
                                    args = New Object(AppHelpers.EnumLookup.GetInt(548052) - 1) {}
                                    args(AppHelpers.EnumLookup.GetInt(548056)) = AppHelpers.ManifestDataHolder.GetString2(218228)
                                    AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(itemNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(548060) <> 0)
                                Else
                                    copyRow = itemRow
                                    args = New Object(AppHelpers.EnumLookup.GetInt(548064) - 1) {}
                                    args(AppHelpers.EnumLookup.GetInt(548068)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176))
                                    copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(548072) - 1) {}
                                    copyBack(AppHelpers.EnumLookup.GetInt(548076)) = AppHelpers.EnumLookup.GetInt(548080) <> 0
                                    AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(itemNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(548084) <> 0)
                                    If copyBack(AppHelpers.EnumLookup.GetInt(548088)) Then
                                        AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176), args(AppHelpers.EnumLookup.GetInt(548092)))
                                    End If
                                End If

                                ' The two numbers taken from the element row are cleaned and
                                ' formatted before being passed, without write-back. These calls
                                ' leave the element row untouched.
                                args = New Object(AppHelpers.EnumLookup.GetInt(548096) - 1) {}
                                args(AppHelpers.EnumLookup.GetInt(548100)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(19812))))
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(itemNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(548104) <> 0)

                                args = New Object(AppHelpers.EnumLookup.GetInt(548108) - 1) {}
                                args(AppHelpers.EnumLookup.GetInt(548112)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(21098))))
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(itemNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(548116) <> 0)

                                ' fullPath is passed with write-back into the local variable only.
                                ' After this call, fullPath may hold whatever the member left in
                                ' the argument, converted to String. It is not used again for this
                                ' item.
                                args = New Object(AppHelpers.EnumLookup.GetInt(548120) - 1) {}
                                args(AppHelpers.EnumLookup.GetInt(548124)) = fullPath
                                copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(548128) - 1) {}
                                copyBack(AppHelpers.EnumLookup.GetInt(548132)) = AppHelpers.EnumLookup.GetInt(548136) <> 0
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(itemNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(548140) <> 0)
                                If copyBack(AppHelpers.EnumLookup.GetInt(548144)) Then
                                    fullPath = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(args(AppHelpers.EnumLookup.GetInt(548148)), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                                End If

                                ' The item row's remaining fields are passed in turn. The first
                                ' two go through one member and the type field through the other.
                                ' Each write-back goes into the same field it was read from, so
                                ' the item row can change here as well.
                                copyRow = itemRow
                                args = New Object(AppHelpers.EnumLookup.GetInt(548152) - 1) {}
                                args(AppHelpers.EnumLookup.GetInt(548156)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(128439))
                                copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(548160) - 1) {}
                                copyBack(AppHelpers.EnumLookup.GetInt(548164)) = AppHelpers.EnumLookup.GetInt(548168) <> 0
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(itemNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(548172) <> 0)
                                If copyBack(AppHelpers.EnumLookup.GetInt(548176)) Then
                                    AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(128439), args(AppHelpers.EnumLookup.GetInt(548180)))
                                End If

                                copyRow = itemRow
                                args = New Object(AppHelpers.EnumLookup.GetInt(548184) - 1) {}
                                args(AppHelpers.EnumLookup.GetInt(548188)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(219702))
                                copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(548192) - 1) {}
                                copyBack(AppHelpers.EnumLookup.GetInt(548196)) = AppHelpers.EnumLookup.GetInt(548200) <> 0
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(itemNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(548204) <> 0)
                                If copyBack(AppHelpers.EnumLookup.GetInt(548208)) Then
                                    AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(219702), args(AppHelpers.EnumLookup.GetInt(548212)))
                                End If

                                copyRow = itemRow
                                args = New Object(AppHelpers.EnumLookup.GetInt(548216) - 1) {}
                                args(AppHelpers.EnumLookup.GetInt(548220)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(548224) - 1) {}
                                copyBack(AppHelpers.EnumLookup.GetInt(548228)) = AppHelpers.EnumLookup.GetInt(548232) <> 0
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(itemNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(548236) <> 0)
                                If copyBack(AppHelpers.EnumLookup.GetInt(548240)) Then
                                    AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176), args(AppHelpers.EnumLookup.GetInt(548244)))
                                End If

                                ' The element row's numeric field, cleaned and formatted, is the
                                ' last value passed in this path and has no write-back.
                                args = New Object(AppHelpers.EnumLookup.GetInt(548248) - 1) {}
                                args(AppHelpers.EnumLookup.GetInt(548252)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(148082))))
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(itemNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(548256) <> 0)

                                ' When the element row has a non-empty text field, that text goes
                                ' into the cell. Otherwise the cell is filled from another cell's
                                ' text with five fixed substrings removed one after another, each
                                ' Replace working on the result of the previous one.
                                If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(27604)))), "", AppHelpers.EnumLookup.GetInt(548260) <> 0) <> 0 Then
                                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(itemNode.Cells, AppHelpers.EnumLookup.GetInt(548264)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(27604)))))
                                Else
                                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(itemNode.Cells, AppHelpers.EnumLookup.GetInt(548268)), AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(itemNode.Cells, AppHelpers.EnumLookup.GetInt(548272))))), AppHelpers.ManifestDataHolder.GetString2(218113), ""), AppHelpers.ManifestDataHolder.GetString2(75870), ""), AppHelpers.ManifestDataHolder.GetString2(218134), ""), AppHelpers.ManifestDataHolder.GetString2(218159), ""), AppHelpers.ManifestDataHolder.GetString2(218000), ""))
                                End If

                            Else

                                ' No matching element row: the same three-way choice on the type
                                ' field is made. The numbers the element row would have supplied
                                ' are replaced by looked-up constants, and fullPath and the row
                                ' fields are passed exactly as in the matching path.
                                If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(itemRow, AppHelpers.ManifestDataHolder.GetString2(218176))))), AppHelpers.ManifestDataHolder.GetString2(218199), AppHelpers.EnumLookup.GetInt(548276) <> 0) = 0 Then
                                    args = New Object(AppHelpers.EnumLookup.GetInt(548280) - 1) {}
                                    args(AppHelpers.EnumLookup.GetInt(548284)) = AppHelpers.ManifestDataHolder.GetString2(218210)
                                    AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(itemNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(548288) <> 0)
                                ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(itemRow, AppHelpers.ManifestDataHolder.GetString2(218176))))), AppHelpers.ManifestDataHolder.GetString2(218215), AppHelpers.EnumLookup.GetInt(548292) <> 0) = 0 Then
                                    args = New Object(AppHelpers.EnumLookup.GetInt(548296) - 1) {}
                                    args(AppHelpers.EnumLookup.GetInt(548300)) = AppHelpers.ManifestDataHolder.GetString2(218228)
                                    AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(itemNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(548304) <> 0)
                                Else
                                    copyRow = itemRow
                                    args = New Object(AppHelpers.EnumLookup.GetInt(548308) - 1) {}
                                    args(AppHelpers.EnumLookup.GetInt(548312)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176))
                                    copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(548316) - 1) {}
                                    copyBack(AppHelpers.EnumLookup.GetInt(548320)) = AppHelpers.EnumLookup.GetInt(548324) <> 0
                                    AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(itemNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(548328) <> 0)
                                    If copyBack(AppHelpers.EnumLookup.GetInt(548332)) Then
                                        AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176), args(AppHelpers.EnumLookup.GetInt(548336)))
                                    End If
                                End If

                                args = New Object(AppHelpers.EnumLookup.GetInt(548340) - 1) {}
                                args(AppHelpers.EnumLookup.GetInt(548344)) = AppHelpers.EnumLookup.GetInt(548348)
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(itemNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(548352) <> 0)

                                args = New Object(AppHelpers.EnumLookup.GetInt(548356) - 1) {}
                                args(AppHelpers.EnumLookup.GetInt(548360)) = AppHelpers.EnumLookup.GetInt(548364)
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(itemNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(548368) <> 0)

                                args = New Object(AppHelpers.EnumLookup.GetInt(548372) - 1) {}
                                args(AppHelpers.EnumLookup.GetInt(548376)) = fullPath
                                copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(548380) - 1) {}
                                copyBack(AppHelpers.EnumLookup.GetInt(548384)) = AppHelpers.EnumLookup.GetInt(548388) <> 0
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(itemNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(548392) <> 0)
                                If copyBack(AppHelpers.EnumLookup.GetInt(548396)) Then
                                    fullPath = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(args(AppHelpers.EnumLookup.GetInt(548400)), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                                End If

                                copyRow = itemRow
                                args = New Object(AppHelpers.EnumLookup.GetInt(548404) - 1) {}
                                args(AppHelpers.EnumLookup.GetInt(548408)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(128439))
                                copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(548412) - 1) {}
                                copyBack(AppHelpers.EnumLookup.GetInt(548416)) = AppHelpers.EnumLookup.GetInt(548420) <> 0
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(itemNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(548424) <> 0)
                                If copyBack(AppHelpers.EnumLookup.GetInt(548428)) Then
                                    AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(128439), args(AppHelpers.EnumLookup.GetInt(548432)))
                                End If

                                copyRow = itemRow
                                args = New Object(AppHelpers.EnumLookup.GetInt(548436) - 1) {}
                                args(AppHelpers.EnumLookup.GetInt(548440)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(219702))
                                copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(548444) - 1) {}
                                copyBack(AppHelpers.EnumLookup.GetInt(548448)) = AppHelpers.EnumLookup.GetInt(548452) <> 0
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(itemNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(548456) <> 0)
                                If copyBack(AppHelpers.EnumLookup.GetInt(548460)) Then
                                    AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(219702), args(AppHelpers.EnumLookup.GetInt(548464)))
                                End If

                                copyRow = itemRow
                                args = New Object(AppHelpers.EnumLookup.GetInt(548468) - 1) {}
                                args(AppHelpers.EnumLookup.GetInt(548472)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(548476) - 1) {}
                                copyBack(AppHelpers.EnumLookup.GetInt(548480)) = AppHelpers.EnumLookup.GetInt(548484) <> 0
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(itemNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(548488) <> 0)
                                If copyBack(AppHelpers.EnumLookup.GetInt(548492)) Then
                                    AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176), args(AppHelpers.EnumLookup.GetInt(548496)))
                                End If

                                ' A looked-up constant takes the place of the element row's
                                ' formatted numeric field, passed through the same member as in
                                ' the matching path.
                                args = New Object(AppHelpers.EnumLookup.GetInt(548500) - 1) {}
                                args(AppHelpers.EnumLookup.GetInt(548504)) = AppHelpers.EnumLookup.GetInt(548508)
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(itemNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(548512) <> 0)

                                ' In this path the five substrings are stripped unconditionally,
                                ' because there is no element text to use instead.
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(itemNode.Cells, AppHelpers.EnumLookup.GetInt(548516)), AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(itemNode.Cells, AppHelpers.EnumLookup.GetInt(548520))))), AppHelpers.ManifestDataHolder.GetString2(218113), ""), AppHelpers.ManifestDataHolder.GetString2(75870), ""), AppHelpers.ManifestDataHolder.GetString2(218134), ""), AppHelpers.ManifestDataHolder.GetString2(218159), ""), AppHelpers.ManifestDataHolder.GetString2(218000), ""))
                            End If

                            ' FillNodeValue runs once every cell set above is in place, and before
                            ' the restyling, index bookkeeping and amount sums read the node.
                            FillNodeValue(itemNode)

                            ' The three tests use And, not AndAlso, so all of them run. Each
                            ' Contains result on the item's field becomes 1 or 0 and is compared
                            ' with its own looked-up value. The node is restyled only when all
                            ' three comparisons hold.
                            If (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(itemRow, AppHelpers.ManifestDataHolder.GetString2(79519))))), AppHelpers.ManifestDataHolder.GetString2(129509)), 1, 0) = AppHelpers.EnumLookup.GetInt(548524)) And
                               (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(itemRow, AppHelpers.ManifestDataHolder.GetString2(79519))))), AppHelpers.ManifestDataHolder.GetString2(158472)), 1, 0) = AppHelpers.EnumLookup.GetInt(548528)) And
                               (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(itemRow, AppHelpers.ManifestDataHolder.GetString2(79519))))), AppHelpers.ManifestDataHolder.GetString2(158501)), 1, 0) = AppHelpers.EnumLookup.GetInt(548532)) Then
                                AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(itemNode), AppHelpers.NodeStyleColorProvider.CreateDefault())
                            End If

                            Dim isFlagged As Boolean = AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(itemNode.Cells, AppHelpers.EnumLookup.GetInt(548536))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(368631)))

                            indexArgs = New Object(AppHelpers.EnumLookup.GetInt(548540) - 1) {}
                            indexArgs(AppHelpers.EnumLookup.GetInt(548544)) = AppHelpers.EnumLookup.GetInt(548548)
                            ' NodeIndexPaths keeps the first full index path stored for each
                            ' late-read cell key. A later node with the same key leaves the stored
                            ' path as it was, with no report.
                            If AppHelpers.HashLookup.GetValue(NodeIndexPaths, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(itemNode), indexArgs, Nothing))) Is Nothing Then
                                indexArgs = New Object(AppHelpers.EnumLookup.GetInt(548552) - 1) {}
                                indexArgs(AppHelpers.EnumLookup.GetInt(548556)) = AppHelpers.EnumLookup.GetInt(548560)
                                AppHelpers.HashAdder.AddEntry(NodeIndexPaths, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(itemNode), indexArgs, Nothing)), tgv_Taxonomy.FullIndexPath(itemNode))
                            End If

                            ' CodeIndexPaths does the same for the item's key field, but a
                            ' repeated key is also reported. A line of key, label and the parent
                            ' node's cell value, joined with separators and ended with a
                            ' terminator, is appended to OutputBuilder, and the first stored path
                            ' is kept.
                            If AppHelpers.HashLookup.GetValue(CodeIndexPaths, AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(itemRow, AppHelpers.ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                                AppHelpers.HashAdder.AddEntry(CodeIndexPaths, AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(itemRow, AppHelpers.ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(itemNode))
                            Else
                                AppHelpers.TextAppender.Append(OutputBuilder, AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.RowFieldReader.GetColumnValue(itemRow, AppHelpers.ManifestDataHolder.GetString2(26016)), AppHelpers.ManifestDataHolder.GetString2(43338)), AppHelpers.RowFieldReader.GetColumnValue(itemRow, AppHelpers.ManifestDataHolder.GetString2(21130))), AppHelpers.ManifestDataHolder.GetString2(43338)), AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(itemNode.Parent.Cells, AppHelpers.EnumLookup.GetInt(548564)))), AppHelpers.ManifestDataHolder.GetString2(58765)))
                            End If

                            ' The cell is blanked before the amount lookup. If no row in the
                            ' amounts table matches the node key and the Original setting, or the
                            ' lookup throws and is swallowed, the cell ends empty rather than
                            ' keeping an earlier value.
                            Try
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(itemNode.Cells, AppHelpers.EnumLookup.GetInt(548568)), "")
                                indexArgs = New Object(AppHelpers.EnumLookup.GetInt(548572) - 1) {}
                                indexArgs(AppHelpers.EnumLookup.GetInt(548576)) = AppHelpers.EnumLookup.GetInt(548580)
                                If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(itemNode), indexArgs, Nothing)), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original)).Length > AppHelpers.EnumLookup.GetInt(548584) Then
                                    indexArgs = New Object(AppHelpers.EnumLookup.GetInt(548588) - 1) {}
                                    indexArgs(AppHelpers.EnumLookup.GetInt(548592)) = AppHelpers.EnumLookup.GetInt(548596)
                                    originalRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(itemNode), indexArgs, Nothing)), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original))(AppHelpers.EnumLookup.GetInt(548600))
                                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(itemNode.Cells, AppHelpers.EnumLookup.GetInt(548604)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(originalRow, AppHelpers.ManifestDataHolder.GetString2(19943)))))
                                End If
                            Catch ex As Exception
                            End Try

                            ' Same lookup against the Current setting, writing its own cell. It is
                            ' blanked first for the same reason.
                            Try
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(itemNode.Cells, AppHelpers.EnumLookup.GetInt(548608)), "")
                                indexArgs = New Object(AppHelpers.EnumLookup.GetInt(548612) - 1) {}
                                indexArgs(AppHelpers.EnumLookup.GetInt(548616)) = AppHelpers.EnumLookup.GetInt(548620)
                                If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(itemNode), indexArgs, Nothing)), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current)).Length > AppHelpers.EnumLookup.GetInt(548624) Then
                                    indexArgs = New Object(AppHelpers.EnumLookup.GetInt(548628) - 1) {}
                                    indexArgs(AppHelpers.EnumLookup.GetInt(548632)) = AppHelpers.EnumLookup.GetInt(548636)
                                    currentRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(itemNode), indexArgs, Nothing)), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current))(AppHelpers.EnumLookup.GetInt(548640))
                                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(itemNode.Cells, AppHelpers.EnumLookup.GetInt(548644)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(currentRow, AppHelpers.ManifestDataHolder.GetString2(19943)))))
                                End If
                            Catch ex As Exception
                            End Try

                            ' Every row in the values table that matches the node key and the
                            ' Original setting is added into one cell, which is read back on each
                            ' pass. Example: if the cell reads as 100 and two rows hold 20 and 30,
                            ' it ends at 150. With no matches the cell is left as it was.
                            indexArgs = New Object(AppHelpers.EnumLookup.GetInt(548648) - 1) {}
                            indexArgs(AppHelpers.EnumLookup.GetInt(548652)) = AppHelpers.EnumLookup.GetInt(548656)
                            originalValues = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(itemNode), indexArgs, Nothing)), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original))
                            For originalIndex = AppHelpers.EnumLookup.GetInt(548660) To originalValues.Length - 1 Step AppHelpers.EnumLookup.GetInt(548672)
                                originalValueRow = originalValues(originalIndex)
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(itemNode.Cells, AppHelpers.EnumLookup.GetInt(548664)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(itemNode.Cells, AppHelpers.EnumLookup.GetInt(548668)))) + AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(originalValueRow, AppHelpers.ManifestDataHolder.GetString2(21383))))
                            Next

                            ' Same accumulation for the Current setting into a second cell.
                            ' Neither sum has a handler of its own, so a failure here reaches the
                            ' outer handler and ends the whole call.
                            indexArgs = New Object(AppHelpers.EnumLookup.GetInt(548676) - 1) {}
                            indexArgs(AppHelpers.EnumLookup.GetInt(548680)) = AppHelpers.EnumLookup.GetInt(548684)
                            currentValues = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(itemNode), indexArgs, Nothing)), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current))
                            For currentIndex = AppHelpers.EnumLookup.GetInt(548688) To currentValues.Length - 1 Step AppHelpers.EnumLookup.GetInt(548700)
                                currentValueRow = currentValues(currentIndex)
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(itemNode.Cells, AppHelpers.EnumLookup.GetInt(548692)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(itemNode.Cells, AppHelpers.EnumLookup.GetInt(548696)))) + AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(currentValueRow, AppHelpers.ManifestDataHolder.GetString2(21383))))
                            Next

                            ' _rowCounter advances before the row is built, so the row carries the
                            ' new value. BuildTreeNodes below receives the advanced counter as
                            ' well.
                            _rowCounter += AppHelpers.EnumLookup.GetInt(548704)
                            ' Every position in rowValues comes from EnumLookup. In this branch
                            ' the row records the counter, the key and parent cell, the section
                            ' key, label, tn's cell and another item field. It also records the
                            ' node's key cell, two empty strings, tdesc's label, the formatted
                            ' cell, the item's text field and the parent's cell value.
                            rowValues = New Object(AppHelpers.EnumLookup.GetInt(548708) - 1) {}
                            rowValues(AppHelpers.EnumLookup.GetInt(548712)) = _rowCounter
                            rowValues(AppHelpers.EnumLookup.GetInt(548716)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(itemRow, AppHelpers.ManifestDataHolder.GetString2(26016)))
                            indexArgs = New Object(AppHelpers.EnumLookup.GetInt(548724) - 1) {}
                            indexArgs(AppHelpers.EnumLookup.GetInt(548728)) = AppHelpers.EnumLookup.GetInt(548732)
                            rowValues(AppHelpers.EnumLookup.GetInt(548720)) = AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(itemNode.Parent), indexArgs, Nothing)
                            rowValues(AppHelpers.EnumLookup.GetInt(548736)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(itemRow, AppHelpers.ManifestDataHolder.GetString2(128536)))
                            rowValues(AppHelpers.EnumLookup.GetInt(548740)) = AppHelpers.RowFieldReader.GetColumnValue(itemRow, AppHelpers.ManifestDataHolder.GetString2(21130))
                            rowValues(AppHelpers.EnumLookup.GetInt(548744)) = AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tn.Cells, AppHelpers.EnumLookup.GetInt(548748)))
                            rowValues(AppHelpers.EnumLookup.GetInt(548752)) = AppHelpers.RowFieldReader.GetColumnValue(itemRow, AppHelpers.ManifestDataHolder.GetString2(28060))
                            indexArgs = New Object(AppHelpers.EnumLookup.GetInt(548760) - 1) {}
                            indexArgs(AppHelpers.EnumLookup.GetInt(548764)) = AppHelpers.EnumLookup.GetInt(548768)
                            rowValues(AppHelpers.EnumLookup.GetInt(548756)) = AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(itemNode), indexArgs, Nothing)
                            rowValues(AppHelpers.EnumLookup.GetInt(548772)) = ""
                            rowValues(AppHelpers.EnumLookup.GetInt(548776)) = ""
                            rowValues(AppHelpers.EnumLookup.GetInt(548780)) = AppHelpers.RowFieldReader.GetColumnValue(tdesc, AppHelpers.ManifestDataHolder.GetString2(21130))
                            rowValues(AppHelpers.EnumLookup.GetInt(548784)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(itemNode.Cells, AppHelpers.EnumLookup.GetInt(548788)))))
                            rowValues(AppHelpers.EnumLookup.GetInt(548792)) = AppHelpers.RowFieldReader.GetColumnValue(itemRow, AppHelpers.ManifestDataHolder.GetString2(27604))
                            rowValues(AppHelpers.EnumLookup.GetInt(548796)) = AppHelpers.CellAccessor.GetValue(AppHelpers.CellCollectionAccessor.GetCell(itemNode.Parent.Cells, AppHelpers.EnumLookup.GetInt(548800)))
                            ' The row is added before the recursive call, so this item's row
                            ' precedes anything its children add to dt_taxonomy. AcceptChanges runs
                            ' after every single row rather than once after the loop.
                            AppHelpers.RowAdder.AddRow(AppHelpers.RowCollectionProvider.GetRows(dt_taxonomy), rowValues)
                            AppHelpers.TableChangesAccepter.AcceptChanges(dt_taxonomy)

                            ' BuildTreeNodes expands the item using its integer key, the section
                            ' row's integer field and the advanced _rowCounter. It receives
                            ' tdesc's label, not the item's own label.
                            BuildTreeNodes(itemNode, AppHelpers.IntConverter.ToInteger(AppHelpers.RowFieldReader.GetColumnValue(itemRow, AppHelpers.ManifestDataHolder.GetString2(26016))), tbal, AppHelpers.IntConverter.ToInteger(AppHelpers.RowFieldReader.GetColumnValue(sectionRow, AppHelpers.ManifestDataHolder.GetString2(128536))), _rowCounter, "", AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(tdesc, AppHelpers.ManifestDataHolder.GetString2(21130))))
                            ' Restyled after BuildTreeNodes returns, so the check sees the
                            ' children it added. An item that also passed the three-part test
                            ' above is styled a second time.
                            If itemNode.HasChildren Then
                                AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(itemNode), AppHelpers.NodeStyleColorProvider.CreateDefault())
                            End If
                        Next
                    Next
                    ' As in the first branch, leaving here skips the _isSaving reset and the
                    ' general loop.
                    Exit Sub
                End If

                ' Reached only when the marker matched but neither constant did, and _isSaving
                ' then takes a second looked-up value. When the marker is absent, _isSaving keeps
                ' whatever value it had before the call.
                _isSaving = AppHelpers.EnumLookup.GetInt(548812) <> 0
            End If

            ' General path: one node per child row in dr_tbal. Each row is wrapped in its own Try,
            ' so a failure abandons the rest of that row, keeps any node already added for it, and
            ' moves on to the next row.
            For rowIndex As Integer = AppHelpers.EnumLookup.GetInt(548816) To dr_tbal.Length - 1 Step AppHelpers.EnumLookup.GetInt(549720)
                Dim childRow As DataRow = dr_tbal(rowIndex)
                Try
                    Dim isrembind As Boolean = AppHelpers.BoolConverter2.Either(AppHelpers.BoolConverter.ToObject((AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(21130)))), AppHelpers.ManifestDataHolder.GetString2(334142)) And (If(_isSaving, 1, 0) = AppHelpers.EnumLookup.GetInt(548820))) Or
                                                                                                        ((AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(NatureOfReport), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(107313)), AppHelpers.EnumLookup.GetInt(548824) <> 0) = AppHelpers.EnumLookup.GetInt(548828)) And AppHelpers.ListContainsChecker.Contains(ColumnIndexList, AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(21130)))))),
                                                                               AppHelpers.BoolPairOperator.Both(AppHelpers.ComboSelectedIndexReader.GetSelectedIndex(WebCombo1) = AppHelpers.EnumLookup.GetInt(548832), AppHelpers.ValueEqualityChecker.Matches(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(21130)), AppHelpers.ManifestDataHolder.GetString2(127754), AppHelpers.EnumLookup.GetInt(548836) <> 0)))

                    ' An empty node is added and then fetched back by counting from the end of
                    ' tn.Nodes. Its label is written into a cell afterwards rather than passed to
                    ' Add.
                    tn.Nodes.Add("")
                    Dim childNode As AdvancedDataGridView.TreeGridNode = tn.Nodes(tn.Nodes.Count - AppHelpers.EnumLookup.GetInt(548840))
                    ' str starts as the child's label field. It is what the node shows, what a
                    ' repeated-code report prints, and what the label lookup later filters on.
                    Dim str As String = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(21130)))

                    ' When the child's type field equals the marker text, _currentKey takes the
                    ' child's text field and str keeps only the part after the first separator,
                    ' moved on by a looked-up offset. Example: with the separator at index 4 and
                    ' an offset of 1, str is the text from index 5 on.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(219576))))), AppHelpers.ManifestDataHolder.GetString2(19952), AppHelpers.EnumLookup.GetInt(548844) <> 0) = 0 Then
                        ' _currentKey is a form field, so later children and deeper recursive
                        ' calls keep this value until another marked row replaces it. The label
                        ' filter further down reads it.
                        _currentKey = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(27604)))
                        str = AppHelpers.StringConverter2.AsString(AppHelpers.StringSlicer.Substring(str, AppHelpers.IndexFinder.IndexOf(str, AppHelpers.ManifestDataHolder.GetString2(26361)) + AppHelpers.EnumLookup.GetInt(548848)))
                    End If

                    ' str is written to the display cell here and again inside the Try below. The
                    ' node therefore shows its label even when a later step in that Try fails.
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(548852)), str)
                    ' As in the section branch, the node gets a freshly created list as its Tag
                    ' and a cell holding _rowCounter plus an offset, before the counter advances.
                    AppHelpers.NodeTagSetter.SetTag(childNode, AppHelpers.ListFactory.CreateStyle())
                    AppHelpers.CellSetter.SetCell(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(548856)), _rowCounter + AppHelpers.EnumLookup.GetInt(548860))

                    ' Same key write-back as for section items. A member that changes the argument
                    ' also changes the child row's key field, which the index bookkeeping and
                    ' dt_taxonomy row read later.
                    copyRow = childRow
                    args = New Object(AppHelpers.EnumLookup.GetInt(548864) - 1) {}
                    args(AppHelpers.EnumLookup.GetInt(548868)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(26016))
                    copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(548872) - 1) {}
                    copyBack(AppHelpers.EnumLookup.GetInt(548876)) = AppHelpers.EnumLookup.GetInt(548880) <> 0
                    AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(548884) <> 0)
                    If copyBack(AppHelpers.EnumLookup.GetInt(548888)) Then
                        AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(26016), args(AppHelpers.EnumLookup.GetInt(548892)))
                    End If

                    ' fulldesc is read right after the node is attached and its key cell set. It
                    ' keys the element lookup that follows.
                    Dim fulldesc As String = tgv_Taxonomy.FullPath(childNode, "")

                    ' This Try covers cell filling, FillNodeValue and both index tables. A failure
                    ' anywhere inside it skips to the amount and label block below, so that node
                    ' may have no stored index path and no repeated-code report.
                    Try
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(548896)), str)
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(548900)), AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(27604)))))

                        ' Same element lookup as in the section branch, keyed on fulldesc. Select
                        ' runs once to count the matches and again to take one row.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(218055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(218078), AppHelpers.SessionState.ToStr(fulldesc), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(548904) Then
                            Dim dr_txnll As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(218055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(218078), AppHelpers.SessionState.ToStr(fulldesc), AppHelpers.ManifestDataHolder.GetString2(12688)))(AppHelpers.EnumLookup.GetInt(548908))

                            If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(218176))))), AppHelpers.ManifestDataHolder.GetString2(218199), AppHelpers.EnumLookup.GetInt(548912) <> 0) = 0 Then
                                args = New Object(AppHelpers.EnumLookup.GetInt(548916) - 1) {}
                                args(AppHelpers.EnumLookup.GetInt(548920)) = AppHelpers.ManifestDataHolder.GetString2(218210)
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(548924) <> 0)
                            ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(218176))))), AppHelpers.ManifestDataHolder.GetString2(218215), AppHelpers.EnumLookup.GetInt(548928) <> 0) = 0 Then
                                args = New Object(AppHelpers.EnumLookup.GetInt(548932) - 1) {}
                                args(AppHelpers.EnumLookup.GetInt(548936)) = AppHelpers.ManifestDataHolder.GetString2(218228)
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(548940) <> 0)
                            Else
                                copyRow = childRow
                                args = New Object(AppHelpers.EnumLookup.GetInt(548944) - 1) {}
                                args(AppHelpers.EnumLookup.GetInt(548948)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(548952) - 1) {}
                                copyBack(AppHelpers.EnumLookup.GetInt(548956)) = AppHelpers.EnumLookup.GetInt(548960) <> 0
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(548964) <> 0)
                                If copyBack(AppHelpers.EnumLookup.GetInt(548968)) Then
                                    AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176), args(AppHelpers.EnumLookup.GetInt(548972)))
                                End If
                            End If

                            args = New Object(AppHelpers.EnumLookup.GetInt(548976) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(548980)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(dr_txnll, AppHelpers.ManifestDataHolder.GetString2(19812))))
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(548984) <> 0)

                            args = New Object(AppHelpers.EnumLookup.GetInt(548988) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(548992)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(dr_txnll, AppHelpers.ManifestDataHolder.GetString2(21098))))
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(548996) <> 0)

                            args = New Object(AppHelpers.EnumLookup.GetInt(549000) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(549004)) = fulldesc
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(549008) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(549012)) = AppHelpers.EnumLookup.GetInt(549016) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(549020) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(549024)) Then
                                fulldesc = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(args(AppHelpers.EnumLookup.GetInt(549028)), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If

                            ' Unlike the section branch, these child fields are cleaned and passed
                            ' without write-back, so the child row's fields stay as they were.
                            args = New Object(AppHelpers.EnumLookup.GetInt(549032) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(549036)) = AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(128439)))
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(549040) <> 0)

                            args = New Object(AppHelpers.EnumLookup.GetInt(549044) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(549048)) = AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(219702)))
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(549052) <> 0)

                            args = New Object(AppHelpers.EnumLookup.GetInt(549056) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(549060)) = AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(218176)))
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(549064) <> 0)

                            ' Here the element row's numeric field is passed through the same
                            ' member as the other element values. The section branch passes it
                            ' through the other member.
                            args = New Object(AppHelpers.EnumLookup.GetInt(549068) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(549072)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(dr_txnll, AppHelpers.ManifestDataHolder.GetString2(148082))))
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(549076) <> 0)

                            ' A non-empty element text field is preferred. Otherwise the same five
                            ' substrings are stripped from another cell's text.
                            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(dr_txnll, AppHelpers.ManifestDataHolder.GetString2(27604)))), "", AppHelpers.EnumLookup.GetInt(549080) <> 0) <> 0 Then
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(549084)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(dr_txnll, AppHelpers.ManifestDataHolder.GetString2(27604)))))
                            Else
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(549088)), AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(549092))))), AppHelpers.ManifestDataHolder.GetString2(218113), ""), AppHelpers.ManifestDataHolder.GetString2(75870), ""), AppHelpers.ManifestDataHolder.GetString2(218134), ""), AppHelpers.ManifestDataHolder.GetString2(218159), ""), AppHelpers.ManifestDataHolder.GetString2(218000), ""))
                            End If

                        Else

                            ' No element row: same three-way choice and looked-up constants as the
                            ' section branch's Else, this time with write-back into the child row.
                            If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(218176))))), AppHelpers.ManifestDataHolder.GetString2(218199), AppHelpers.EnumLookup.GetInt(549096) <> 0) = 0 Then
                                args = New Object(AppHelpers.EnumLookup.GetInt(549100) - 1) {}
                                args(AppHelpers.EnumLookup.GetInt(549104)) = AppHelpers.ManifestDataHolder.GetString2(218210)
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(549108) <> 0)
                            ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(218176))))), AppHelpers.ManifestDataHolder.GetString2(218215), AppHelpers.EnumLookup.GetInt(549112) <> 0) = 0 Then
                                args = New Object(AppHelpers.EnumLookup.GetInt(549116) - 1) {}
                                args(AppHelpers.EnumLookup.GetInt(549120)) = AppHelpers.ManifestDataHolder.GetString2(218228)
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(549124) <> 0)
                            Else
                                copyRow = childRow
                                args = New Object(AppHelpers.EnumLookup.GetInt(549128) - 1) {}
                                args(AppHelpers.EnumLookup.GetInt(549132)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(549136) - 1) {}
                                copyBack(AppHelpers.EnumLookup.GetInt(549140)) = AppHelpers.EnumLookup.GetInt(549144) <> 0
                                AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(549148) <> 0)
                                If copyBack(AppHelpers.EnumLookup.GetInt(549152)) Then
                                    AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176), args(AppHelpers.EnumLookup.GetInt(549156)))
                                End If
                            End If

                            args = New Object(AppHelpers.EnumLookup.GetInt(549160) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(549164)) = AppHelpers.EnumLookup.GetInt(549168)
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(549172) <> 0)

                            args = New Object(AppHelpers.EnumLookup.GetInt(549176) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(549180)) = AppHelpers.EnumLookup.GetInt(549184)
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(549188) <> 0)

                            args = New Object(AppHelpers.EnumLookup.GetInt(549192) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(549196)) = fulldesc
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(549200) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(549204)) = AppHelpers.EnumLookup.GetInt(549208) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(549212) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(549216)) Then
                                fulldesc = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(args(AppHelpers.EnumLookup.GetInt(549220)), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If

                            copyRow = childRow
                            args = New Object(AppHelpers.EnumLookup.GetInt(549224) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(549228)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(128439))
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(549232) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(549236)) = AppHelpers.EnumLookup.GetInt(549240) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(549244) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(549248)) Then
                                AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(128439), args(AppHelpers.EnumLookup.GetInt(549252)))
                            End If

                            copyRow = childRow
                            args = New Object(AppHelpers.EnumLookup.GetInt(549256) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(549260)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(219702))
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(549264) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(549268)) = AppHelpers.EnumLookup.GetInt(549272) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(549276) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(549280)) Then
                                AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(219702), args(AppHelpers.EnumLookup.GetInt(549284)))
                            End If

                            copyRow = childRow
                            args = New Object(AppHelpers.EnumLookup.GetInt(549288) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(549292)) = AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(549296) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(549300)) = AppHelpers.EnumLookup.GetInt(549304) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(549308) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(549312)) Then
                                AppHelpers.RowValueWriter.SetRowValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(218176), args(AppHelpers.EnumLookup.GetInt(549316)))
                            End If

                            args = New Object(AppHelpers.EnumLookup.GetInt(549320) - 1) {}
                            args(AppHelpers.EnumLookup.GetInt(549324)) = AppHelpers.EnumLookup.GetInt(549328)
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(childNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(549332) <> 0)

                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(549336)), AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(549340))))), AppHelpers.ManifestDataHolder.GetString2(218113), ""), AppHelpers.ManifestDataHolder.GetString2(75870), ""), AppHelpers.ManifestDataHolder.GetString2(218134), ""), AppHelpers.ManifestDataHolder.GetString2(218159), ""), AppHelpers.ManifestDataHolder.GetString2(218000), ""))
                        End If

                        ' FillNodeValue runs after all cells are filled and before the index
                        ' bookkeeping, just as for section items.
                        FillNodeValue(childNode)

                        Dim isChildFlagged As Boolean = AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(549344))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(368631)))

                        indexArgs = New Object(AppHelpers.EnumLookup.GetInt(549348) - 1) {}
                        indexArgs(AppHelpers.EnumLookup.GetInt(549352)) = AppHelpers.EnumLookup.GetInt(549356)
                        ' First stored index path wins for each late-read cell key, as in the
                        ' section branch.
                        If AppHelpers.HashLookup.GetValue(NodeIndexPaths, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(childNode), indexArgs, Nothing))) Is Nothing Then
                            indexArgs = New Object(AppHelpers.EnumLookup.GetInt(549360) - 1) {}
                            indexArgs(AppHelpers.EnumLookup.GetInt(549364)) = AppHelpers.EnumLookup.GetInt(549368)
                            AppHelpers.HashAdder.AddEntry(NodeIndexPaths, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(childNode), indexArgs, Nothing)), tgv_Taxonomy.FullIndexPath(childNode))
                        End If

                        ' A repeated child key is reported with str, the possibly trimmed label,
                        ' where the section branch prints the raw label field. The first stored
                        ' path is still kept.
                        If AppHelpers.HashLookup.GetValue(CodeIndexPaths, AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                            AppHelpers.HashAdder.AddEntry(CodeIndexPaths, AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(childNode))
                        Else
                            AppHelpers.TextAppender.Append(OutputBuilder, AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(26016)), AppHelpers.ManifestDataHolder.GetString2(43338)), str), AppHelpers.ManifestDataHolder.GetString2(43338)), AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Parent.Cells, AppHelpers.EnumLookup.GetInt(549372)))), AppHelpers.ManifestDataHolder.GetString2(58765)))
                        End If
                    Catch ex As Exception
                    End Try

                    ' This second Try isolates the label and amount steps. A failure in it skips
                    ' only its own remaining steps, and the dt_taxonomy row and recursion still
                    ' run for this child.
                    Try
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(549376)), "")
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(549380)), "")
                        Dim labelRow As DataRow
                        ' Only when the label cell is still empty after the steps above is a label
                        ' looked up. A filter of str, _currentKey and the Original setting is
                        ' joined from six parts and run against the values table.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(549384)))), "", AppHelpers.EnumLookup.GetInt(549388) <> 0) = 0 Then
                            labelParts = New String(AppHelpers.EnumLookup.GetInt(549392) - 1) {}
                            labelParts(AppHelpers.EnumLookup.GetInt(549396)) = AppHelpers.ManifestDataHolder.GetString2(12716)
                            labelParts(AppHelpers.EnumLookup.GetInt(549400)) = AppHelpers.SessionState.ToStr(str)
                            labelParts(AppHelpers.EnumLookup.GetInt(549404)) = AppHelpers.ManifestDataHolder.GetString2(360075)
                            labelParts(AppHelpers.EnumLookup.GetInt(549408)) = AppHelpers.SessionState.ToStr(_currentKey)
                            labelParts(AppHelpers.EnumLookup.GetInt(549412)) = AppHelpers.ManifestDataHolder.GetString2(21329)
                            labelParts(AppHelpers.EnumLookup.GetInt(549416)) = AppHelpers.AppSettings.Original
                            ' The count of matches must equal a looked-up value before the first
                            ' match's label field is read. Any other count writes str instead. The
                            ' Select runs twice, once to count and once to take the row.
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.ArrayJoiner.JoinValues(labelParts)).Length = AppHelpers.EnumLookup.GetInt(549420) Then
                                labelParts = New String(AppHelpers.EnumLookup.GetInt(549424) - 1) {}
                                labelParts(AppHelpers.EnumLookup.GetInt(549428)) = AppHelpers.ManifestDataHolder.GetString2(12716)
                                labelParts(AppHelpers.EnumLookup.GetInt(549432)) = AppHelpers.SessionState.ToStr(str)
                                labelParts(AppHelpers.EnumLookup.GetInt(549436)) = AppHelpers.ManifestDataHolder.GetString2(360075)
                                labelParts(AppHelpers.EnumLookup.GetInt(549440)) = AppHelpers.SessionState.ToStr(_currentKey)
                                labelParts(AppHelpers.EnumLookup.GetInt(549444)) = AppHelpers.ManifestDataHolder.GetString2(21329)
                                labelParts(AppHelpers.EnumLookup.GetInt(549448)) = AppHelpers.AppSettings.Original
                                labelRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.ArrayJoiner.JoinValues(labelParts))(AppHelpers.EnumLookup.GetInt(549452))
                                ' A non-empty label field from the matched row wins. An empty one
                                ' falls back to str, so both outcomes of this test write the cell.
                                If AppHelpers.StringComparer.CompareString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(labelRow, AppHelpers.ManifestDataHolder.GetString2(218258))), "", AppHelpers.EnumLookup.GetInt(549456) <> 0) <> 0 Then
                                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(549460)), AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(labelRow, AppHelpers.ManifestDataHolder.GetString2(218258))))
                                Else
                                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(549464)), str)
                                End If
                            Else
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(549468)), str)
                            End If
                        End If

                        ' Same three-part And test as for section items. When it holds, the node
                        ' gets both amounts and the default node style. Otherwise no amounts are
                        ' looked up, and the node gets the fore colour from ForeColorProvider.
                        If (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(79519))))), AppHelpers.ManifestDataHolder.GetString2(129509)), 1, 0) = AppHelpers.EnumLookup.GetInt(549472)) And
                           (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(79519))))), AppHelpers.ManifestDataHolder.GetString2(158472)), 1, 0) = AppHelpers.EnumLookup.GetInt(549476)) And
                           (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(79519))))), AppHelpers.ManifestDataHolder.GetString2(158501)), 1, 0) = AppHelpers.EnumLookup.GetInt(549480)) Then
                            ' Blanked before the lookup so a missing row or a swallowed failure
                            ' leaves the cell empty. The Current lookup below repeats this for its
                            ' own cell.
                            Try
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(549484)), "")
                                indexArgs = New Object(AppHelpers.EnumLookup.GetInt(549488) - 1) {}
                                indexArgs(AppHelpers.EnumLookup.GetInt(549492)) = AppHelpers.EnumLookup.GetInt(549496)
                                If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(childNode), indexArgs, Nothing)), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original)).Length > AppHelpers.EnumLookup.GetInt(549500) Then
                                    indexArgs = New Object(AppHelpers.EnumLookup.GetInt(549504) - 1) {}
                                    indexArgs(AppHelpers.EnumLookup.GetInt(549508)) = AppHelpers.EnumLookup.GetInt(549512)
                                    Dim originalAmountRow As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(childNode), indexArgs, Nothing)), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original))(AppHelpers.EnumLookup.GetInt(549516))
                                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(549520)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(originalAmountRow, AppHelpers.ManifestDataHolder.GetString2(19943)))))
                                End If
                            Catch ex As Exception
                            End Try

                            Try
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(549524)), "")
                                indexArgs = New Object(AppHelpers.EnumLookup.GetInt(549528) - 1) {}
                                indexArgs(AppHelpers.EnumLookup.GetInt(549532)) = AppHelpers.EnumLookup.GetInt(549536)
                                If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(childNode), indexArgs, Nothing)), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current)).Length > AppHelpers.EnumLookup.GetInt(549540) Then
                                    indexArgs = New Object(AppHelpers.EnumLookup.GetInt(549544) - 1) {}
                                    indexArgs(AppHelpers.EnumLookup.GetInt(549548)) = AppHelpers.EnumLookup.GetInt(549552)
                                    Dim currentAmountRow As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(childNode), indexArgs, Nothing)), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current))(AppHelpers.EnumLookup.GetInt(549556))
                                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(549560)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(currentAmountRow, AppHelpers.ManifestDataHolder.GetString2(19943)))))
                                End If
                            Catch ex As Exception
                            End Try

                            AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(childNode), AppHelpers.NodeStyleColorProvider.CreateDefault())
                        Else
                            AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(childNode), AppHelpers.ForeColorProvider.GetForeColor())
                        End If

                        ' The Original and Current values are summed into two cells exactly as for
                        ' section items. Here they sit inside this row's second Try, so a failure
                        ' skips only the remaining sums.
                        indexArgs = New Object(AppHelpers.EnumLookup.GetInt(549564) - 1) {}
                        indexArgs(AppHelpers.EnumLookup.GetInt(549568)) = AppHelpers.EnumLookup.GetInt(549572)
                        Dim childOriginalValues() As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(childNode), indexArgs, Nothing)), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original))
                        Dim childOriginalIndex As Integer
                        Dim childOriginalRow As DataRow
                        For childOriginalIndex = AppHelpers.EnumLookup.GetInt(549576) To childOriginalValues.Length - 1 Step AppHelpers.EnumLookup.GetInt(549588)
                            childOriginalRow = childOriginalValues(childOriginalIndex)
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(549580)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(549584)))) + AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(childOriginalRow, AppHelpers.ManifestDataHolder.GetString2(21383))))
                        Next

                        indexArgs = New Object(AppHelpers.EnumLookup.GetInt(549592) - 1) {}
                        indexArgs(AppHelpers.EnumLookup.GetInt(549596)) = AppHelpers.EnumLookup.GetInt(549600)
                        Dim childCurrentValues() As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(childNode), indexArgs, Nothing)), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current))
                        For childCurrentIndex As Integer = AppHelpers.EnumLookup.GetInt(549604) To childCurrentValues.Length - 1 Step AppHelpers.EnumLookup.GetInt(549616)
                            Dim childCurrentRow As DataRow = childCurrentValues(childCurrentIndex)
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(549608)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Cells, AppHelpers.EnumLookup.GetInt(549612)))) + AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(childCurrentRow, AppHelpers.ManifestDataHolder.GetString2(21383))))
                        Next
                    Catch ex As Exception
                    End Try

                    ' _rowCounter advances once per child row, even when the cell steps above
                    ' failed, because this code sits outside the inner handlers.
                    _rowCounter += AppHelpers.EnumLookup.GetInt(549620)
                    ' Compared with the section branch, the tail of this row holds three empty
                    ' strings and a looked-up constant. The section branch stores tdesc's label
                    ' and the formatted cell there. The other positions are filled from the same
                    ' kinds of values.
                    rowValues = New Object(AppHelpers.EnumLookup.GetInt(549624) - 1) {}
                    rowValues(AppHelpers.EnumLookup.GetInt(549628)) = _rowCounter
                    rowValues(AppHelpers.EnumLookup.GetInt(549632)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(26016)))
                    indexArgs = New Object(AppHelpers.EnumLookup.GetInt(549640) - 1) {}
                    indexArgs(AppHelpers.EnumLookup.GetInt(549644)) = AppHelpers.EnumLookup.GetInt(549648)
                    rowValues(AppHelpers.EnumLookup.GetInt(549636)) = AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(childNode.Parent), indexArgs, Nothing)
                    rowValues(AppHelpers.EnumLookup.GetInt(549652)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(128536)))
                    rowValues(AppHelpers.EnumLookup.GetInt(549656)) = AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(21130))
                    rowValues(AppHelpers.EnumLookup.GetInt(549660)) = AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tn.Cells, AppHelpers.EnumLookup.GetInt(549664)))
                    rowValues(AppHelpers.EnumLookup.GetInt(549668)) = AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(28060))
                    indexArgs = New Object(AppHelpers.EnumLookup.GetInt(549676) - 1) {}
                    indexArgs(AppHelpers.EnumLookup.GetInt(549680)) = AppHelpers.EnumLookup.GetInt(549684)
                    rowValues(AppHelpers.EnumLookup.GetInt(549672)) = AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(childNode), indexArgs, Nothing)
                    rowValues(AppHelpers.EnumLookup.GetInt(549688)) = ""
                    rowValues(AppHelpers.EnumLookup.GetInt(549692)) = ""
                    rowValues(AppHelpers.EnumLookup.GetInt(549696)) = ""
                    rowValues(AppHelpers.EnumLookup.GetInt(549700)) = AppHelpers.EnumLookup.GetInt(549704)
                    rowValues(AppHelpers.EnumLookup.GetInt(549708)) = AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(27604))
                    rowValues(AppHelpers.EnumLookup.GetInt(549712)) = AppHelpers.CellAccessor.GetValue(AppHelpers.CellCollectionAccessor.GetCell(childNode.Parent.Cells, AppHelpers.EnumLookup.GetInt(549716)))
                    AppHelpers.RowAdder.AddRow(AppHelpers.RowCollectionProvider.GetRows(dt_taxonomy), rowValues)
                    AppHelpers.TableChangesAccepter.AcceptChanges(dt_taxonomy)

                    ' The recursion passes the child row as the new tdesc, leaves parentrowid at
                    ' its default, and passes the advanced _rowCounter as calbalance. Deeper
                    ' levels therefore select their children on the key field alone and continue
                    ' the same numbering.
                    AddTaxonomyNodes2(childRow, childNode, tbal, "", _rowCounter)
                    ' Restyled after the recursion returns, so only a child that actually received
                    ' nodes of its own is marked.
                    If childNode.HasChildren Then
                        AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(childNode), AppHelpers.NodeStyleColorProvider.CreateDefault())
                    End If
                Catch ex As Exception
                End Try
            Next

        Catch ex As Exception
        End Try
    End Sub

End Class
