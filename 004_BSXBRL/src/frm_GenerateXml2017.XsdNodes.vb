' Builds one level of a taxonomy tree grid from an XSD-derived DataTable, then recurses to build
' each new node's children. For each source row it adds a child node and fills its cells, using
' either a matching export row or fixed defaults. It then records the node's index path in the
' NodeIndexPaths and CodeIndexPaths tables and fills two cells and two running totals from export
' tables keyed by period. Each node also gets a row in dt_taxonomy, numbered by the form-level
' _rowCounter, so rows are numbered in the order nodes are visited, depth first. Repeated codes
' are written as text to OutputBuilder instead of being recorded a second time.
Imports System.Text
Imports AdvancedDataGridView

Partial Public Class frm_GenerateXml2017
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds under parent node i one child for each row of data_XSD whose parent column matches idx,
    ''' then calls itself with each new node and that row's own code as the next idx, so the subtree
    ''' is built depth first. Recursion stops at a level where the filter selects no rows. urixsdtn
    ''' and parentid are passed unchanged to every level and copied into every dt_taxonomy row.
    ''' _rowCounter is shared across all levels, so a child's row number is always higher than its
    ''' parent's.
    ''' </summary>
    Private Sub AddTaxonomyNodes(ByVal i As TreeGridNode, ByVal idx As Integer, ByVal data_XSD As DataTable, Optional count As Integer = 0, Optional urixsdtn As String = "", Optional parentid As String = "")

        ' The filter pairs a fixed column key with idx written as text. The method does nothing
        ' unless the selected row count is above the threshold from EnumLookup, which is also the
        ' base case that ends the recursion.
        If AppHelpers.RowSelector2.Select(data_XSD, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(26021), AppHelpers.IndexFormatter.ToText(idx))).Length > AppHelpers.EnumLookup.GetInt(550664) Then
            ' Runs the same filter a second time to get the rows themselves. Both selections must
            ' use the same filter, or the count test above would guard a different row set.
            Dim rs_con3 As DataRow() = AppHelpers.RowSelector2.Select(data_XSD, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(26021), AppHelpers.IndexFormatter.ToText(idx)))
            ' Each selected row becomes one child node of i. The rows are handled in the order the
            ' selector returns them, which fixes the order of the siblings in the grid.
            For Each dr_con3 As DataRow In rs_con3
                ' Any exception while handling this row skips the rest of the work for it,
                ' including its dt_taxonomy row and its subtree, and the loop moves on to the next
                ' row. A node already added to the grid stays there even if only some of its cells
                ' were filled.
                Try
                    ' args and copyBack are reused for each late-bound call below. Each call gets
                    ' a fresh one-element pair, so a value written back by an earlier call cannot
                    ' leak into a later one.
                    Dim args As Object()
                    Dim copyBack As Boolean()

                    ' The new node is created with a single initial cell value taken from a row
                    ' column. The same column later appears in the dt_taxonomy row and in the
                    ' duplicate-code text.
                    Dim j As TreeGridNode = i.Nodes.Add(New Object() {AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(21130))})
                    ' The node is fetched again by a position counted back from the end of i's
                    ' child list. Every later step works on n, not on j.
                    Dim n As TreeGridNode = i.Nodes(i.Nodes.Count - AppHelpers.EnumLookup.GetInt(550680))
                    ' Gives the node a tag object from ListFactory.CreateStyle before any cells
                    ' are filled.
                    AppHelpers.NodeTagSetter.SetTag(n, AppHelpers.ListFactory.CreateStyle())
                    ' Writes the row number this node is about to receive. _rowCounter is only
                    ' advanced once this node's cells are filled, so this value is computed from
                    ' the count left by the previously processed node.
                    AppHelpers.CellSetter.Assign(AppHelpers.CellCollectionAccessor.GetCell(n.Cells, AppHelpers.EnumLookup.GetInt(550684)), _rowCounter + AppHelpers.EnumLookup.GetInt(550688))

                    ' The source row's code column is the argument to a named member invoked
                    ' late-bound on the node's cells.
                    args = New Object() {AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(26016))}
                    copyBack = New Boolean() {True}
                    ' When the copy-back flag is set, the invoker may write a changed argument
                    ' back into args(0), which is how a by-reference parameter of the invoked
                    ' member returns its value.
                    AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(n), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, True)
                    ' The flag is checked after the call. Only when it is still set does the
                    ' possibly updated value go back into the row's code column, so the DataRow
                    ' stays in step with what the member received.
                    If copyBack(0) Then
                        AppHelpers.RowValueWriter.SetRowValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(26016), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(0))))
                    End If

                    ' The node's full path in the taxonomy grid, built with an empty separator
                    ' argument, is the key used to find this node's row in the export data.
                    Dim name As String = tgv_Taxonomy.FullPath(n, "")
                    ' Stores a normalized text form of a row column in a cell; normalizing first
                    ' keeps later comparisons on that cell consistent.
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(n.Cells, AppHelpers.EnumLookup.GetInt(550724)), AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(27604))))))

                    Dim rd_tem As DataRow
                    ' Looks for export rows whose key column matches the node path. If there is at
                    ' least one match, the node is filled from that row; otherwise the else branch
                    ' fills it from fixed values.
                    If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(218055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(218078), AppHelpers.SessionState.ToStr(name), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(550728) Then
                        ' When several export rows share the path, only the row at the EnumLookup
                        ' index is used and the others are ignored.
                        rd_tem = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(218055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(218078), AppHelpers.SessionState.ToStr(name), AppHelpers.ManifestDataHolder.GetString2(12688)))(AppHelpers.EnumLookup.GetInt(550732))

                        ' The first two branches test one row field against two fixed texts. The
                        ' field is cleaned, turned into a string and normalized before the
                        ' comparison, and the comparison flag comes from EnumLookup. CompareString
                        ' returning 0 means the texts are equal.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218199), AppHelpers.EnumLookup.GetInt(550736) <> 0) = 0 Then
                            ' On the first match, a fixed replacement text is passed instead of
                            ' the row's own value, so nothing needs to be written back to the row.
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(n), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), New Object() {AppHelpers.ManifestDataHolder.GetString2(218210)}, Nothing, Nothing, Nothing, True)
                        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218215), AppHelpers.EnumLookup.GetInt(550752) <> 0) = 0 Then
                            ' On the second match, a different fixed text is passed in the same
                            ' way.
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(n), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), New Object() {AppHelpers.ManifestDataHolder.GetString2(218228)}, Nothing, Nothing, Nothing, True)
                        Else
                            ' Any other value is passed through as it stands, with copy-back, so a
                            ' change the invoked member makes to it is saved back into the same
                            ' row field.
                            args = New Object() {AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(218176))}
                            copyBack = New Boolean() {True}
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(n), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, True)
                            If copyBack(0) Then
                                AppHelpers.RowValueWriter.SetRowValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(218176), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(0))))
                            End If
                        End If

                        ' Two numeric fields of the matched export row are formatted as numbers
                        ' and passed, in this order, to the same named member used for the code
                        ' column. The order of these calls matters if that member places its
                        ' argument by position.
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(n), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), New Object() {AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rd_tem, AppHelpers.ManifestDataHolder.GetString2(19812)))))}, Nothing, Nothing, Nothing, True)
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(n), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), New Object() {AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rd_tem, AppHelpers.ManifestDataHolder.GetString2(21098)))))}, Nothing, Nothing, Nothing, True)

                        ' The node path is passed with copy-back. If the member changes it, the
                        ' result is converted back to String and stored in name.
                        args = New Object() {name}
                        copyBack = New Boolean() {True}
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(n), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            name = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(0)), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        ' These two fields travel from the source row through the member and, on
                        ' copy-back, back into the row, in the same way as the code column.
                        args = New Object() {AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(128439))}
                        copyBack = New Boolean() {True}
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(n), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            AppHelpers.RowValueWriter.SetRowValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(128439), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(0))))
                        End If

                        args = New Object() {AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(219702))}
                        copyBack = New Boolean() {True}
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(n), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            AppHelpers.RowValueWriter.SetRowValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(219702), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(0))))
                        End If

                        ' The field used for the earlier branch test is passed again, this time to
                        ' the other named member.
                        args = New Object() {AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(218176))}
                        copyBack = New Boolean() {True}
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(n), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            AppHelpers.RowValueWriter.SetRowValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(218176), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(0))))
                        End If

                        ' A further numeric field from the export row is formatted and passed
                        ' without copy-back.
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(n), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), New Object() {AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rd_tem, AppHelpers.ManifestDataHolder.GetString2(148082)))))}, Nothing, Nothing, Nothing, True)

                        ' If the export row has a non-empty value for this field, it goes straight
                        ' into the target cell. Otherwise the cell is built from another cell's
                        ' text with five fixed substrings removed.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rd_tem, AppHelpers.ManifestDataHolder.GetString2(27604))))), "", AppHelpers.EnumLookup.GetInt(550964) <> 0) <> 0 Then
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(n.Cells, AppHelpers.EnumLookup.GetInt(550968)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rd_tem, AppHelpers.ManifestDataHolder.GetString2(27604))))))
                        Else
                            ' Each Replace removes every occurrence of one fixed text, and the
                            ' five run in order. Because a removal can join two pieces into new
                            ' text, changing the order can change the result.
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(n.Cells, AppHelpers.EnumLookup.GetInt(550972)), AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(n.Cells, AppHelpers.EnumLookup.GetInt(550976)))))), AppHelpers.ManifestDataHolder.GetString2(218113), ""), AppHelpers.ManifestDataHolder.GetString2(75870), ""), AppHelpers.ManifestDataHolder.GetString2(218134), ""), AppHelpers.ManifestDataHolder.GetString2(218159), ""), AppHelpers.ManifestDataHolder.GetString2(218000), ""))
                        End If
                    Else
                        ' With no export row for this path, the same three-way choice on the row
                        ' field is made, so the same texts map to the same replacement values in
                        ' both branches.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218199), AppHelpers.EnumLookup.GetInt(550980) <> 0) = 0 Then
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(n), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), New Object() {AppHelpers.ManifestDataHolder.GetString2(218210)}, Nothing, Nothing, Nothing, True)
                        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218215), AppHelpers.EnumLookup.GetInt(550996) <> 0) = 0 Then
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(n), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), New Object() {AppHelpers.ManifestDataHolder.GetString2(218228)}, Nothing, Nothing, Nothing, True)
                        Else
                            args = New Object() {AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(218176))}
                            copyBack = New Boolean() {True}
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(n), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, True)
                            If copyBack(0) Then
                                AppHelpers.RowValueWriter.SetRowValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(218176), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(0))))
                            End If
                        End If

                        ' Without an export row, the two numeric values that would come from it
                        ' are replaced by constants from EnumLookup, passed in the same order.
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(n), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), New Object() {AppHelpers.EnumLookup.GetInt(551052)}, Nothing, Nothing, Nothing, True)
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(n), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), New Object() {AppHelpers.EnumLookup.GetInt(551068)}, Nothing, Nothing, Nothing, True)

                        ' From here the calls match the export-row branch: the path, then the two
                        ' copied-back fields, then the tested field.
                        args = New Object() {name}
                        copyBack = New Boolean() {True}
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(n), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            name = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(0)), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        args = New Object() {AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(128439))}
                        copyBack = New Boolean() {True}
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(n), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            AppHelpers.RowValueWriter.SetRowValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(128439), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(0))))
                        End If

                        args = New Object() {AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(219702))}
                        copyBack = New Boolean() {True}
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(n), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            AppHelpers.RowValueWriter.SetRowValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(219702), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(0))))
                        End If

                        args = New Object() {AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(218176))}
                        copyBack = New Boolean() {True}
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(n), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, True)
                        If copyBack(0) Then
                            AppHelpers.RowValueWriter.SetRowValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(218176), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(0))))
                        End If

                        ' A constant stands in for the formatted export-row number passed in the
                        ' other branch.
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(n), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), New Object() {AppHelpers.EnumLookup.GetInt(551212)}, Nothing, Nothing, Nothing, True)
                        ' There is no export-row text here, so the target cell always gets the
                        ' other cell's text with the five fixed substrings removed.
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(n.Cells, AppHelpers.EnumLookup.GetInt(551220)), AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(n.Cells, AppHelpers.EnumLookup.GetInt(551224)))))), AppHelpers.ManifestDataHolder.GetString2(218113), ""), AppHelpers.ManifestDataHolder.GetString2(75870), ""), AppHelpers.ManifestDataHolder.GetString2(218134), ""), AppHelpers.ManifestDataHolder.GetString2(218159), ""), AppHelpers.ManifestDataHolder.GetString2(218000), ""))
                    End If

                    ' FillNodeValue runs only after every cell above is set, so it sees the node
                    ' fully populated.
                    FillNodeValue(n)

                    ' Each Contains result on the same normalized field is turned into 1 or 0 and
                    ' compared with its own constant, so each test can require a text to be
                    ' present or absent. VB's And evaluates all three tests, and the styling below
                    ' applies only when all three hold.
                    If (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.ManifestDataHolder.GetString2(129509)), 1, 0) = AppHelpers.EnumLookup.GetInt(551228)) And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.ManifestDataHolder.GetString2(158472)), 1, 0) = AppHelpers.EnumLookup.GetInt(551232)) And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.ManifestDataHolder.GetString2(158501)), 1, 0) = AppHelpers.EnumLookup.GetInt(551236)) Then
                        ' Passes the node's default cell style and a value from
                        ' NodeStyleColorProvider.CreateDefault to ChildNodeAdder.AddNode. The same
                        ' call is made later for nodes that end up with children.
                        AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(n), AppHelpers.NodeStyleColorProvider.CreateDefault())
                    End If

                    ' True when the normalized key of one cell contains a fixed text normalized as
                    ' a key. Both sides are normalized so that differences in form do not affect
                    ' the match.
                    Dim hasKey As Boolean = AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(n.Cells, AppHelpers.EnumLookup.GetInt(551240))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(368631)))

                    ' NodeIndexPaths maps a cell's key to the node's full index path. Only the
                    ' first node with a given key is recorded, so a later node with the same key
                    ' never replaces it.
                    If AppHelpers.HashLookup.GetValue(NodeIndexPaths, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(n), New Object() {AppHelpers.EnumLookup.GetInt(551252)}, Nothing))) Is Nothing Then
                        AppHelpers.HashAdder.AddEntry(NodeIndexPaths, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(n), New Object() {AppHelpers.EnumLookup.GetInt(551264)}, Nothing)), tgv_Taxonomy.FullIndexPath(n))
                    End If

                    ' CodeIndexPaths maps the row's code to the node's index path. The first
                    ' occurrence wins here as well.
                    If AppHelpers.HashLookup.GetValue(CodeIndexPaths, AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                        AppHelpers.HashAdder.AddEntry(CodeIndexPaths, AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(n))
                    Else
                        ' A repeated code is not recorded a second time. Instead one entry is
                        ' appended to OutputBuilder: the code, a separator, the node's display
                        ' column, the separator again, a value from the parent node's cell, and
                        ' closing text.
                        AppHelpers.TextAppender.Append(OutputBuilder, AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(26016)), AppHelpers.ManifestDataHolder.GetString2(43338)), AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(21130))), AppHelpers.ManifestDataHolder.GetString2(43338)), AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(n.Parent.Cells, AppHelpers.EnumLookup.GetInt(551268)))), AppHelpers.ManifestDataHolder.GetString2(58765)))
                    End If

                    ' The target cell is cleared first, so a failed or empty lookup leaves it
                    ' empty rather than holding an older value. The Try keeps a lookup error from
                    ' skipping the rest of this row's work.
                    Try
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(n.Cells, AppHelpers.EnumLookup.GetInt(551272)), "")
                        ' The filter pairs the node's key cell with the period
                        ' AppSettings.Original. A value is copied only when at least one row
                        ' matches, and then only from the row at the EnumLookup index.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(n), New Object() {AppHelpers.EnumLookup.GetInt(551284)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original)).Length > AppHelpers.EnumLookup.GetInt(551288) Then
                            Dim rd_original As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(n), New Object() {AppHelpers.EnumLookup.GetInt(551300)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original))(AppHelpers.EnumLookup.GetInt(551304))
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(n.Cells, AppHelpers.EnumLookup.GetInt(551308)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rd_original, AppHelpers.ManifestDataHolder.GetString2(19943))))))
                        End If
                    Catch ex As Exception
                    End Try

                    ' The same lookup as above, but for AppSettings.Current and written into a
                    ' separate cell, so the two periods never overwrite each other.
                    Try
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(n.Cells, AppHelpers.EnumLookup.GetInt(551312)), "")
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(n), New Object() {AppHelpers.EnumLookup.GetInt(551324)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current)).Length > AppHelpers.EnumLookup.GetInt(551328) Then
                            Dim rd_current As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(n), New Object() {AppHelpers.EnumLookup.GetInt(551340)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current))(AppHelpers.EnumLookup.GetInt(551344))
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(n.Cells, AppHelpers.EnumLookup.GetInt(551348)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rd_current, AppHelpers.ManifestDataHolder.GetString2(19943))))))
                        End If
                    Catch ex As Exception
                    End Try

                    ' Every matching amount row for the original period is included, not just the
                    ' first.
                    Dim rs_original As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(n), New Object() {AppHelpers.EnumLookup.GetInt(551360)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original))
                    For Each rd_amount As DataRow In rs_original
                        ' Each pass reads a cell as a double, adds the row's amount, and writes
                        ' the sum back. If the read and written cells coincide, a start of 0 with
                        ' rows of 20 and 30 ends at 50. The cell is not cleared first, so any
                        ' value it already holds becomes part of the total.
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(n.Cells, AppHelpers.EnumLookup.GetInt(551368)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(n.Cells, AppHelpers.EnumLookup.GetInt(551372))))) + AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rd_amount, AppHelpers.ManifestDataHolder.GetString2(21383)))))
                    Next

                    ' The same totalling for the current period, kept in its own cell.
                    Dim rs_current As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(n), New Object() {AppHelpers.EnumLookup.GetInt(551388)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current))
                    For Each rd_amount As DataRow In rs_current
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(n.Cells, AppHelpers.EnumLookup.GetInt(551396)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(n.Cells, AppHelpers.EnumLookup.GetInt(551400))))) + AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rd_amount, AppHelpers.ManifestDataHolder.GetString2(21383)))))
                    Next

                    ' Advances the shared counter only after the node is fully built, so the
                    ' dt_taxonomy row below and the children's numbers follow on from this value.
                    _rowCounter += AppHelpers.EnumLookup.GetInt(551408)

                    ' The first value is the new _rowCounter. The values come from the source row,
                    ' from n and from n.Parent, plus the two pass-through parameters and an empty
                    ' string. Their order must match dt_taxonomy's column order, since AddRow
                    ' assigns them by position.
                    AppHelpers.RowAdder.AddRow(AppHelpers.RowCollectionProvider.GetRows(dt_taxonomy), New Object() {
                        _rowCounter,
                        AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(26016)))),
                        AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(n.Parent), New Object() {AppHelpers.EnumLookup.GetInt(551436)}, Nothing),
                        AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(128536)))),
                        AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(21130)),
                        AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(128399)),
                        AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(28060)),
                        AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(n), New Object() {AppHelpers.EnumLookup.GetInt(551468)}, Nothing),
                        urixsdtn,
                        "",
                        parentid,
                        AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(n.Cells, AppHelpers.EnumLookup.GetInt(551488)))))),
                        AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(27604)),
                        AppHelpers.CellAccessor.GetValue(AppHelpers.CellCollectionAccessor.GetCell(n.Parent.Cells, AppHelpers.EnumLookup.GetInt(551500)))})
                    ' Calls TableChangesAccepter.AcceptChanges on dt_taxonomy right after each row
                    ' is added, once per node.
                    AppHelpers.TableChangesAccepter.AcceptChanges(dt_taxonomy)

                    ' The row's code, converted to Integer, becomes the parent key for the next
                    ' level, so its children are the rows whose parent column equals it.
                    ' _rowCounter is passed as count, and urixsdtn and parentid are passed
                    ' unchanged.
                    AddTaxonomyNodes(n, AppHelpers.IntConverter.ToInteger(AppHelpers.RowFieldReader.GetColumnValue(dr_con3, AppHelpers.ManifestDataHolder.GetString2(26016))), data_XSD, _rowCounter, urixsdtn, parentid)

                    ' HasChildren is checked after the recursive call, so only nodes that actually
                    ' received children get this styling.
                    If n.HasChildren Then
                        AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(n), AppHelpers.NodeStyleColorProvider.CreateDefault())
                    End If

                Catch ex As Exception
                End Try
            Next
        End If
    End Sub

End Class
