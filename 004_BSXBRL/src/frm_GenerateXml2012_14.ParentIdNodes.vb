' Builds a tree grid of taxonomy nodes from a flat DataTable in which each row names its parent.
' It works by recursive descent: each call selects the rows whose parent column equals a given id
' and appends a grid node for each of them. It then fills that node's cells from the source row,
' from a mapping table, and from label and amount tables in ModelDataSet. It records the node in
' _levelLookup and _nodePathsByKey and adds a matching row to dt_taxonomy. Finally it calls itself
' with the row's own id. The field _rowCounter numbers nodes and dt_taxonomy rows across the whole
' recursion, so its value carries over from one call to the next and from one build to another.
Partial Public Class frm_GenerateXml2012_14
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends the children of parentId under parentNode and then descends into each child, so one
    ''' call on a root fills the whole subtree. sourceTable is read-only here apart from the
    ''' copy-back writes into its rows. firstTag and secondTag are stored unchanged in every
    ''' dt_taxonomy row this call adds, and they are handed down to every deeper level. The row
    ''' number recorded for a node comes from the _rowCounter field at the time the node is built.
    ''' </summary>
    Private Sub AddTaxonomyNodes(ByVal parentNode As AdvancedDataGridView.TreeGridNode, ByVal parentId As Integer, ByVal sourceTable As DataTable, Optional ByVal rowNumber As Integer = 0, Optional ByVal firstTag As String = "", Optional ByVal secondTag As String = "")
        'add child rows
        If AppHelpers.RowSelector2.Select(sourceTable, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(26021), AppHelpers.IndexFormatter.ToText(parentId))).Length > AppHelpers.ManifestKeyHolder.GetInt(589768) Then
            ' Runs the same selection again to get the rows themselves. Child nodes are appended
            ' in the order of this array, so the grid order follows whatever order RowSelector2
            ' returns.
            Dim childRows As DataRow() = AppHelpers.RowSelector2.Select(sourceTable, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(26021), AppHelpers.IndexFormatter.ToText(parentId)))
            ' Start index and step both come from the key holder. The upper bound is the last
            ' index of childRows, so an empty array never enters the body.
            For n As Integer = AppHelpers.ManifestKeyHolder.GetInt(589772) To childRows.Length - 1 Step AppHelpers.ManifestKeyHolder.GetInt(590608)
                Dim row As DataRow = childRows(n)
                ' This Try wraps all the work for one child. If an exception occurs, it is logged,
                ' recovery runs, and the loop moves on to the next sibling. In that case the node
                ' may already sit in the grid with only some cells filled, and with no dt_taxonomy
                ' row and no subtree.
                Try
                    Dim nodes As AdvancedDataGridView.TreeGridNodeCollection = parentNode.Nodes
                    ' Only one slot of this array is filled, taken from the row. The new node
                    ' therefore starts with that single value, and every other cell is filled
                    ' further down.
                    Dim values As Object() = New Object(AppHelpers.ManifestKeyHolder.GetInt(589776) - 1) {}
                    values(AppHelpers.ManifestKeyHolder.GetInt(589780)) = AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(21130))
                    ' Adds the new row through the parent's node collection, so the node becomes a
                    ' child of parentNode at the end of its children.
                    nodes.Add(values)
                    ' Fetches the node just added by position, counted back from Count. This
                    ' relies on Add placing the new node at the end of the collection.
                    Dim node As AdvancedDataGridView.TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - AppHelpers.ManifestKeyHolder.GetInt(589784))
                    ' Every node gets a tag from ListFactory.CreateStyle before any cell is
                    ' written.
                    AppHelpers.NodeTagSetter.SetTag(node, AppHelpers.ListFactory.CreateStyle())
                    ' This number is computed from _rowCounter before the counter is advanced
                    ' further down. The cell and the dt_taxonomy row number are therefore both
                    ' derived from the same pass, but at different points in it.
                    AppHelpers.CellSetter.SetCellValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.ManifestKeyHolder.GetInt(589788)), _rowCounter + AppHelpers.ManifestKeyHolder.GetInt(589792))

                    ' Arguments for a late-bound member call on the node's cells are built in a
                    ' fresh array for every call. The member name is fetched from the data holder.
                    Dim args As Object() = New Object(AppHelpers.ManifestKeyHolder.GetInt(589796) - 1) {}
                    args(AppHelpers.ManifestKeyHolder.GetInt(589800)) = AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(26016))
                    ' copyBack has one flag per argument. After the call, a set flag shows that
                    ' the invoked member changed that argument, so the new value must be carried
                    ' back.
                    Dim copyBack As Boolean() = New Boolean(AppHelpers.ManifestKeyHolder.GetInt(589804) - 1) {}
                    copyBack(AppHelpers.ManifestKeyHolder.GetInt(589808)) = AppHelpers.ManifestKeyHolder.GetInt(589812) <> 0
                    ' Invokes the named member on the node's cells with the row's id column as its
                    ' single argument.
                    AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(node), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.ManifestKeyHolder.GetInt(589816) <> 0)
                    ' When the argument came back changed, the unwrapped value is written into the
                    ' same id column of the source row. This keeps sourceTable in step with what
                    ' the grid accepted.
                    If copyBack(AppHelpers.ManifestKeyHolder.GetInt(589820)) Then
                        AppHelpers.RowValueWriter.SetRowValue(row, AppHelpers.ManifestDataHolder.GetString2(26016), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.ManifestKeyHolder.GetInt(589824)))))
                    End If

                    ' The node's full text path in tgv_Taxonomy. It is the key used to find a
                    ' mapping row, and it is passed to a member call in both branches below.
                    Dim nodePath As String = tgv_Taxonomy.FullPath(node, "")
                    ' Fills a cell with the row's column value, turned into a key and then
                    ' normalised, so later text comparisons on that cell see the normalised form.
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.ManifestKeyHolder.GetInt(589828)), AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(27604))))))

                    Dim mappingRow As DataRow
                    ' Looks in the mapping table for a row whose path column equals nodePath. The
                    ' branch taken decides where the numeric and text cells come from: the mapping
                    ' row when one exists, otherwise fixed key-holder values and text derived from
                    ' the node itself.
                    If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(218055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(218078), AppHelpers.SessionState.ToStr(nodePath), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.ManifestKeyHolder.GetInt(589832) Then
                        ' Only one match is used, at the index from the key holder. Any other
                        ' mapping rows with the same path are ignored.
                        mappingRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(218055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(218078), AppHelpers.SessionState.ToStr(nodePath), AppHelpers.ManifestDataHolder.GetString2(12688)))(AppHelpers.ManifestKeyHolder.GetInt(589836))

                        ' The row's column is cleaned, turned into a string and normalised before
                        ' it is compared with a fixed string. When it matches, a fixed replacement
                        ' string goes to the node instead of the raw value.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218199), AppHelpers.ManifestKeyHolder.GetInt(589840) <> 0) = 0 Then
                            ' A new args array is created for this call. The replacement string is
                            ' a literal, so no copy-back array is passed.
                            args = New Object(AppHelpers.ManifestKeyHolder.GetInt(589844) - 1) {}
                            args(AppHelpers.ManifestKeyHolder.GetInt(589848)) = AppHelpers.ManifestDataHolder.GetString2(218210)
                            ' Calls a different member name from the id call above, with the
                            ' replacement text as its only argument.
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(node), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.ManifestKeyHolder.GetInt(589852) <> 0)
                        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218215), AppHelpers.ManifestKeyHolder.GetInt(589856) <> 0) = 0 Then
                            ' This is the second fixed value, which gets its own replacement
                            ' string. Both special values are checked before the general case.
                            args = New Object(AppHelpers.ManifestKeyHolder.GetInt(589860) - 1) {}
                            args(AppHelpers.ManifestKeyHolder.GetInt(589864)) = AppHelpers.ManifestDataHolder.GetString2(218228)
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(node), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.ManifestKeyHolder.GetInt(589868) <> 0)
                        Else
                            ' In the general case, the raw column value is passed. The copy-back
                            ' flag lets a changed value flow back into the row's column.
                            args = New Object(AppHelpers.ManifestKeyHolder.GetInt(589872) - 1) {}
                            args(AppHelpers.ManifestKeyHolder.GetInt(589876)) = AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(AppHelpers.ManifestKeyHolder.GetInt(589880) - 1) {}
                            copyBack(AppHelpers.ManifestKeyHolder.GetInt(589884)) = AppHelpers.ManifestKeyHolder.GetInt(589888) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(node), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.ManifestKeyHolder.GetInt(589892) <> 0)
                            If copyBack(AppHelpers.ManifestKeyHolder.GetInt(589896)) Then
                                ' Values are unwrapped twice before writing, matching the write
                                ' used for the id column.
                                AppHelpers.RowValueWriter.SetRowValue(row, AppHelpers.ManifestDataHolder.GetString2(218176), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.ManifestKeyHolder.GetInt(589900)))))
                            End If
                        End If

                        ' Two numeric fields of the mapping row are cleaned, formatted by
                        ' NumberConverter and sent to the node. These are the values that the
                        ' unmapped branch replaces with key-holder constants.
                        args = New Object(AppHelpers.ManifestKeyHolder.GetInt(589904) - 1) {}
                        args(AppHelpers.ManifestKeyHolder.GetInt(589908)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(mappingRow, AppHelpers.ManifestDataHolder.GetString2(19812)))))
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(node), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, AppHelpers.ManifestKeyHolder.GetInt(589912) <> 0)

                        ' Same pattern as the call above, but for the second mapping field.
                        args = New Object(AppHelpers.ManifestKeyHolder.GetInt(589916) - 1) {}
                        args(AppHelpers.ManifestKeyHolder.GetInt(589920)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(mappingRow, AppHelpers.ManifestDataHolder.GetString2(21098)))))
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(node), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, AppHelpers.ManifestKeyHolder.GetInt(589924) <> 0)

                        ' nodePath is sent with copy-back enabled. If the member changes it, the
                        ' string is rebuilt through ChangeType to String, so nodePath keeps its
                        ' declared type.
                        args = New Object(AppHelpers.ManifestKeyHolder.GetInt(589928) - 1) {}
                        args(AppHelpers.ManifestKeyHolder.GetInt(589932)) = nodePath
                        copyBack = New Boolean(AppHelpers.ManifestKeyHolder.GetInt(589936) - 1) {}
                        copyBack(AppHelpers.ManifestKeyHolder.GetInt(589940)) = AppHelpers.ManifestKeyHolder.GetInt(589944) <> 0
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(node), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.ManifestKeyHolder.GetInt(589948) <> 0)
                        If copyBack(AppHelpers.ManifestKeyHolder.GetInt(589952)) Then
                            nodePath = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.ManifestKeyHolder.GetInt(589956))), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        ' Three row columns follow in turn, each with copy-back into the same
                        ' column. The third column is the one already tested against the two fixed
                        ' strings, so the row keeps any change the member makes.
                        args = New Object(AppHelpers.ManifestKeyHolder.GetInt(589960) - 1) {}
                        args(AppHelpers.ManifestKeyHolder.GetInt(589964)) = AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(128439))
                        copyBack = New Boolean(AppHelpers.ManifestKeyHolder.GetInt(589968) - 1) {}
                        copyBack(AppHelpers.ManifestKeyHolder.GetInt(589972)) = AppHelpers.ManifestKeyHolder.GetInt(589976) <> 0
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(node), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.ManifestKeyHolder.GetInt(589980) <> 0)
                        If copyBack(AppHelpers.ManifestKeyHolder.GetInt(589984)) Then
                            AppHelpers.RowValueWriter.SetRowValue(row, AppHelpers.ManifestDataHolder.GetString2(128439), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.ManifestKeyHolder.GetInt(589988)))))
                        End If

                        ' Same pattern as the previous call, for the next row column.
                        args = New Object(AppHelpers.ManifestKeyHolder.GetInt(589992) - 1) {}
                        args(AppHelpers.ManifestKeyHolder.GetInt(589996)) = AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(219702))
                        copyBack = New Boolean(AppHelpers.ManifestKeyHolder.GetInt(590000) - 1) {}
                        copyBack(AppHelpers.ManifestKeyHolder.GetInt(590004)) = AppHelpers.ManifestKeyHolder.GetInt(590008) <> 0
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(node), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.ManifestKeyHolder.GetInt(590012) <> 0)
                        If copyBack(AppHelpers.ManifestKeyHolder.GetInt(590016)) Then
                            AppHelpers.RowValueWriter.SetRowValue(row, AppHelpers.ManifestDataHolder.GetString2(219702), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.ManifestKeyHolder.GetInt(590020)))))
                        End If

                        ' This sends the tested column again, now through the other member name,
                        ' with its own copy-back into the row.
                        args = New Object(AppHelpers.ManifestKeyHolder.GetInt(590024) - 1) {}
                        args(AppHelpers.ManifestKeyHolder.GetInt(590028)) = AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(218176))
                        copyBack = New Boolean(AppHelpers.ManifestKeyHolder.GetInt(590032) - 1) {}
                        copyBack(AppHelpers.ManifestKeyHolder.GetInt(590036)) = AppHelpers.ManifestKeyHolder.GetInt(590040) <> 0
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(node), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.ManifestKeyHolder.GetInt(590044) <> 0)
                        If copyBack(AppHelpers.ManifestKeyHolder.GetInt(590048)) Then
                            AppHelpers.RowValueWriter.SetRowValue(row, AppHelpers.ManifestDataHolder.GetString2(218176), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.ManifestKeyHolder.GetInt(590052)))))
                        End If

                        ' A third mapping field is formatted as a number and sent without
                        ' copy-back.
                        args = New Object(AppHelpers.ManifestKeyHolder.GetInt(590056) - 1) {}
                        args(AppHelpers.ManifestKeyHolder.GetInt(590060)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(mappingRow, AppHelpers.ManifestDataHolder.GetString2(148082)))))
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(node), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.ManifestKeyHolder.GetInt(590064) <> 0)

                        ' If the mapping row has non-empty text in this column, that text
                        ' overrides the value written into the cell earlier from the source row.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(mappingRow, AppHelpers.ManifestDataHolder.GetString2(27604))))), "", AppHelpers.ManifestKeyHolder.GetInt(590068) <> 0) <> 0 Then
                            ' Writes the cleaned mapping text as a plain string, without the key
                            ' normalisation used for the source-row value.
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.ManifestKeyHolder.GetInt(590072)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(mappingRow, AppHelpers.ManifestDataHolder.GetString2(27604))))))
                        Else
                            ' When the mapping text is empty, the cell is derived from another
                            ' node cell by removing five fixed substrings. Each Replace removes
                            ' every occurrence of one substring, applied innermost first. For
                            ' example, a text made only of those substrings ends up as the empty
                            ' string.
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.ManifestKeyHolder.GetInt(590076)), AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.ManifestKeyHolder.GetInt(590080)))))), AppHelpers.ManifestDataHolder.GetString2(218113), ""), AppHelpers.ManifestDataHolder.GetString2(75870), ""), AppHelpers.ManifestDataHolder.GetString2(218134), ""), AppHelpers.ManifestDataHolder.GetString2(218159), ""), AppHelpers.ManifestDataHolder.GetString2(218000), ""))
                        End If
                    Else
                        ' With no mapping row, the same three-way handling of the tested column is
                        ' repeated, so both branches treat the two special values alike.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218199), AppHelpers.ManifestKeyHolder.GetInt(590084) <> 0) = 0 Then
                            args = New Object(AppHelpers.ManifestKeyHolder.GetInt(590088) - 1) {}
                            args(AppHelpers.ManifestKeyHolder.GetInt(590092)) = AppHelpers.ManifestDataHolder.GetString2(218210)
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(node), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.ManifestKeyHolder.GetInt(590096) <> 0)
                        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218215), AppHelpers.ManifestKeyHolder.GetInt(590100) <> 0) = 0 Then
                            args = New Object(AppHelpers.ManifestKeyHolder.GetInt(590104) - 1) {}
                            args(AppHelpers.ManifestKeyHolder.GetInt(590108)) = AppHelpers.ManifestDataHolder.GetString2(218228)
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(node), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.ManifestKeyHolder.GetInt(590112) <> 0)
                        Else
                            ' This is the general case in the unmapped branch: the raw value goes
                            ' out with copy-back into the row.
                            args = New Object(AppHelpers.ManifestKeyHolder.GetInt(590116) - 1) {}
                            args(AppHelpers.ManifestKeyHolder.GetInt(590120)) = AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(AppHelpers.ManifestKeyHolder.GetInt(590124) - 1) {}
                            copyBack(AppHelpers.ManifestKeyHolder.GetInt(590128)) = AppHelpers.ManifestKeyHolder.GetInt(590132) <> 0
                            AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(node), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.ManifestKeyHolder.GetInt(590136) <> 0)
                            If copyBack(AppHelpers.ManifestKeyHolder.GetInt(590140)) Then
                                AppHelpers.RowValueWriter.SetRowValue(row, AppHelpers.ManifestDataHolder.GetString2(218176), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.ManifestKeyHolder.GetInt(590144)))))
                            End If
                        End If

                        ' The two numeric values that would come from the mapping row are replaced
                        ' by constants from the key holder, sent through the same member name.
                        args = New Object(AppHelpers.ManifestKeyHolder.GetInt(590148) - 1) {}
                        args(AppHelpers.ManifestKeyHolder.GetInt(590152)) = AppHelpers.ManifestKeyHolder.GetInt(590156)
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(node), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, AppHelpers.ManifestKeyHolder.GetInt(590160) <> 0)

                        ' This is the second constant, standing in for the second mapping field.
                        args = New Object(AppHelpers.ManifestKeyHolder.GetInt(590164) - 1) {}
                        args(AppHelpers.ManifestKeyHolder.GetInt(590168)) = AppHelpers.ManifestKeyHolder.GetInt(590172)
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(node), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, AppHelpers.ManifestKeyHolder.GetInt(590176) <> 0)

                        ' nodePath is still passed with copy-back, so the path handling does not
                        ' depend on whether a mapping row was found.
                        args = New Object(AppHelpers.ManifestKeyHolder.GetInt(590180) - 1) {}
                        args(AppHelpers.ManifestKeyHolder.GetInt(590184)) = nodePath
                        copyBack = New Boolean(AppHelpers.ManifestKeyHolder.GetInt(590188) - 1) {}
                        copyBack(AppHelpers.ManifestKeyHolder.GetInt(590192)) = AppHelpers.ManifestKeyHolder.GetInt(590196) <> 0
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(node), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.ManifestKeyHolder.GetInt(590200) <> 0)
                        If copyBack(AppHelpers.ManifestKeyHolder.GetInt(590204)) Then
                            nodePath = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.ManifestKeyHolder.GetInt(590208))), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        ' The three copied-back row columns are sent in the same order as in the
                        ' mapped branch.
                        args = New Object(AppHelpers.ManifestKeyHolder.GetInt(590212) - 1) {}
                        args(AppHelpers.ManifestKeyHolder.GetInt(590216)) = AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(128439))
                        copyBack = New Boolean(AppHelpers.ManifestKeyHolder.GetInt(590220) - 1) {}
                        copyBack(AppHelpers.ManifestKeyHolder.GetInt(590224)) = AppHelpers.ManifestKeyHolder.GetInt(590228) <> 0
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(node), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.ManifestKeyHolder.GetInt(590232) <> 0)
                        If copyBack(AppHelpers.ManifestKeyHolder.GetInt(590236)) Then
                            AppHelpers.RowValueWriter.SetRowValue(row, AppHelpers.ManifestDataHolder.GetString2(128439), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.ManifestKeyHolder.GetInt(590240)))))
                        End If

                        ' Same pattern as the previous call, for the next row column.
                        args = New Object(AppHelpers.ManifestKeyHolder.GetInt(590244) - 1) {}
                        args(AppHelpers.ManifestKeyHolder.GetInt(590248)) = AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(219702))
                        copyBack = New Boolean(AppHelpers.ManifestKeyHolder.GetInt(590252) - 1) {}
                        copyBack(AppHelpers.ManifestKeyHolder.GetInt(590256)) = AppHelpers.ManifestKeyHolder.GetInt(590260) <> 0
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(node), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, AppHelpers.ManifestKeyHolder.GetInt(590264) <> 0)
                        If copyBack(AppHelpers.ManifestKeyHolder.GetInt(590268)) Then
                            AppHelpers.RowValueWriter.SetRowValue(row, AppHelpers.ManifestDataHolder.GetString2(219702), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.ManifestKeyHolder.GetInt(590272)))))
                        End If

                        ' As in the mapped branch, the tested column is sent through the first
                        ' member name, with copy-back into the row.
                        args = New Object(AppHelpers.ManifestKeyHolder.GetInt(590276) - 1) {}
                        args(AppHelpers.ManifestKeyHolder.GetInt(590280)) = AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(218176))
                        copyBack = New Boolean(AppHelpers.ManifestKeyHolder.GetInt(590284) - 1) {}
                        copyBack(AppHelpers.ManifestKeyHolder.GetInt(590288)) = AppHelpers.ManifestKeyHolder.GetInt(590292) <> 0
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(node), Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, AppHelpers.ManifestKeyHolder.GetInt(590296) <> 0)
                        If copyBack(AppHelpers.ManifestKeyHolder.GetInt(590300)) Then
                            AppHelpers.RowValueWriter.SetRowValue(row, AppHelpers.ManifestDataHolder.GetString2(218176), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.ManifestKeyHolder.GetInt(590304)))))
                        End If

                        ' A key-holder constant takes the place of the third mapping field.
                        args = New Object(AppHelpers.ManifestKeyHolder.GetInt(590308) - 1) {}
                        args(AppHelpers.ManifestKeyHolder.GetInt(590312)) = AppHelpers.ManifestKeyHolder.GetInt(590316)
                        AppHelpers.MemberInvoker.CallMember(AppHelpers.NodeAccessor.GetCells(node), Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, AppHelpers.ManifestKeyHolder.GetInt(590320) <> 0)

                        ' With no mapping text available, the cell is always derived by stripping
                        ' the five substrings from the other cell.
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.ManifestKeyHolder.GetInt(590324)), AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.ManifestKeyHolder.GetInt(590328)))))), AppHelpers.ManifestDataHolder.GetString2(218113), ""), AppHelpers.ManifestDataHolder.GetString2(75870), ""), AppHelpers.ManifestDataHolder.GetString2(218134), ""), AppHelpers.ManifestDataHolder.GetString2(218159), ""), AppHelpers.ManifestDataHolder.GetString2(218000), ""))
                    End If

                    ' Runs after both branches, so the lookup sees the cells already written for
                    ' this node.
                    FillNodeCellFromLookup(node)
                    ' Each Contains result becomes 1 or 0 and is compared with its own key-holder
                    ' value. Because And is used rather than AndAlso, all three tests are
                    ' evaluated. The style call runs only when all three comparisons hold.
                    If If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.ManifestDataHolder.GetString2(129509)), 1, 0) = AppHelpers.ManifestKeyHolder.GetInt(590332) And If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.ManifestDataHolder.GetString2(158472)), 1, 0) = AppHelpers.ManifestKeyHolder.GetInt(590336) And If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.ManifestDataHolder.GetString2(158501)), 1, 0) = AppHelpers.ManifestKeyHolder.GetInt(590340) Then
                        ' Passes the node's default cell style, together with a color from
                        ' NodeStyleColorProvider, to ChildNodeAdder.
                        AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(node), AppHelpers.NodeStyleColorProvider.CreateDefault())
                    End If
                    ' True when the key form of a node cell contains the normalised fixed key.
                    Dim cellMatches As Boolean = AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.ManifestKeyHolder.GetInt(590344))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(368631)))

                    ' Reads one cell through a late-bound index with a key-holder index. Its key
                    ' form decides whether this node is recorded in _levelLookup.
                    Dim indexArgs As Object() = New Object(AppHelpers.ManifestKeyHolder.GetInt(590348) - 1) {}
                    indexArgs(AppHelpers.ManifestKeyHolder.GetInt(590352)) = AppHelpers.ManifestKeyHolder.GetInt(590356)
                    ' An entry is added only when the key is absent. The first node with a given
                    ' key keeps its FullIndexPath, and later nodes with the same key never replace
                    ' it.
                    If AppHelpers.HashLookup.GetValue(_levelLookup, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(node), indexArgs, Nothing))) Is Nothing Then
                        indexArgs = New Object(AppHelpers.ManifestKeyHolder.GetInt(590360) - 1) {}
                        indexArgs(AppHelpers.ManifestKeyHolder.GetInt(590364)) = AppHelpers.ManifestKeyHolder.GetInt(590368)
                        ' The index arguments are rebuilt before reading the cell a second time,
                        ' because a fresh array is created for each late-bound access.
                        AppHelpers.HashAdder.AddEntry(_levelLookup, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(node), indexArgs, Nothing)), tgv_Taxonomy.FullIndexPath(node))
                    End If
                    ' _nodePathsByKey maps each id from the row to the index path of the first
                    ' node built for it.
                    If AppHelpers.HashLookup.GetValue(_nodePathsByKey, AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                        AppHelpers.HashAdder.AddEntry(_nodePathsByKey, AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(node))
                    Else
                        ' A repeated id is not stored again. Instead, one text line is appended to
                        ' _labelBuilder: the id, a separator, the row's field, the separator, the
                        ' parent node's cell, and a closing string.
                        AppHelpers.TextAppender.Append(_labelBuilder, AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(26016)), AppHelpers.ManifestDataHolder.GetString2(43338)), AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(21130))), AppHelpers.ManifestDataHolder.GetString2(43338)), AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(node.Parent.Cells, AppHelpers.ManifestKeyHolder.GetInt(590372)))), AppHelpers.ManifestDataHolder.GetString2(58765)))
                    End If

                    Dim labelRow As DataRow
                    Try
                        ' The cell is emptied before the lookup, so a missing label row or a
                        ' failed lookup leaves it blank.
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.ManifestKeyHolder.GetInt(590376)), "")
                        indexArgs = New Object(AppHelpers.ManifestKeyHolder.GetInt(590380) - 1) {}
                        indexArgs(AppHelpers.ManifestKeyHolder.GetInt(590384)) = AppHelpers.ManifestKeyHolder.GetInt(590388)
                        ' Looks up a label row by a node cell value together with
                        ' AppSettings.Original. The count is checked before indexing, so an empty
                        ' result skips the write instead of failing.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(node), indexArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original)).Length > AppHelpers.ManifestKeyHolder.GetInt(590392) Then
                            indexArgs = New Object(AppHelpers.ManifestKeyHolder.GetInt(590396) - 1) {}
                            indexArgs(AppHelpers.ManifestKeyHolder.GetInt(590400)) = AppHelpers.ManifestKeyHolder.GetInt(590404)
                            labelRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(node), indexArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original))(AppHelpers.ManifestKeyHolder.GetInt(590408))
                            ' Only the first matching label row is used. Its column text is
                            ' cleaned and written as a string.
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.ManifestKeyHolder.GetInt(590412)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(labelRow, AppHelpers.ManifestDataHolder.GetString2(19943))))))
                        End If
                    Catch ex As Exception
                        ' A failure in the first label lookup is logged and recovered from. The
                        ' node then goes on to the second lookup with this cell left blank.
                        AppHelpers.ErrorLogger.LogException(ex)
                        AppHelpers.ErrorHandler.Recover()
                    End Try

                    Dim currentLabelRow As DataRow
                    Try
                        ' This repeats the label lookup with AppSettings.Current into a separate
                        ' cell. The two cells show the two label sets side by side.
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.ManifestKeyHolder.GetInt(590416)), "")
                        indexArgs = New Object(AppHelpers.ManifestKeyHolder.GetInt(590420) - 1) {}
                        indexArgs(AppHelpers.ManifestKeyHolder.GetInt(590424)) = AppHelpers.ManifestKeyHolder.GetInt(590428)
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(node), indexArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current)).Length > AppHelpers.ManifestKeyHolder.GetInt(590432) Then
                            indexArgs = New Object(AppHelpers.ManifestKeyHolder.GetInt(590436) - 1) {}
                            indexArgs(AppHelpers.ManifestKeyHolder.GetInt(590440)) = AppHelpers.ManifestKeyHolder.GetInt(590444)
                            currentLabelRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(node), indexArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current))(AppHelpers.ManifestKeyHolder.GetInt(590448))
                            ' Written only when the Current filter finds a row. Otherwise the
                            ' cleared value remains.
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.ManifestKeyHolder.GetInt(590452)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(currentLabelRow, AppHelpers.ManifestDataHolder.GetString2(19943))))))
                        End If
                    Catch ex As Exception
                        ' Handled like the first lookup, so one failing label lookup does not stop
                        ' the amount sums below.
                        AppHelpers.ErrorLogger.LogException(ex)
                        AppHelpers.ErrorHandler.Recover()
                    End Try

                    indexArgs = New Object(AppHelpers.ManifestKeyHolder.GetInt(590456) - 1) {}
                    indexArgs(AppHelpers.ManifestKeyHolder.GetInt(590460)) = AppHelpers.ManifestKeyHolder.GetInt(590464)
                    ' Selects every amount row for the node's cell value under
                    ' AppSettings.Original.
                    Dim originalRows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(node), indexArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original))
                    Dim originalRow As DataRow
                    For k As Integer = AppHelpers.ManifestKeyHolder.GetInt(590468) To originalRows.Length - 1 Step AppHelpers.ManifestKeyHolder.GetInt(590480)
                        originalRow = originalRows(k)
                        ' Adds each row's amount to the running value in the cell, converting both
                        ' to Double. For example, if the cell holds 10 and two rows carry 5 and
                        ' 2.5, the cell ends at 17.5. With no matching rows, the cell is left as
                        ' it was.
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.ManifestKeyHolder.GetInt(590472)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.ManifestKeyHolder.GetInt(590476))))) + AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(originalRow, AppHelpers.ManifestDataHolder.GetString2(21383)))))
                    Next

                    indexArgs = New Object(AppHelpers.ManifestKeyHolder.GetInt(590484) - 1) {}
                    indexArgs(AppHelpers.ManifestKeyHolder.GetInt(590488)) = AppHelpers.ManifestKeyHolder.GetInt(590492)
                    ' The same summation is done under AppSettings.Current, into its own cell, so
                    ' the two totals build up independently.
                    Dim currentRows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ModelDataSet), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(node), indexArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current))
                    For k As Integer = AppHelpers.ManifestKeyHolder.GetInt(590496) To currentRows.Length - 1 Step AppHelpers.ManifestKeyHolder.GetInt(590508)
                        Dim currentRow As DataRow = currentRows(k)
                        ' Reads the cell on every pass, so the total grows row by row rather than
                        ' being held in a local variable.
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.ManifestKeyHolder.GetInt(590500)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.ManifestKeyHolder.GetInt(590504))))) + AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(currentRow, AppHelpers.ManifestDataHolder.GetString2(21383)))))
                    Next

                    ' The counter is advanced once per node, before the dt_taxonomy row is built.
                    ' The new value is that row's number and is also passed down to the recursive
                    ' call.
                    _rowCounter += AppHelpers.ManifestKeyHolder.GetInt(590512)
                    ' dt_taxonomy is filled in the same order in which nodes are built. Its rows
                    ' follow the depth-first order of the grid.
                    Dim taxonomyRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(dt_taxonomy)
                    ' The array is sized by the key holder. Each slot index below also comes from
                    ' the key holder, so the column order depends on those values rather than on
                    ' the order of the assignments.
                    Dim rowValues As Object() = New Object(AppHelpers.ManifestKeyHolder.GetInt(590516) - 1) {}
                    rowValues(AppHelpers.ManifestKeyHolder.GetInt(590520)) = _rowCounter
                    ' Both the id and another numeric row field are stored as Double. A
                    ' non-numeric value there throws and lands in the per-child Catch.
                    rowValues(AppHelpers.ManifestKeyHolder.GetInt(590524)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(26016))))
                    indexArgs = New Object(AppHelpers.ManifestKeyHolder.GetInt(590532) - 1) {}
                    indexArgs(AppHelpers.ManifestKeyHolder.GetInt(590536)) = AppHelpers.ManifestKeyHolder.GetInt(590540)
                    ' Takes a cell of node.Parent through the late-bound index, so the dt_taxonomy
                    ' row records a value from the parent node.
                    rowValues(AppHelpers.ManifestKeyHolder.GetInt(590528)) = AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(node.Parent), indexArgs, Nothing)
                    rowValues(AppHelpers.ManifestKeyHolder.GetInt(590544)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(128536))))
                    rowValues(AppHelpers.ManifestKeyHolder.GetInt(590548)) = AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(21130))
                    rowValues(AppHelpers.ManifestKeyHolder.GetInt(590552)) = AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(128399))
                    rowValues(AppHelpers.ManifestKeyHolder.GetInt(590556)) = AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(28060))
                    indexArgs = New Object(AppHelpers.ManifestKeyHolder.GetInt(590564) - 1) {}
                    indexArgs(AppHelpers.ManifestKeyHolder.GetInt(590568)) = AppHelpers.ManifestKeyHolder.GetInt(590572)
                    rowValues(AppHelpers.ManifestKeyHolder.GetInt(590560)) = AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(node), indexArgs, Nothing)
                    ' The two tags are stored as they arrived, and an empty string goes into the
                    ' slot between them.
                    rowValues(AppHelpers.ManifestKeyHolder.GetInt(590576)) = firstTag
                    rowValues(AppHelpers.ManifestKeyHolder.GetInt(590580)) = ""
                    rowValues(AppHelpers.ManifestKeyHolder.GetInt(590584)) = secondTag
                    ' The node's summed amount cell is formatted as a number before it is stored.
                    rowValues(AppHelpers.ManifestKeyHolder.GetInt(590588)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.ManifestKeyHolder.GetInt(590592))))))
                    rowValues(AppHelpers.ManifestKeyHolder.GetInt(590596)) = AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(27604))
                    ' A parent cell value, read through CellAccessor, is the last value stored.
                    rowValues(AppHelpers.ManifestKeyHolder.GetInt(590600)) = AppHelpers.CellAccessor.GetValue(AppHelpers.CellCollectionAccessor.GetCell(node.Parent.Cells, AppHelpers.ManifestKeyHolder.GetInt(590604)))
                    ' Adds the assembled values to dt_taxonomy as a new row.
                    AppHelpers.RowAdder.AddRow(taxonomyRows, rowValues)
                    ' Changes are accepted after every added row, so the rows of dt_taxonomy do
                    ' not stay pending between nodes.
                    AppHelpers.TableChangesAccepter.AcceptChanges(dt_taxonomy)

                    ' Recurses with the row's id as the new parent id, so the tree depth equals
                    ' the depth of the nesting in sourceTable. If the parent ids form a cycle,
                    ' this recursion has no end, so the data must be a tree.
                    AddTaxonomyNodes(node, AppHelpers.IntConverter.ToInteger(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(26016))), sourceTable, _rowCounter, firstTag, secondTag) 'add recursively to children
                    ' Checked after the recursion returns, so HasChildren reflects the subtree
                    ' just built. Nodes with children get the default style again.
                    If node.HasChildren Then
                        AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(node), AppHelpers.NodeStyleColorProvider.CreateDefault())
                    End If
                Catch ex As Exception
                    ' Any error for this child, including one thrown in its subtree, is logged
                    ' here. Recovery then runs and the loop continues with the next sibling.
                    AppHelpers.ErrorLogger.LogException(ex)
                    AppHelpers.ErrorHandler.Recover()
                End Try
            Next
        End If
    End Sub

End Class
