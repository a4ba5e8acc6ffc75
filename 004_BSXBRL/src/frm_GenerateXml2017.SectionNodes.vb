' Builds a tree of TreeGridNode objects from a DataTable by recursion. BuildTreeNodes selects the
' rows that match a filter built from p_intRow and adds one child node under p_gridNode for each
' of them. It fills that node's cells through late-bound member calls and through lookups in
' tables of AppSettings.ExportData, then calls itself on the new node with that row's own code.
' Each node added also appends a row to dt_taxonomy and advances the form-level _rowCounter, whose
' new value is passed down as the next level. NodeIndexPaths and CodeIndexPaths keep the first
' index path seen for each key, while repeated codes are written to OutputBuilder. Exceptions are
' caught and dropped, both per row and for the whole call.
Imports App

Partial Public Class frm_GenerateXml2017
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the children of p_gridNode and, through the recursive call near the end of the row
    ''' loop, all of their descendants. p_intRow picks the rows placed under this node, and
    ''' p_section is used in the filter for the branch that recurses on values collected from
    ''' p_table. p_intLevel receives _rowCounter from the parent call. The two line-item strings are
    ''' passed down unchanged and are copied into every dt_taxonomy row written. Depth depends only
    ''' on the data: recursion goes on for as long as a node's code matches rows under the p_intRow
    ''' filter.
    ''' </summary>
    Private Sub BuildTreeNodes(ByVal p_gridNode As AdvancedDataGridView.TreeGridNode, ByVal p_intRow As Integer, ByVal p_table As DataTable, ByVal p_section As Integer, Optional ByVal p_intLevel As Integer = 0, Optional ByVal p_lineItem_Code As String = "", Optional ByVal p_lineItem_linkrole As String = "")
        ' Scratch arrays reused for every late-bound call that can write an argument back. Each is
        ' allocated again right before its call, so no flag or value carries over from one call to
        ' the next.
        Dim callArgs As Object()
        Dim copyBack As Boolean()
        ' Any exception not caught by the inner Try blocks ends this call without notice. Nodes
        ' already added stay in the grid, and the caller goes on with its own next row.
        Try
            ' This count uses the same filter that the row loop below iterates over. When the
            ' count is at or below the fixed threshold, control goes to the Else branch, which
            ' repeats only the collection and recursion step and adds no node.
            If RowSelector2.Select(p_table, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26021), IndexFormatter.ToText(p_intRow))).Length > ManifestKeyHolder.GetInt(549724) Then
                ' The cell value of p_gridNode is converted to Double, rounded and cast to Integer
                ' before it is passed to RowExists. The collection and recursion below run only
                ' when RowExists returns False for that number.
                If Not RowExists(CInt(IntegerConverter.Round(DoubleConverter.ToDouble(LateIndexReader.InvokeGet(NodeAccessor.GetCells(p_gridNode), New Object() {ManifestKeyHolder.GetInt(549736)}, Nothing))))) Then
                    ' Rows are taken in the order given by the fixed sort string, so the recursive
                    ' calls below follow that order.
                    For Each row As DataRow In RowSelector.SelectRows(p_table, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(368745), IndexFormatter.ToText(p_section), ManifestDataHolder.GetString2(368760)), ManifestDataHolder.GetString2(128608))
                        ' A new list is created for each outer row. The For Each further down
                        ' evaluates _errorList once, so when a recursive call replaces this field,
                        ' the list already being iterated is not affected.
                        _errorList = ListFactory.CreateStyle()
                        ' The filter joins a fixed prefix to the outer row's code column, and each
                        ' matching row contributes its own code column value to the list.
                        For Each childRow As DataRow In RowSelector.SelectRows(p_table, StringConverter.ToText(StringJoiner2.Join(ManifestDataHolder.GetString2(26326), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
                            ListIndexer.Add(_errorList, RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016)))
                        Next
                        For Each item As Object In _errorList
                            Dim childRoleOrder As Integer = IntConverter.ToInteger(item)
                            ' Recurses on the same p_gridNode for each collected value. The new
                            ' rows therefore attach to this node rather than to a new child. The
                            ' section argument comes from a cell of p_gridNode, and the line-item
                            ' code argument comes from another of its cells.
                            BuildTreeNodes(p_gridNode, childRoleOrder, p_table, SessionState.Clean(LateIndexReader.InvokeGet(NodeAccessor.GetCells(p_gridNode), New Object() {ManifestKeyHolder.GetInt(549760)}, Nothing)), ManifestKeyHolder.GetInt(549764), p_intLevel, StringConverter.ToText(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(p_gridNode.Cells, ManifestKeyHolder.GetInt(549768)))), p_lineItem_linkrole)
                        Next
                        ' The style is applied only after the recursion, and only when the node
                        ' ended up with children.
                        If p_gridNode.HasChildren Then
                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(p_gridNode), NodeStyleColorProvider.CreateDefault())
                        End If
                    Next
                End If

                ' The same Select as the threshold check is run again, here to iterate the rows.
                ' Each matching row becomes one new child of p_gridNode.
                For Each sectionRow As DataRow In RowSelector2.Select(p_table, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(26021), IndexFormatter.ToText(p_intRow)))
                    ' A failure on one row is swallowed and the loop moves on to the next row. A
                    ' node already added for that row stays in the grid, even if later steps such
                    ' as the dt_taxonomy row or the recursion did not run.
                    Try
                        ' The new node is created with a single cell value taken from the row.
                        p_gridNode.Nodes.Add(New Object() {RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(21130))})
                        ' The node just added is fetched back by indexing Nodes from its count
                        ' minus a fixed offset, so that every later step works on that node.
                        Dim trNode2 As AdvancedDataGridView.TreeGridNode = p_gridNode.Nodes(p_gridNode.Nodes.Count - ManifestKeyHolder.GetInt(549788))
                        NodeTagSetter.SetTag(trNode2, ListFactory.CreateStyle())
                        ' This cell receives _rowCounter plus a fixed offset before the counter is
                        ' advanced further down. For example, if _rowCounter is 7 here, the cell
                        ' gets 7 plus the offset, while the dt_taxonomy row written later gets the
                        ' advanced value.
                        CellSetter.Assign(CellCollectionAccessor.GetCell(trNode2.Cells, ManifestKeyHolder.GetInt(549792)), _rowCounter + ManifestKeyHolder.GetInt(549796))

                        ' The row's code column is passed to a named member of the node's cells.
                        ' If the copy-back flag reports that the call changed the argument, the
                        ' changed value is written back into the same column of sectionRow.
                        callArgs = New Object() {RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(26016))}
                        copyBack = New Boolean() {ManifestKeyHolder.GetInt(549816) <> 0}
                        MemberInvoker.CallMember(NodeAccessor.GetCells(trNode2), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(549820) <> 0)
                        If copyBack(ManifestKeyHolder.GetInt(549824)) Then
                            RowValueWriter.SetRowValue(sectionRow, ManifestDataHolder.GetString2(26016), callArgs(ManifestKeyHolder.GetInt(549828)))
                        End If

                        ' The node's full path in tgv_Taxonomy is the key used to find the
                        ' matching row in an ExportData table.
                        Dim fullPath As String = tgv_Taxonomy.FullPath(trNode2, "")
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(trNode2.Cells, ManifestKeyHolder.GetInt(549832)), TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(27604))))))

                        ' When a row matches this path, the cells are filled from that config row.
                        ' Otherwise the Else branch fills them with fixed values.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(fullPath), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(549836) Then
                            ' The Select runs again to fetch the row, so its filter must stay
                            ' identical to the one in the count check. Otherwise the index could
                            ' miss.
                            Dim configRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(fullPath), ManifestDataHolder.GetString2(12688)))(ManifestKeyHolder.GetInt(549840))

                            ' The normalized value of one row column chooses between three cases.
                            ' The first two known values each pass a fixed replacement string, and
                            ' any other value is passed through as it is, with copy-back.
                            If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(549844) <> 0) = 0 Then
                                MemberInvoker.CallMember(NodeAccessor.GetCells(trNode2), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestDataHolder.GetString2(218210)}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(549856) <> 0)
                            ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(549860) <> 0) = 0 Then
                                MemberInvoker.CallMember(NodeAccessor.GetCells(trNode2), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestDataHolder.GetString2(218228)}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(549872) <> 0)
                            Else
                                callArgs = New Object() {RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(218176))}
                                copyBack = New Boolean() {ManifestKeyHolder.GetInt(549892) <> 0}
                                MemberInvoker.CallMember(NodeAccessor.GetCells(trNode2), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(549896) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(549900)) Then
                                    RowValueWriter.SetRowValue(sectionRow, ManifestDataHolder.GetString2(218176), callArgs(ManifestKeyHolder.GetInt(549904)))
                                End If
                            End If

                            ' The two config columns are formatted by NumberConverter.Format
                            ' before they are passed. The Else branch passes fixed key values in
                            ' these places instead.
                            MemberInvoker.CallMember(NodeAccessor.GetCells(trNode2), Nothing, ManifestDataHolder.GetString2(218048), New Object() {NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(configRow, ManifestDataHolder.GetString2(19812))))}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(549916) <> 0)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(trNode2), Nothing, ManifestDataHolder.GetString2(218048), New Object() {NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(configRow, ManifestDataHolder.GetString2(21098))))}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(549928) <> 0)

                            ' fullPath is passed with a copy-back flag, so the call may replace
                            ' the local path string.
                            callArgs = New Object() {fullPath}
                            copyBack = New Boolean() {ManifestKeyHolder.GetInt(549948) <> 0}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(trNode2), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(549952) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(549956)) Then
                                fullPath = CStr(callArgs(ManifestKeyHolder.GetInt(549960)))
                            End If

                            ' The next three calls pass row columns with copy-back. Any change the
                            ' call makes to an argument is written back into sectionRow under the
                            ' same column.
                            callArgs = New Object() {RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(128439))}
                            copyBack = New Boolean() {ManifestKeyHolder.GetInt(549980) <> 0}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(trNode2), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(549984) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(549988)) Then
                                RowValueWriter.SetRowValue(sectionRow, ManifestDataHolder.GetString2(128439), callArgs(ManifestKeyHolder.GetInt(549992)))
                            End If

                            callArgs = New Object() {RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(219702))}
                            copyBack = New Boolean() {ManifestKeyHolder.GetInt(550012) <> 0}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(trNode2), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(550016) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(550020)) Then
                                RowValueWriter.SetRowValue(sectionRow, ManifestDataHolder.GetString2(219702), callArgs(ManifestKeyHolder.GetInt(550024)))
                            End If

                            callArgs = New Object() {RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(218176))}
                            copyBack = New Boolean() {ManifestKeyHolder.GetInt(550044) <> 0}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(trNode2), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(550048) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(550052)) Then
                                RowValueWriter.SetRowValue(sectionRow, ManifestDataHolder.GetString2(218176), callArgs(ManifestKeyHolder.GetInt(550056)))
                            End If

                            ' One more formatted value from the config row is passed to the other
                            ' named member.
                            MemberInvoker.CallMember(NodeAccessor.GetCells(trNode2), Nothing, ManifestDataHolder.GetString2(32923), New Object() {NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(configRow, ManifestDataHolder.GetString2(148082))))}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(550068) <> 0)

                            ' A non-empty text in the config row wins. When it is empty, the cell
                            ' is instead derived from another cell of the node with five fixed
                            ' substrings removed.
                            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(configRow, ManifestDataHolder.GetString2(27604)))), "", ManifestKeyHolder.GetInt(550072) <> 0) <> 0 Then
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(trNode2.Cells, ManifestKeyHolder.GetInt(550076)), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(configRow, ManifestDataHolder.GetString2(27604)))))
                            Else
                                ' The Replace calls run from the innermost outward, each deleting
                                ' every occurrence of one fixed substring. Their order only
                                ' matters if one substring could appear after another has been
                                ' removed.
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(trNode2.Cells, ManifestKeyHolder.GetInt(550080)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(trNode2.Cells, ManifestKeyHolder.GetInt(550084))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                            End If
                        Else
                            ' Same three-way choice as in the branch with a config row, because
                            ' this column is set the same way whether or not the path was found.
                            If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(550088) <> 0) = 0 Then
                                MemberInvoker.CallMember(NodeAccessor.GetCells(trNode2), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestDataHolder.GetString2(218210)}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(550100) <> 0)
                            ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(550104) <> 0) = 0 Then
                                MemberInvoker.CallMember(NodeAccessor.GetCells(trNode2), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestDataHolder.GetString2(218228)}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(550116) <> 0)
                            Else
                                callArgs = New Object() {RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(218176))}
                                copyBack = New Boolean() {ManifestKeyHolder.GetInt(550136) <> 0}
                                MemberInvoker.CallMember(NodeAccessor.GetCells(trNode2), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(550140) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(550144)) Then
                                    RowValueWriter.SetRowValue(sectionRow, ManifestDataHolder.GetString2(218176), callArgs(ManifestKeyHolder.GetInt(550148)))
                                End If
                            End If

                            ' With no config row, the two numeric calls receive fixed key values
                            ' in place of formatted config columns.
                            MemberInvoker.CallMember(NodeAccessor.GetCells(trNode2), Nothing, ManifestDataHolder.GetString2(218048), New Object() {ManifestKeyHolder.GetInt(550160)}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(550164) <> 0)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(trNode2), Nothing, ManifestDataHolder.GetString2(218048), New Object() {ManifestKeyHolder.GetInt(550176)}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(550180) <> 0)

                            callArgs = New Object() {fullPath}
                            copyBack = New Boolean() {ManifestKeyHolder.GetInt(550200) <> 0}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(trNode2), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(550204) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(550208)) Then
                                fullPath = CStr(callArgs(ManifestKeyHolder.GetInt(550212)))
                            End If

                            callArgs = New Object() {RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(128439))}
                            copyBack = New Boolean() {ManifestKeyHolder.GetInt(550232) <> 0}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(trNode2), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(550236) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(550240)) Then
                                RowValueWriter.SetRowValue(sectionRow, ManifestDataHolder.GetString2(128439), callArgs(ManifestKeyHolder.GetInt(550244)))
                            End If

                            callArgs = New Object() {RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(219702))}
                            copyBack = New Boolean() {ManifestKeyHolder.GetInt(550264) <> 0}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(trNode2), Nothing, ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(550268) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(550272)) Then
                                RowValueWriter.SetRowValue(sectionRow, ManifestDataHolder.GetString2(219702), callArgs(ManifestKeyHolder.GetInt(550276)))
                            End If

                            callArgs = New Object() {RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(218176))}
                            copyBack = New Boolean() {ManifestKeyHolder.GetInt(550296) <> 0}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(trNode2), Nothing, ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(550300) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(550304)) Then
                                RowValueWriter.SetRowValue(sectionRow, ManifestDataHolder.GetString2(218176), callArgs(ManifestKeyHolder.GetInt(550308)))
                            End If

                            ' In this branch the cell is always derived by stripping the same five
                            ' substrings, because there is no config text to prefer.
                            MemberInvoker.CallMember(NodeAccessor.GetCells(trNode2), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestKeyHolder.GetInt(550320)}, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(550324) <> 0)
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(trNode2.Cells, ManifestKeyHolder.GetInt(550328)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(trNode2.Cells, ManifestKeyHolder.GetInt(550332))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                        End If

                        ' Runs after every cell write above, so it sees the node's finished cells,
                        ' and it runs before the styling and indexing steps below.
                        FillNodeValue(trNode2)

                        ' Each Contains result is turned into 1 or 0 and compared with a fixed
                        ' key, so each test can require the substring to be either present or
                        ' absent. Because the And operator does not short-circuit, all three tests
                        ' are evaluated every time.
                        If (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(550336)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(550340)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(158501)), 1, 0) = ManifestKeyHolder.GetInt(550344)) Then
                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(trNode2), NodeStyleColorProvider.CreateDefault())
                        End If

                        Dim isMatch As Boolean = StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(trNode2.Cells, ManifestKeyHolder.GetInt(550348))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(368631)))

                        'storing line item info for detail role
                        If HashLookup.GetValue(NodeIndexPaths, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(trNode2), New Object() {ManifestKeyHolder.GetInt(550360)}, Nothing))) Is Nothing Then
                            ' Only the first node seen for each key stores its index path. Later
                            ' nodes with the same key leave the existing entry in place.
                            HashAdder.AddEntry(NodeIndexPaths, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(trNode2), New Object() {ManifestKeyHolder.GetInt(550372)}, Nothing)), tgv_Taxonomy.FullIndexPath(trNode2))
                        End If

                        'storing section name for detail role, to store line items again
                        If HashLookup.GetValue(CodeIndexPaths, KeyConverter.ToKey(RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                            ' The first node seen for each code keeps its index path. A repeated
                            ' code adds a line to OutputBuilder made of the code, the row's name
                            ' column and a cell of the parent node, with fixed separators and a
                            ' fixed ending.
                            HashAdder.AddEntry(CodeIndexPaths, KeyConverter.ToKey(RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(trNode2))
                        Else
                            TextAppender.Append(OutputBuilder, StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(26016)), ManifestDataHolder.GetString2(43338)), RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(21130))), ManifestDataHolder.GetString2(43338)), CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(trNode2.Parent.Cells, ManifestKeyHolder.GetInt(550376)))), ManifestDataHolder.GetString2(58765)))
                        End If

                        Try
                            ' The cell is cleared first, so that when no row matches or the lookup
                            ' throws, it stays empty and does not keep an old value. Errors in
                            ' this block are swallowed so that the node is still finished.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(trNode2.Cells, ManifestKeyHolder.GetInt(550380)), "")
                            ' Rows are matched on a cell of the node together with
                            ' AppSettings.DefaultDateFormat. Only the first match is read, from
                            ' the same filter run again.
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(trNode2), New Object() {ManifestKeyHolder.GetInt(550392)}, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.DefaultDateFormat)).Length > ManifestKeyHolder.GetInt(550396) Then
                                Dim originalRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(trNode2), New Object() {ManifestKeyHolder.GetInt(550408)}, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.DefaultDateFormat))(ManifestKeyHolder.GetInt(550412))
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(trNode2.Cells, ManifestKeyHolder.GetInt(550416)), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(originalRow, ManifestDataHolder.GetString2(19943)))))
                            End If
                        Catch ex As Exception
                        End Try

                        Try
                            ' Same pattern as the block above, except that the match uses
                            ' AppSettings.DefaultNumberFormat in place of the date format.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(trNode2.Cells, ManifestKeyHolder.GetInt(550420)), "")
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(trNode2), New Object() {ManifestKeyHolder.GetInt(550432)}, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.DefaultNumberFormat)).Length > ManifestKeyHolder.GetInt(550436) Then
                                Dim currentRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(trNode2), New Object() {ManifestKeyHolder.GetInt(550448)}, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.DefaultNumberFormat))(ManifestKeyHolder.GetInt(550452))
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(trNode2.Cells, ManifestKeyHolder.GetInt(550456)), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(currentRow, ManifestDataHolder.GetString2(19943)))))
                            End If
                        Catch ex As Exception
                        End Try

                        ' For each matching row, the Double value read from one cell plus the
                        ' row's amount field is written to a cell. When both indexes name the same
                        ' cell, this builds a running total: starting from 0, rows holding 10 and
                        ' 5 leave 15.
                        For Each amountRow As DataRow In RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(trNode2), New Object() {ManifestKeyHolder.GetInt(550468)}, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.DefaultDateFormat))
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(trNode2.Cells, ManifestKeyHolder.GetInt(550476)), DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(trNode2.Cells, ManifestKeyHolder.GetInt(550480)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(amountRow, ManifestDataHolder.GetString2(21383))))
                        Next

                        ' Same summing pattern, this time over rows matched with
                        ' AppSettings.DefaultNumberFormat.
                        For Each amountRow As DataRow In RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(trNode2), New Object() {ManifestKeyHolder.GetInt(550496)}, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.DefaultNumberFormat))
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(trNode2.Cells, ManifestKeyHolder.GetInt(550504)), DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(trNode2.Cells, ManifestKeyHolder.GetInt(550508)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(amountRow, ManifestDataHolder.GetString2(21383))))
                        Next

                        ' The counter is shared by all recursive calls and advances once per node,
                        ' in the order nodes are created (depth first). The new value is written
                        ' into dt_taxonomy and passed to the child call as its level.
                        _rowCounter += ManifestKeyHolder.GetInt(550516)

                        ' The array size and every slot index come from fixed keys. Each slot has
                        ' to line up with the column order that dt_taxonomy expects, or the values
                        ' would shift.
                        Dim rowValues(ManifestKeyHolder.GetInt(550520) - 1) As Object
                        rowValues(ManifestKeyHolder.GetInt(550524)) = _rowCounter
                        rowValues(ManifestKeyHolder.GetInt(550528)) = DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(26016)))
                        ' Slots are filled from three sources: the parent node's cells, this
                        ' node's cells, and columns of sectionRow. The parent is read because the
                        ' row records where the node hangs in the tree.
                        rowValues(ManifestKeyHolder.GetInt(550532)) = LateIndexReader.InvokeGet(NodeAccessor.GetCells(trNode2.Parent), New Object() {ManifestKeyHolder.GetInt(550544)}, Nothing)
                        rowValues(ManifestKeyHolder.GetInt(550548)) = DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(128536)))
                        rowValues(ManifestKeyHolder.GetInt(550552)) = RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(21130))
                        rowValues(ManifestKeyHolder.GetInt(550556)) = RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(128399))
                        rowValues(ManifestKeyHolder.GetInt(550560)) = RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(28060))
                        rowValues(ManifestKeyHolder.GetInt(550564)) = LateIndexReader.InvokeGet(NodeAccessor.GetCells(trNode2), New Object() {ManifestKeyHolder.GetInt(550576)}, Nothing)
                        ' The line-item code and link role received from the caller are stored
                        ' unchanged, with an empty string in the slot between them.
                        rowValues(ManifestKeyHolder.GetInt(550580)) = p_lineItem_Code
                        rowValues(ManifestKeyHolder.GetInt(550584)) = ""
                        rowValues(ManifestKeyHolder.GetInt(550588)) = p_lineItem_linkrole
                        rowValues(ManifestKeyHolder.GetInt(550592)) = NumberConverter.Format(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(trNode2.Cells, ManifestKeyHolder.GetInt(550596)))))
                        rowValues(ManifestKeyHolder.GetInt(550600)) = RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(27604))
                        rowValues(ManifestKeyHolder.GetInt(550604)) = CellAccessor.GetValue(CellCollectionAccessor.GetCell(trNode2.Parent.Cells, ManifestKeyHolder.GetInt(550608)))
                        ' One dt_taxonomy row is added per node, and TableChangesAccepter is
                        ' applied to the table right after each addition.
                        RowAdder.AddRow(RowCollectionProvider.GetRows(dt_taxonomy), rowValues)
                        TableChangesAccepter.AcceptChanges(dt_taxonomy)

                        ' Recurses into the new node, using this row's code as the next p_intRow
                        ' and the just-advanced _rowCounter as the level. The same section and
                        ' line-item values are passed down.
                        BuildTreeNodes(trNode2, IntConverter.ToInteger(RowFieldReader.GetColumnValue(sectionRow, ManifestDataHolder.GetString2(26016))), p_table, p_section, _rowCounter, p_lineItem_Code, p_lineItem_linkrole)
                        ' The style is applied after the subtree is built, so only nodes that
                        ' actually received children get it.
                        If trNode2.HasChildren Then
                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(trNode2), NodeStyleColorProvider.CreateDefault())
                        End If
                    Catch ex As Exception
                    End Try
                Next
            Else
                ' Used when the threshold check fails. It runs the same RowExists test and the
                ' same collect-and-recurse step as the first branch, but adds no node of its own.
                If Not RowExists(CInt(IntegerConverter.Round(DoubleConverter.ToDouble(LateIndexReader.InvokeGet(NodeAccessor.GetCells(p_gridNode), New Object() {ManifestKeyHolder.GetInt(550624)}, Nothing))))) Then
                    For Each row As DataRow In RowSelector.SelectRows(p_table, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(368745), IndexFormatter.ToText(p_section), ManifestDataHolder.GetString2(368760)), ManifestDataHolder.GetString2(128608))
                        _errorList = ListFactory.CreateStyle()
                        For Each childRow As DataRow In RowSelector.SelectRows(p_table, StringConverter.ToText(StringJoiner2.Join(ManifestDataHolder.GetString2(26326), RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
                            ListIndexer.Add(_errorList, RowFieldReader.GetColumnValue(childRow, ManifestDataHolder.GetString2(26016)))
                        Next
                        For Each item As Object In _errorList
                            Dim childRoleOrder As Integer = IntConverter.ToInteger(item)
                            ' Each collected value is passed into a recursive call on the same
                            ' p_gridNode, exactly as in the first branch.
                            BuildTreeNodes(p_gridNode, childRoleOrder, p_table, SessionState.Clean(LateIndexReader.InvokeGet(NodeAccessor.GetCells(p_gridNode), New Object() {ManifestKeyHolder.GetInt(550648)}, Nothing)), ManifestKeyHolder.GetInt(550652), p_intLevel, StringConverter.ToText(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(p_gridNode.Cells, ManifestKeyHolder.GetInt(550656)))), p_lineItem_linkrole)
                        Next
                        If p_gridNode.HasChildren Then
                            ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(p_gridNode), NodeStyleColorProvider.CreateDefault())
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
