' Fills the taxonomy tree grid from a DataTable of parent and child rows, starting at a given node
' and recursing through every row whose parent column matches that node's key. Each new grid node
' is filled through late-bound calls on its cell collection, enriched from a matching row in an
' App.AppSettings.ExportData table, given running totals from another ExportData table, and
' recorded as a row in dt_taxonomy. The method shares _rowCounter, _fullPathTable, _sheetIndex and
' dt_taxonomy with the rest of the form, and hands work to BuildTaxonomyTree and LoadNodeValue. A
' node that gains children is restyled through App.ChildNodeAdder once its subtree has been built.
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports DevExpress.Spreadsheet
Imports unvell.ReoGrid.Events
Imports System.ComponentModel

Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

#Region "Load Taxonomy"
    ''' <summary>
    ''' Builds the subtree under node for the rows whose parent column equals parentKey. parentText
    ''' is this call's own copy, and copy-back can change it, so a change made while one row is
    ''' filled is seen by the next sibling row. depth passes unchanged into every recursion and only
    ''' controls the hand-off to BuildTaxonomyTree. parentLevel receives the _rowCounter of the
    ''' enclosing node's dt_taxonomy row. sheetName and filterKey are copied into each dt_taxonomy
    ''' row. The method returns nothing. Its results are the grid nodes, dt_taxonomy rows and
    ''' _fullPathTable entries it adds.
    ''' </summary>
    Private Sub AddTaxonomyNodes(node As AdvancedDataGridView.TreeGridNode, parentKey As Integer, table As DataTable, parentText As String, Optional depth As Integer = 2, Optional parentLevel As Integer = 0, Optional sheetName As String = "", Optional filterKey As String = "")
        ' A node that already has children is not looked up in the table. Each existing child is
        ' visited instead, with the same parentKey and parentText. Only childless nodes reach the
        ' table lookups in the other two branches.
        If node.HasChildren Then
            For Each childNode As AdvancedDataGridView.TreeGridNode In node.Nodes
                ' The recursion runs before the styling below, so the test that follows sees any
                ' children the visit added.
                AddTaxonomyNodes(childNode, parentKey, table, parentText, depth, parentLevel, sheetName, filterKey)
                If childNode.HasChildren Then
                    ' Restyling uses the child's default cell style and a fresh default colour
                    ' from App.NodeStyleColorProvider. A child that is still childless after its
                    ' visit keeps its current style.
                    App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(childNode), App.NodeStyleColorProvider.CreateDefault())
                End If
            Next
        ElseIf App.RowSelector2.Select(table, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(26021), App.IndexFormatter.ToText(parentKey))).Length = App.ManifestKeyHolder.GetInt(218372) Then
            AddTaxonomyNodes(node, App.IntConverter.ToInteger(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(table, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(26021), App.IndexFormatter.ToText(parentKey)))(App.ManifestKeyHolder.GetInt(218376)), App.ManifestDataHolder.GetString2(26016))), table, parentText, depth, parentLevel, sheetName, filterKey)
            ' The inner call may have given node its first children, so the style is applied only
            ' afterwards.
            If node.HasChildren Then
                App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(node), App.NodeStyleColorProvider.CreateDefault())
            End If
        Else
            ' When the count equals a different manifest value and depth equals a manifest value,
            ' the work goes to BuildTaxonomyTree. It receives the form's _sheetIndex, this call's
            ' parentLevel and filterKey, and the text of one cell of node. Exit Sub then skips the
            ' row loop. If only one of the two tests holds, the loop below still runs.
            If App.RowSelector2.Select(table, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(26021), App.IndexFormatter.ToText(parentKey))).Length = App.ManifestKeyHolder.GetInt(218380) And depth = App.ManifestKeyHolder.GetInt(218384) Then
                ' The cell text passes through App.CellValueReader and App.StringConverter before
                ' it is handed on. The cell is chosen by a manifest index.
                BuildTaxonomyTree(node, _sheetIndex, table, parentLevel, App.StringConverter.ToText(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(218388)))), filterKey)
                Exit Sub
            End If
            ' Each child row of parentKey becomes one grid node. Rows are taken in the order that
            ' results from the third manifest argument passed to App.RowSelector.SelectRows. All
            ' work for a row sits in the Try below, so a failure ends only that row and its
            ' subtree.
            For Each row As DataRow In App.RowSelector.SelectRows(table, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(26021), App.IndexFormatter.ToText(parentKey)), App.ManifestDataHolder.GetString2(128608))
                ' An exception while filling one row is logged. A node whose dt_taxonomy row was
                ' not stored yet is removed from the grid again, and the loop goes on with the
                ' next sibling row.
                Dim addedAt As Integer = node.Nodes.Count
                ' rowStored turns true only once dt_taxonomy holds the row. A failure after that
                ' point, including one thrown out of the recursive call, leaves the node in the
                ' grid, so every stored dt_taxonomy row keeps its node.
                Dim rowStored As Boolean = False
                Try
                    ' The new node starts with one cell value taken from the row. The array length
                    ' and the slot both come from manifest values, and every other slot stays
                    ' Nothing.
                    Dim values As Object() = New Object(App.ManifestKeyHolder.GetInt(218404) - 1) {}
                    values(App.ManifestKeyHolder.GetInt(218408)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(21130))
                    node.Nodes.Add(values)
                    ' The node just added is fetched back by counting from the end of node.Nodes.
                    ' This depends on Add appending it as the last child.
                    Dim newNode As AdvancedDataGridView.TreeGridNode = node.Nodes(node.Nodes.Count - App.ManifestKeyHolder.GetInt(218412))
                    ' Each node gets its own tag object from App.ListFactory.CreateStyle before
                    ' any of its cells is written.
                    App.NodeTagSetter.SetTag(newNode, App.ListFactory.CreateStyle())

                    Dim nodeKey As String
                    ' Every args and copyBack pair below follows one pattern. copyBack marks the
                    ' argument slot that may be written back, and App.MemberInvoker.CallMember
                    ' receives both arrays. When the slot's flag is true afterwards, the slot's
                    ' value is copied back into the variable or row field it came from. The
                    ' manifest member name passed decides which of two late-bound members of the
                    ' cell collection is called.
                    Dim args As Object() = New Object(App.ManifestKeyHolder.GetInt(218416) - 1) {}
                    args(App.ManifestKeyHolder.GetInt(218420)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(26016))
                    Dim copyBack As Boolean() = New Boolean(App.ManifestKeyHolder.GetInt(218424) - 1) {}
                    copyBack(App.ManifestKeyHolder.GetInt(218428)) = App.ManifestKeyHolder.GetInt(218432) <> 0
                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(218436) <> 0)
                    ' If the flag is set, the returned value is unwrapped twice and stored back
                    ' into the row's key column. The DataRow is therefore written to as well as
                    ' read.
                    If copyBack(App.ManifestKeyHolder.GetInt(218440)) Then
                        App.RowValueWriter.SetRowValue(row, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(218444)))))
                    End If

                    Dim callArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(218448) - 1) {}
                    callArgs(App.ManifestKeyHolder.GetInt(218452)) = App.ManifestKeyHolder.GetInt(218456)
                    ' nodeKey is read with a late-bound indexed get on the cells, after the key
                    ' was passed in above. It therefore holds whatever that call left there, not
                    ' the raw row field.
                    nodeKey = App.StringConverter.ToText(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(newNode), callArgs, Nothing))
                    ' A cell receives the row's label column after App.KeyConverter,
                    ' App.StringConverter2 and App.TextNormalizer. Further down it may be
                    ' overwritten by the ExportData label or by a stripped form of a cell's text.
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(newNode.Cells, App.ManifestKeyHolder.GetInt(218460)), App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(27604))))))

                    Dim taxRow As DataRow
                    ' An ExportData table named by the manifest is searched with a filter built
                    ' from a key column, nodeKey and a third manifest string. If more rows are
                    ' found than a manifest value, the row at a manifest index becomes taxRow and
                    ' supplies extra values for the node. Otherwise the Else branch fills the same
                    ' places with manifest constants. The same Select runs twice.
                    If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(218055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(nodeKey), App.ManifestDataHolder.GetString2(12688))).Length > App.ManifestKeyHolder.GetInt(218464) Then
                        taxRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(218055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(nodeKey), App.ManifestDataHolder.GetString2(12688)))(App.ManifestKeyHolder.GetInt(218468))

                        ' Three cases decide how parentText reaches the cells. If one row column,
                        ' formatted, equals a manifest constant, the first member name is used. If
                        ' parentText equals either of two manifest strings, a fixed manifest
                        ' string is written instead. Any other text goes through the second member
                        ' name. Only the first and last cases can change parentText through
                        ' copy-back.
                        If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(219702))))) = App.ManifestKeyHolder.GetConstant(218472) Then
                            args = New Object(App.ManifestKeyHolder.GetInt(218480) - 1) {}
                            args(App.ManifestKeyHolder.GetInt(218484)) = parentText
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(218488) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(218492)) = App.ManifestKeyHolder.GetInt(218496) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(218500) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(218504)) Then
                                ' The copied-back value is converted to String through
                                ' App.ValueTypeChanger, with the type resolved from the String
                                ' type handle, before it replaces parentText.
                                parentText = DirectCast(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(218508))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If
                        ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(parentText)), App.ManifestDataHolder.GetString2(368621), App.ManifestKeyHolder.GetInt(218512) <> 0) = 0 Then
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(218516) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(218520)) = App.ManifestDataHolder.GetString2(218228)
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(218524) <> 0)
                        ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(parentText)), App.ManifestDataHolder.GetString2(368626), App.ManifestKeyHolder.GetInt(218528) <> 0) = 0 Then
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(218532) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(218536)) = App.ManifestDataHolder.GetString2(218210)
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(218540) <> 0)
                        Else
                            args = New Object(App.ManifestKeyHolder.GetInt(218544) - 1) {}
                            args(App.ManifestKeyHolder.GetInt(218548)) = parentText
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(218552) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(218556)) = App.ManifestKeyHolder.GetInt(218560) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(218564) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(218568)) Then
                                parentText = DirectCast(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(218572))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If
                        End If

                        ' The taxRow values pass through App.ValueUnwrapper,
                        ' App.SessionState.Clean and App.NumberConverter.Format before they are
                        ' handed to the cell call. These calls pass no copy-back array, so nothing
                        ' flows back from them.
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(218576) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(218580)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(taxRow, App.ManifestDataHolder.GetString2(19812)))))
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(218584) <> 0)

                        callArgs = New Object(App.ManifestKeyHolder.GetInt(218588) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(218592)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(taxRow, App.ManifestDataHolder.GetString2(21098)))))
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(218596) <> 0)

                        ' nodeKey is written into the cells and may come back changed. The
                        ' _fullPathTable and amount lookups further down read the key from the
                        ' cells again rather than from this variable.
                        args = New Object(App.ManifestKeyHolder.GetInt(218600) - 1) {}
                        args(App.ManifestKeyHolder.GetInt(218604)) = nodeKey
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(218608) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(218612)) = App.ManifestKeyHolder.GetInt(218616) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(218620) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(218624)) Then
                            nodeKey = DirectCast(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(218628))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        ' These row fields travel both ways. A value that comes back through
                        ' copy-back is stored into the DataRow with
                        ' App.RowValueWriter.SetRowValue.
                        args = New Object(App.ManifestKeyHolder.GetInt(218632) - 1) {}
                        args(App.ManifestKeyHolder.GetInt(218636)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(128439))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(218640) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(218644)) = App.ManifestKeyHolder.GetInt(218648) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(218652) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(218656)) Then
                            App.RowValueWriter.SetRowValue(row, App.ManifestDataHolder.GetString2(128439), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(218660)))))
                        End If

                        args = New Object(App.ManifestKeyHolder.GetInt(218664) - 1) {}
                        args(App.ManifestKeyHolder.GetInt(218668)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(219702))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(218672) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(218676)) = App.ManifestKeyHolder.GetInt(218680) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(218684) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(218688)) Then
                            App.RowValueWriter.SetRowValue(row, App.ManifestDataHolder.GetString2(219702), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(218692)))))
                        End If

                        ' parentText is written a second time, now with the second member name. A
                        ' change made here also reaches later sibling rows in this loop.
                        args = New Object(App.ManifestKeyHolder.GetInt(218696) - 1) {}
                        args(App.ManifestKeyHolder.GetInt(218700)) = parentText
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(218704) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(218708)) = App.ManifestKeyHolder.GetInt(218712) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(218716) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(218720)) Then
                            parentText = DirectCast(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(218724))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        ' A third taxRow field is written without copy-back, after the same
                        ' cleaning and formatting as the two before it.
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(218728) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(218732)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(taxRow, App.ManifestDataHolder.GetString2(148082)))))
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(218736) <> 0)

                        ' When taxRow's label is non-empty after cleaning, the label cell takes
                        ' it. Otherwise the text of a cell has five manifest substrings removed in
                        ' turn, each replaced by an empty string, and the result goes to the label
                        ' cell. Example: if that text reads AxBy, where x and y are two of those
                        ' substrings, the cell receives AB.
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(taxRow, App.ManifestDataHolder.GetString2(27604))))), "", App.ManifestKeyHolder.GetInt(218740) <> 0) <> 0 Then
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(newNode.Cells, App.ManifestKeyHolder.GetInt(218744)), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(taxRow, App.ManifestDataHolder.GetString2(27604))))))
                        Else
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(newNode.Cells, App.ManifestKeyHolder.GetInt(218748)), App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(newNode.Cells, App.ManifestKeyHolder.GetInt(218752)))))), App.ManifestDataHolder.GetString2(218113), ""), App.ManifestDataHolder.GetString2(75870), ""), App.ManifestDataHolder.GetString2(218134), ""), App.ManifestDataHolder.GetString2(218159), ""), App.ManifestDataHolder.GetString2(218000), ""))
                        End If
                    Else
                        ' Without a taxRow the same sequence runs. The places that taxRow fills in
                        ' the other branch get manifest integers instead. The label is always
                        ' built by stripping the five substrings and never comes from ExportData.
                        If App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(219702))))) = App.ManifestKeyHolder.GetConstant(218756) Then
                            args = New Object(App.ManifestKeyHolder.GetInt(218764) - 1) {}
                            args(App.ManifestKeyHolder.GetInt(218768)) = parentText
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(218772) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(218776)) = App.ManifestKeyHolder.GetInt(218780) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(218784) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(218788)) Then
                                parentText = DirectCast(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(218792))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If
                        ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(parentText)), App.ManifestDataHolder.GetString2(368621), App.ManifestKeyHolder.GetInt(218796) <> 0) = 0 Then
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(218800) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(218804)) = App.ManifestDataHolder.GetString2(218228)
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(218808) <> 0)
                        ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(parentText)), App.ManifestDataHolder.GetString2(368626), App.ManifestKeyHolder.GetInt(218812) <> 0) = 0 Then
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(218816) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(218820)) = App.ManifestDataHolder.GetString2(218210)
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(218824) <> 0)
                        Else
                            args = New Object(App.ManifestKeyHolder.GetInt(218828) - 1) {}
                            args(App.ManifestKeyHolder.GetInt(218832)) = parentText
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(218836) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(218840)) = App.ManifestKeyHolder.GetInt(218844) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(218848) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(218852)) Then
                                parentText = DirectCast(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(218856))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If
                        End If

                        ' These two calls write fixed manifest integers where the taxRow branch
                        ' writes the two formatted taxRow fields.
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(218860) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(218864)) = App.ManifestKeyHolder.GetInt(218868)
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(218872) <> 0)

                        callArgs = New Object(App.ManifestKeyHolder.GetInt(218876) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(218880)) = App.ManifestKeyHolder.GetInt(218884)
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(218888) <> 0)

                        args = New Object(App.ManifestKeyHolder.GetInt(218892) - 1) {}
                        args(App.ManifestKeyHolder.GetInt(218896)) = nodeKey
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(218900) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(218904)) = App.ManifestKeyHolder.GetInt(218908) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(218912) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(218916)) Then
                            nodeKey = DirectCast(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(218920))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        args = New Object(App.ManifestKeyHolder.GetInt(218924) - 1) {}
                        args(App.ManifestKeyHolder.GetInt(218928)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(128439))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(218932) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(218936)) = App.ManifestKeyHolder.GetInt(218940) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(218944) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(218948)) Then
                            App.RowValueWriter.SetRowValue(row, App.ManifestDataHolder.GetString2(128439), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(218952)))))
                        End If

                        args = New Object(App.ManifestKeyHolder.GetInt(218956) - 1) {}
                        args(App.ManifestKeyHolder.GetInt(218960)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(219702))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(218964) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(218968)) = App.ManifestKeyHolder.GetInt(218972) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(218976) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(218980)) Then
                            App.RowValueWriter.SetRowValue(row, App.ManifestDataHolder.GetString2(219702), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(218984)))))
                        End If

                        args = New Object(App.ManifestKeyHolder.GetInt(218988) - 1) {}
                        args(App.ManifestKeyHolder.GetInt(218992)) = parentText
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(218996) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(219000)) = App.ManifestKeyHolder.GetInt(219004) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(219008) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(219012)) Then
                            parentText = DirectCast(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(219016))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        ' A manifest integer takes the place of taxRow's third field here, again
                        ' without copy-back.
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(219020) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(219024)) = App.ManifestKeyHolder.GetInt(219028)
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(newNode), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(219032) <> 0)

                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(newNode.Cells, App.ManifestKeyHolder.GetInt(219036)), App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(newNode.Cells, App.ManifestKeyHolder.GetInt(219040)))))), App.ManifestDataHolder.GetString2(218113), ""), App.ManifestDataHolder.GetString2(75870), ""), App.ManifestDataHolder.GetString2(218134), ""), App.ManifestDataHolder.GetString2(218159), ""), App.ManifestDataHolder.GetString2(218000), ""))
                    End If

                    ' LoadNodeValue runs after the cells are filled and before the amount sums and
                    ' the dt_taxonomy row are built. Any cell value it sets is visible to the
                    ' reads below.
                    LoadNodeValue(newNode)

                    ' The node is styled as a header when three Contains tests on one cleaned and
                    ' normalised row column each give the manifest result, where 1 means found and
                    ' 0 means not found. And does not short-circuit, so all three tests run and
                    ' the column is read three times.
                    If If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(129509)), 1, 0) = App.ManifestKeyHolder.GetInt(219044) And If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(158472)), 1, 0) = App.ManifestKeyHolder.GetInt(219048) And If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(158501)), 1, 0) = App.ManifestKeyHolder.GetInt(219052) Then
                        App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(newNode), App.NodeStyleColorProvider.CreateDefault())
                    End If

                    callArgs = New Object(App.ManifestKeyHolder.GetInt(219060) - 1) {}
                    callArgs(App.ManifestKeyHolder.GetInt(219064)) = App.ManifestKeyHolder.GetInt(219068)
                    ' _fullPathTable maps a key read from the cells to the node's full index path
                    ' in tgv_Taxonomy. Only the first node seen for a key is recorded, and a later
                    ' node with the same key leaves the earlier path in place.
                    If App.HashLookup.GetValue(_fullPathTable, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(newNode), callArgs, Nothing))) Is Nothing Then
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(219072) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(219076)) = App.ManifestKeyHolder.GetInt(219080)
                        App.HashAdder.AddEntry(_fullPathTable, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(newNode), callArgs, Nothing)), tgv_Taxonomy.FullIndexPath(newNode))
                    End If

                    callArgs = New Object(App.ManifestKeyHolder.GetInt(219084) - 1) {}
                    callArgs(App.ManifestKeyHolder.GetInt(219088)) = App.ManifestKeyHolder.GetInt(219092)
                    ' Each ExportData amount row that matches the node's key, with
                    ' App.AppSettings.DefaultDateFormat as the second filter value, is added onto
                    ' a cell as a Double. Example: a cell holding 10, with matching rows of 5 and
                    ' 7, ends at 22. With no matching rows the cell is untouched.
                    For Each amountRow As DataRow In App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(newNode), callArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultDateFormat))
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(newNode.Cells, App.ManifestKeyHolder.GetInt(219100)), App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(newNode.Cells, App.ManifestKeyHolder.GetInt(219104))))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(amountRow, App.ManifestDataHolder.GetString2(21383)))))
                    Next

                    callArgs = New Object(App.ManifestKeyHolder.GetInt(219112) - 1) {}
                    callArgs(App.ManifestKeyHolder.GetInt(219116)) = App.ManifestKeyHolder.GetInt(219120)
                    ' The same sum is made a second time, with App.AppSettings.DefaultNumberFormat
                    ' as the filter value and into a cell chosen by another manifest index. The
                    ' key is read from the cells once per loop, when the filter is built.
                    For Each amountRow As DataRow In App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(newNode), callArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultNumberFormat))
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(newNode.Cells, App.ManifestKeyHolder.GetInt(219128)), App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(newNode.Cells, App.ManifestKeyHolder.GetInt(219132))))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(amountRow, App.ManifestDataHolder.GetString2(21383)))))
                    Next

                    ' _rowCounter numbers dt_taxonomy rows across the whole form. It advances
                    ' before the row is built, so the value stored here is also the parentLevel
                    ' passed to this node's children, which links each child row to this one.
                    _rowCounter += App.ManifestKeyHolder.GetInt(219140)

                    ' The dt_taxonomy row gathers the counter, the row's key and another numeric
                    ' field as Doubles, the parentLevel received, several row fields, a key read
                    ' from the cells, an empty string, sheetName, filterKey, a formatted cell
                    ' value and the label column. Slot positions and the array length come from
                    ' manifest values. An exception from any conversion here comes before
                    ' rowStored is set, so the node is removed again.
                    Dim rowValues As Object() = New Object(App.ManifestKeyHolder.GetInt(219144) - 1) {}
                    rowValues(App.ManifestKeyHolder.GetInt(219148)) = _rowCounter
                    rowValues(App.ManifestKeyHolder.GetInt(219152)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(26016))))
                    rowValues(App.ManifestKeyHolder.GetInt(219156)) = parentLevel
                    rowValues(App.ManifestKeyHolder.GetInt(219160)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(128536))))
                    rowValues(App.ManifestKeyHolder.GetInt(219164)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(21130))
                    rowValues(App.ManifestKeyHolder.GetInt(219168)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(128399))
                    rowValues(App.ManifestKeyHolder.GetInt(219172)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(28060))
                    callArgs = New Object(App.ManifestKeyHolder.GetInt(219180) - 1) {}
                    callArgs(App.ManifestKeyHolder.GetInt(219184)) = App.ManifestKeyHolder.GetInt(219188)
                    rowValues(App.ManifestKeyHolder.GetInt(219176)) = App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(newNode), callArgs, Nothing)
                    rowValues(App.ManifestKeyHolder.GetInt(219192)) = ""
                    rowValues(App.ManifestKeyHolder.GetInt(219196)) = sheetName
                    rowValues(App.ManifestKeyHolder.GetInt(219200)) = filterKey
                    rowValues(App.ManifestKeyHolder.GetInt(219204)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(newNode.Cells, App.ManifestKeyHolder.GetInt(219208))))))
                    rowValues(App.ManifestKeyHolder.GetInt(219212)) = App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(27604))
                    App.RowAdder.AddRow(App.RowCollectionProvider.GetRows(dt_taxonomy), rowValues)
                    rowStored = True
                    App.TableChangesAccepter.AcceptChanges(dt_taxonomy)

                    callArgs = New Object(App.ManifestKeyHolder.GetInt(219216) - 1) {}
                    callArgs(App.ManifestKeyHolder.GetInt(219220)) = App.ManifestKeyHolder.GetInt(219224)
                    ' Recursion goes one level down. The row's key becomes parentKey, the cleaned
                    ' text of a node cell becomes the children's parentText, and _rowCounter, now
                    ' this row's number, becomes their parentLevel. The walk ends only if the
                    ' table's parent links contain no cycle, so that every chain reaches rows that
                    ' have no children.
                    AddTaxonomyNodes(newNode, App.IntConverter.ToInteger(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(26016))), table, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(newNode), callArgs, Nothing))), depth, _rowCounter, sheetName, filterKey)
                    ' HasChildren can only be true once the recursive call has added nodes, so the
                    ' header style is applied after it returns.
                    If newNode.HasChildren Then
                        App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(newNode), App.NodeStyleColorProvider.CreateDefault())
                    End If
                Catch ex As Exception
                    ' The exception is logged and App.ErrorHandler.Recover is called before the
                    ' grid is changed. The loop then moves to the next sibling row.
                    App.ErrorLogger.LogException(ex)
                    App.ErrorHandler.Recover()
                    ' The Count check covers a failure thrown before Add, when this row has no
                    ' node to remove. Using addedAt removes the node this row added, not an
                    ' earlier sibling.
                    If Not rowStored AndAlso node.Nodes.Count > addedAt Then
                        node.Nodes.RemoveAt(addedAt)
                    End If
                End Try
            Next
        End If

    End Sub
#End Region

End Class
