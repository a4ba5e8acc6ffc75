' Builds a tree grid recursively from a table of element rows. Each call selects the child rows of
' parentRow by a filter made from one of its column values, adds one grid node per child under
' parentNode, then calls itself on that child row and node, so subtrees load depth first. For each
' node it fills cells from the row and from a matching conceptRow in _dataSet, and it records the
' node in the _conceptNodes and _elementNodes hashtables. It also loads period texts and summed
' amounts for App.AppSettings.Original and App.AppSettings.Current, and appends a flat record to
' _dataTable. _rowCounter numbers those records in visit order and is passed to children as
' parentOrder, while _currentLabel and _currentName carry values from row to row. Column names,
' filter pieces, member names, indexes and counts all come from App.ManifestDataHolder and
' App.ManifestKeyHolder, called held strings and held integers below.
Imports AdvancedDataGridView
Imports WebControlCS

Partial Public Class Frm_Design
    Inherits System.Windows.Forms.Form

#Region "Variable"
    ''' <summary>
    ''' Written only when a child row's normalized value in one column equals a held string. It is
    ''' never cleared, so it keeps the last match across rows and across recursion levels.
    ''' </summary>
    Private _currentName As String
    ''' <summary>
    ''' Updated only from a child row whose label column is not empty. A row with an empty value
    ''' leaves the previous row's text in place, even one from another branch, and that carried text
    ''' is what goes into _elementNodes.
    ''' </summary>
    Private _currentLabel As String
#End Region

#Region "Method: Item trên chỉ tiêu"

    ''' <summary>
    ''' Adds every child of parentRow under parentNode and, through recursion, each child's whole
    ''' subtree; nothing is returned. rolePrefix changes the child filter on the first call only,
    ''' because each recursive call passes an empty prefix. parentOrder is copied into every record
    ''' appended here, so records of direct children can be matched to the record of their parent.
    ''' Effects land in parentNode.Nodes, the two hashtables, _dataTable, _rowCounter, and childRow
    ''' columns rewritten by copy-back.
    ''' </summary>
    Private Sub PopulateNodes(ByVal parentRow As DataRow, ByVal parentNode As TreeGridNode, ByVal elementTable As DataTable, Optional ByVal rolePrefix As String = "", Optional ByVal parentOrder As Integer = 0)

        ' An exception outside the per-row handler, such as one raised while selecting child rows,
        ' ends this level without reaching the caller. A recursive caller then goes on to its
        ' styling step and its next sibling.
        Try
            Dim childRows As DataRow()
            ' With an empty rolePrefix the filter is a held fragment joined to the parent row's
            ' value in one column. Otherwise rolePrefix is wrapped between two held fragments
            ' before that value is joined. Both branches pass the same extra held string to the
            ' selector.
            If App.StringComparer.CompareString(rolePrefix, "", App.ManifestKeyHolder.GetInt(442604) <> 0) = 0 Then
                ' The column read from parentRow here is the same one read from each child at the
                ' first member call and in the record. So on recursion, a child's value in that
                ' column is the key that selects its own children.
                childRows = App.RowSelector.SelectRows(elementTable, App.StringConverter.ToText(App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(26021), App.RowFieldReader.GetColumnValue(parentRow, App.ManifestDataHolder.GetString2(26016)))), App.ManifestDataHolder.GetString2(128608))
            Else
                ' Only the outermost call can reach this branch, since every recursive call passes
                ' "" as rolePrefix.
                childRows = App.RowSelector.SelectRows(elementTable, App.StringConverter.ToText(App.StringJoiner2.Join(App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(219526), rolePrefix, App.ManifestDataHolder.GetString2(219551)), App.RowFieldReader.GetColumnValue(parentRow, App.ManifestDataHolder.GetString2(26016)))), App.ManifestDataHolder.GetString2(128608))
            End If

            ' rowIndex starts at a held integer and advances by a held step, so the loop walks
            ' childRows from that start to the end. An empty selection adds no nodes, no records
            ' and no hashtable entries, and leaves _rowCounter unchanged.
            Dim rowIndex As Integer = App.ManifestKeyHolder.GetInt(442608)
            While rowIndex < childRows.Length
                Dim childRow As DataRow = childRows(rowIndex)
                ' Each child row has its own handler, so a failing row is traced and its siblings
                ' still load. The node already added for that row stays in the grid, holding
                ' whatever cells were set before the failure, and its subtree is not loaded.
                Try
                    ' The emptiness test uses the cleaned, unwrapped value. The stored text is
                    ' read again through StringConverter.ToText without Clean, so _currentLabel
                    ' gets the column's text rather than the cleaned form.
                    If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(157765))))), "", App.ManifestKeyHolder.GetInt(442612) <> 0) <> 0 Then
                        _currentLabel = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(157765)))
                    End If
                    ' A blank node is added first. The node actually filled is then fetched by
                    ' position, counted back from the end of parentNode.Nodes by a held offset,
                    ' instead of being taken from addedNode.
                    Dim addedNode As TreeGridNode = parentNode.Nodes.Add("")
                    Dim node As TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - App.ManifestKeyHolder.GetInt(442616))
                    ' label starts as the child row's text in one column. It may be shortened just
                    ' below, then goes into node cells and into the trace messages of every
                    ' handler for this row.
                    Dim label As String = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(21130)))
                    ' When the row's normalized value in this column equals a held string,
                    ' _currentName is set from the row, and label is cut to the substring starting
                    ' at the marker's found position plus a held offset. Rows that do not match
                    ' keep the full label.
                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(219576)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(442620) <> 0) = 0 Then
                        _currentName = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(27604)))
                        label = App.StringConverter2.AsString(App.StringSlicer.Substring(label, App.IndexFinder.IndexOf(label, App.ManifestDataHolder.GetString2(26361)) + App.ManifestKeyHolder.GetInt(442624)))
                    End If
                    ' This cell is written before the guarded fill section, so it holds the label
                    ' even if everything after it fails for this node.
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(442628)), label)
                    ' Every node gets a new style object from App.ListFactory as its tag before
                    ' any member calls run on its cells.
                    App.NodeTagSetter.SetTag(node, App.ListFactory.CreateStyle())

                    ' callTarget, callName and args together describe one member call on the
                    ' node's cells. The same three variables are reused for every call below, so
                    ' each call site sets all three anew and the previous contents are simply
                    ' overwritten.
                    Dim callTarget As Object = App.NodeAccessor.GetCells(node)
                    Dim callName As String = App.ManifestDataHolder.GetString2(218048)
                    ' In VB, New Object(n - 1) creates n slots. So every args, copyBack, indexArgs
                    ' and values array in this method has exactly the held length.
                    Dim args As Object() = New Object(App.ManifestKeyHolder.GetInt(442632) - 1) {}
                    Dim conceptId As String
                    Dim sourceRow As DataRow
                    sourceRow = childRow
                    args(App.ManifestKeyHolder.GetInt(442636)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(26016))
                    ' copyBack asks the invoker to report whether an argument was written back.
                    ' When the flag comes back true, the argument is unwrapped twice and stored
                    ' into the same column of sourceRow, so a member that changes its argument
                    ' also changes the data row.
                    Dim copyBack As Boolean() = New Boolean(App.ManifestKeyHolder.GetInt(442640) - 1) {}
                    copyBack(App.ManifestKeyHolder.GetInt(442644)) = App.ManifestKeyHolder.GetInt(442648) <> 0
                    App.MemberInvoker.CallMember(callTarget, Nothing, callName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(442652) <> 0)
                    If copyBack(App.ManifestKeyHolder.GetInt(442656)) Then
                        App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(442660)))))
                    End If
                    ' The concept lookup below uses the value read here. Copy-back at the later
                    ' calls can still replace conceptId, but only after the lookup has used it.
                    conceptId = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(21113)))
                    Dim isTotal As Boolean = App.StringMatcher.Contains(App.TextNormalizer.Normalize(label), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(219589)))
                    Dim indexArgs As Object()

                    ' Failures from here to the indexing step are caught on their own and traced. The
                    ' period text and amount section below still runs for this node.
                    Try
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(442664)), label)
                        ' The value comes from the same child column that feeds _currentName. It
                        ' goes through KeyConverter.ToKey, then string conversion, then
                        ' normalization before reaching the cell.
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(442668)), App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(27604))))))
                        ' The concept table in _dataSet is searched by conceptId. If the selection
                        ' has more rows than a held threshold, cells are filled from conceptRow;
                        ' otherwise held values are used. The same selection runs a second time to
                        ' take conceptRow at a held position, so both runs must see the same table
                        ' contents.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(218055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(conceptId), App.ManifestDataHolder.GetString2(12688))).Length > App.ManifestKeyHolder.GetInt(442672) Then
                            Dim conceptRow As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(218055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(conceptId), App.ManifestDataHolder.GetString2(12688)))(App.ManifestKeyHolder.GetInt(442676))
                            ' Three cases on the child row's normalized value in one column. Two
                            ' held values each pass a fixed held string to the member. Any other
                            ' value passes the raw column value with copy-back into the row. The
                            ' no-concept branch below repeats the same three-way choice, so both
                            ' branches treat this call alike.
                            If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(442680) <> 0) = 0 Then
                                callTarget = App.NodeAccessor.GetCells(node)
                                callName = App.ManifestDataHolder.GetString2(32923)
                                args = New Object(App.ManifestKeyHolder.GetInt(442684) - 1) {}
                                args(App.ManifestKeyHolder.GetInt(442688)) = App.ManifestDataHolder.GetString2(218210)
                                App.MemberInvoker.CallMember(callTarget, Nothing, callName, args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(442692) <> 0)
                            ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(442696) <> 0) = 0 Then
                                callTarget = App.NodeAccessor.GetCells(node)
                                callName = App.ManifestDataHolder.GetString2(32923)
                                args = New Object(App.ManifestKeyHolder.GetInt(442700) - 1) {}
                                args(App.ManifestKeyHolder.GetInt(442704)) = App.ManifestDataHolder.GetString2(218228)
                                App.MemberInvoker.CallMember(callTarget, Nothing, callName, args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(442708) <> 0)
                            Else
                                callTarget = App.NodeAccessor.GetCells(node)
                                callName = App.ManifestDataHolder.GetString2(32923)
                                args = New Object(App.ManifestKeyHolder.GetInt(442712) - 1) {}
                                sourceRow = childRow
                                ' Only this third case reads the row column and can rewrite it,
                                ' because the first two cases pass held strings and ask for no
                                ' copy-back.
                                args(App.ManifestKeyHolder.GetInt(442716)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(442720) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(442724)) = App.ManifestKeyHolder.GetInt(442728) <> 0
                                App.MemberInvoker.CallMember(callTarget, Nothing, callName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(442732) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(442736)) Then
                                    App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(442740)))))
                                End If
                            End If

                            ' Fields of conceptRow pass through Clean and NumberConverter.Format
                            ' before the call, so the member gets formatted text rather than the
                            ' raw field value.
                            callTarget = App.NodeAccessor.GetCells(node)
                            callName = App.ManifestDataHolder.GetString2(218048)
                            args = New Object(App.ManifestKeyHolder.GetInt(442744) - 1) {}
                            args(App.ManifestKeyHolder.GetInt(442748)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(conceptRow, App.ManifestDataHolder.GetString2(19812)))))
                            App.MemberInvoker.CallMember(callTarget, Nothing, callName, args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(442752) <> 0)

                            callTarget = App.NodeAccessor.GetCells(node)
                            callName = App.ManifestDataHolder.GetString2(218048)
                            args = New Object(App.ManifestKeyHolder.GetInt(442756) - 1) {}
                            args(App.ManifestKeyHolder.GetInt(442760)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(conceptRow, App.ManifestDataHolder.GetString2(21098)))))
                            App.MemberInvoker.CallMember(callTarget, Nothing, callName, args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(442764) <> 0)

                            ' conceptId is passed with copy-back. When the flag returns true, it
                            ' is converted to String through TypeResolver and ValueTypeChanger, so
                            ' after this call conceptId may differ from the column it was read
                            ' from.
                            callTarget = App.NodeAccessor.GetCells(node)
                            callName = App.ManifestDataHolder.GetString2(218048)
                            args = New Object(App.ManifestKeyHolder.GetInt(442768) - 1) {}
                            args(App.ManifestKeyHolder.GetInt(442772)) = conceptId
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(442776) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(442780)) = App.ManifestKeyHolder.GetInt(442784) <> 0
                            App.MemberInvoker.CallMember(callTarget, Nothing, callName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(442788) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(442792)) Then
                                conceptId = DirectCast(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(442796))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If

                            ' The next calls pass columns of childRow with copy-back. Each
                            ' written-back value goes into the same column of childRow it came
                            ' from, never into conceptRow.
                            callTarget = App.NodeAccessor.GetCells(node)
                            callName = App.ManifestDataHolder.GetString2(32923)
                            args = New Object(App.ManifestKeyHolder.GetInt(442800) - 1) {}
                            sourceRow = childRow
                            args(App.ManifestKeyHolder.GetInt(442804)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(128439))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(442808) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(442812)) = App.ManifestKeyHolder.GetInt(442816) <> 0
                            App.MemberInvoker.CallMember(callTarget, Nothing, callName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(442820) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(442824)) Then
                                App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(128439), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(442828)))))
                            End If

                            callTarget = App.NodeAccessor.GetCells(node)
                            callName = App.ManifestDataHolder.GetString2(32923)
                            args = New Object(App.ManifestKeyHolder.GetInt(442832) - 1) {}
                            sourceRow = childRow
                            args(App.ManifestKeyHolder.GetInt(442836)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(219702))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(442840) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(442844)) = App.ManifestKeyHolder.GetInt(442848) <> 0
                            App.MemberInvoker.CallMember(callTarget, Nothing, callName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(442852) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(442856)) Then
                                App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(219702), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(442860)))))
                            End If

                            ' The column read here is the one passed earlier in the three-way
                            ' choice. If copy-back rewrote it there, this call receives the
                            ' rewritten value, not the original one.
                            callTarget = App.NodeAccessor.GetCells(node)
                            callName = App.ManifestDataHolder.GetString2(218048)
                            args = New Object(App.ManifestKeyHolder.GetInt(442864) - 1) {}
                            sourceRow = childRow
                            args(App.ManifestKeyHolder.GetInt(442868)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(442872) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(442876)) = App.ManifestKeyHolder.GetInt(442880) <> 0
                            App.MemberInvoker.CallMember(callTarget, Nothing, callName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(442884) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(442888)) Then
                                App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(442892)))))
                            End If

                            callTarget = App.NodeAccessor.GetCells(node)
                            callName = App.ManifestDataHolder.GetString2(218048)
                            args = New Object(App.ManifestKeyHolder.GetInt(442896) - 1) {}
                            ' A third conceptRow field is formatted the same way as the first two
                            ' before it is passed.
                            args(App.ManifestKeyHolder.GetInt(442900)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(conceptRow, App.ManifestDataHolder.GetString2(148082)))))
                            App.MemberInvoker.CallMember(callTarget, Nothing, callName, args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(442904) <> 0)

                            ' If conceptRow has text in this column, that text is the source;
                            ' otherwise the source is a value already in one of the node's cells.
                            ' Either way five held substrings are removed one after another, each
                            ' replaced by "", so the cell gets the source with all five removed.
                            If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(conceptRow, App.ManifestDataHolder.GetString2(27604))))), "", App.ManifestKeyHolder.GetInt(442908) <> 0) <> 0 Then
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(442912)), App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(conceptRow, App.ManifestDataHolder.GetString2(27604))))), App.ManifestDataHolder.GetString2(218113), ""), App.ManifestDataHolder.GetString2(75870), ""), App.ManifestDataHolder.GetString2(218134), ""), App.ManifestDataHolder.GetString2(218159), ""), App.ManifestDataHolder.GetString2(218000), ""))
                            Else
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(442916)), App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(442920)))))), App.ManifestDataHolder.GetString2(218113), ""), App.ManifestDataHolder.GetString2(75870), ""), App.ManifestDataHolder.GetString2(218134), ""), App.ManifestDataHolder.GetString2(218159), ""), App.ManifestDataHolder.GetString2(218000), ""))
                            End If
                        Else
                            ' With no concept match, the same three-way choice runs on the child
                            ' row. The calls that took formatted conceptRow fields in the matched
                            ' branch take held integers instead, and the cell text comes only from
                            ' a value already in the node's cells.
                            If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(442924) <> 0) = 0 Then
                                callTarget = App.NodeAccessor.GetCells(node)
                                callName = App.ManifestDataHolder.GetString2(32923)
                                args = New Object(App.ManifestKeyHolder.GetInt(442928) - 1) {}
                                args(App.ManifestKeyHolder.GetInt(442932)) = App.ManifestDataHolder.GetString2(218210)
                                App.MemberInvoker.CallMember(callTarget, Nothing, callName, args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(442936) <> 0)
                            ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(442940) <> 0) = 0 Then
                                callTarget = App.NodeAccessor.GetCells(node)
                                callName = App.ManifestDataHolder.GetString2(32923)
                                args = New Object(App.ManifestKeyHolder.GetInt(442944) - 1) {}
                                args(App.ManifestKeyHolder.GetInt(442948)) = App.ManifestDataHolder.GetString2(218228)
                                App.MemberInvoker.CallMember(callTarget, Nothing, callName, args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(442952) <> 0)
                            Else
                                callTarget = App.NodeAccessor.GetCells(node)
                                callName = App.ManifestDataHolder.GetString2(32923)
                                args = New Object(App.ManifestKeyHolder.GetInt(442956) - 1) {}
                                sourceRow = childRow
                                args(App.ManifestKeyHolder.GetInt(442960)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(App.ManifestKeyHolder.GetInt(442964) - 1) {}
                                copyBack(App.ManifestKeyHolder.GetInt(442968)) = App.ManifestKeyHolder.GetInt(442972) <> 0
                                App.MemberInvoker.CallMember(callTarget, Nothing, callName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(442976) <> 0)
                                If copyBack(App.ManifestKeyHolder.GetInt(442980)) Then
                                    App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(442984)))))
                                End If
                            End If

                            ' A held integer takes the place of the first formatted conceptRow
                            ' field used by the matched branch.
                            callTarget = App.NodeAccessor.GetCells(node)
                            callName = App.ManifestDataHolder.GetString2(218048)
                            args = New Object(App.ManifestKeyHolder.GetInt(442988) - 1) {}
                            args(App.ManifestKeyHolder.GetInt(442992)) = App.ManifestKeyHolder.GetInt(442996)
                            App.MemberInvoker.CallMember(callTarget, Nothing, callName, args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(443000) <> 0)

                            ' A second held integer takes the place of the second conceptRow
                            ' field.
                            callTarget = App.NodeAccessor.GetCells(node)
                            callName = App.ManifestDataHolder.GetString2(218048)
                            args = New Object(App.ManifestKeyHolder.GetInt(443004) - 1) {}
                            args(App.ManifestKeyHolder.GetInt(443008)) = App.ManifestKeyHolder.GetInt(443012)
                            App.MemberInvoker.CallMember(callTarget, Nothing, callName, args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(443016) <> 0)

                            ' Even without a concept match, conceptId still goes through a
                            ' copy-back call, so it can change here as well.
                            callTarget = App.NodeAccessor.GetCells(node)
                            callName = App.ManifestDataHolder.GetString2(218048)
                            args = New Object(App.ManifestKeyHolder.GetInt(443020) - 1) {}
                            args(App.ManifestKeyHolder.GetInt(443024)) = conceptId
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(443028) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(443032)) = App.ManifestKeyHolder.GetInt(443036) <> 0
                            App.MemberInvoker.CallMember(callTarget, Nothing, callName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(443040) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(443044)) Then
                                conceptId = DirectCast(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(443048))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If

                            ' The two childRow columns are passed with copy-back exactly as in the
                            ' matched branch, keeping row rewrites the same whichever branch runs.
                            callTarget = App.NodeAccessor.GetCells(node)
                            callName = App.ManifestDataHolder.GetString2(32923)
                            args = New Object(App.ManifestKeyHolder.GetInt(443052) - 1) {}
                            sourceRow = childRow
                            args(App.ManifestKeyHolder.GetInt(443056)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(128439))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(443060) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(443064)) = App.ManifestKeyHolder.GetInt(443068) <> 0
                            App.MemberInvoker.CallMember(callTarget, Nothing, callName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(443072) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(443076)) Then
                                App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(128439), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(443080)))))
                            End If

                            callTarget = App.NodeAccessor.GetCells(node)
                            callName = App.ManifestDataHolder.GetString2(32923)
                            args = New Object(App.ManifestKeyHolder.GetInt(443084) - 1) {}
                            sourceRow = childRow
                            args(App.ManifestKeyHolder.GetInt(443088)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(219702))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(443092) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(443096)) = App.ManifestKeyHolder.GetInt(443100) <> 0
                            App.MemberInvoker.CallMember(callTarget, Nothing, callName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(443104) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(443108)) Then
                                App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(219702), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(443112)))))
                            End If

                            ' As in the matched branch, this call reads the column after any
                            ' rewrite by the three-way choice above.
                            callTarget = App.NodeAccessor.GetCells(node)
                            callName = App.ManifestDataHolder.GetString2(218048)
                            args = New Object(App.ManifestKeyHolder.GetInt(443116) - 1) {}
                            sourceRow = childRow
                            args(App.ManifestKeyHolder.GetInt(443120)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(443124) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(443128)) = App.ManifestKeyHolder.GetInt(443132) <> 0
                            App.MemberInvoker.CallMember(callTarget, Nothing, callName, args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(443136) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(443140)) Then
                                App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(443144)))))
                            End If

                            ' A held integer replaces the third formatted conceptRow field of the
                            ' matched branch.
                            callTarget = App.NodeAccessor.GetCells(node)
                            callName = App.ManifestDataHolder.GetString2(218048)
                            args = New Object(App.ManifestKeyHolder.GetInt(443148) - 1) {}
                            args(App.ManifestKeyHolder.GetInt(443152)) = App.ManifestKeyHolder.GetInt(443156)
                            App.MemberInvoker.CallMember(callTarget, Nothing, callName, args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(443160) <> 0)

                            ' The same five held substrings are stripped, in the same order, as in
                            ' the matched branch's fallback path.
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(443164)), App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(443168)))))), App.ManifestDataHolder.GetString2(218113), ""), App.ManifestDataHolder.GetString2(75870), ""), App.ManifestDataHolder.GetString2(218134), ""), App.ManifestDataHolder.GetString2(218159), ""), App.ManifestDataHolder.GetString2(218000), ""))
                        End If
                        ' Runs after either branch has set the cells and before the hashtable
                        ' steps. If it throws, indexing is skipped for this node and only the
                        ' trace remains.
                        UpdateNodeSummary(node)

                        ' The key is read from the node's cells at a held index, through
                        ' LateIndexReader and KeyConverter. Only a key not yet present is added,
                        ' so the first node with a given key keeps its entry and later nodes with
                        ' the same key are ignored.
                        callTarget = App.NodeAccessor.GetCells(node)
                        indexArgs = New Object(App.ManifestKeyHolder.GetInt(443172) - 1) {}
                        indexArgs(App.ManifestKeyHolder.GetInt(443176)) = App.ManifestKeyHolder.GetInt(443180)
                        If App.HashLookup.GetValue(_conceptNodes, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(callTarget, indexArgs, Nothing))) Is Nothing Then
                            callTarget = App.NodeAccessor.GetCells(node)
                            indexArgs = New Object(App.ManifestKeyHolder.GetInt(443184) - 1) {}
                            indexArgs(App.ManifestKeyHolder.GetInt(443188)) = App.ManifestKeyHolder.GetInt(443192)
                            ' FullIndexPath is taken now, with the node already placed under
                            ' parentNode, so the stored path reflects its final position in the
                            ' tree grid.
                            App.HashAdder.AddEntry(_conceptNodes, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(callTarget, indexArgs, Nothing)), tgv_Taxonomy.FullIndexPath(node))
                        End If

                        callTarget = App.NodeAccessor.GetCells(node)
                        indexArgs = New Object(App.ManifestKeyHolder.GetInt(443196) - 1) {}
                        indexArgs(App.ManifestKeyHolder.GetInt(443200)) = App.ManifestKeyHolder.GetInt(443204)
                        ' Same first-wins rule for _elementNodes, but the stored value is
                        ' _currentLabel, which can be a label carried over from an earlier row
                        ' whose column was not empty.
                        If App.HashLookup.GetValue(_elementNodes, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(callTarget, indexArgs, Nothing))) Is Nothing Then
                            callTarget = App.NodeAccessor.GetCells(node)
                            indexArgs = New Object(App.ManifestKeyHolder.GetInt(443208) - 1) {}
                            indexArgs(App.ManifestKeyHolder.GetInt(443212)) = App.ManifestKeyHolder.GetInt(443216)
                            App.HashAdder.AddEntry(_elementNodes, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(callTarget, indexArgs, Nothing)), _currentLabel)
                        End If
                    Catch ex As Exception
                        ' The trace names the node by label, which at this point may already be
                        ' the shortened form.
                        System.Diagnostics.Trace.TraceError("PopulateNodes: node " & label & " was not fully filled or indexed. " & ex.ToString())
                    End Try

                    Try
                        ' Both period text cells are cleared first. A node that fails the check
                        ' below, or whose lookup finds nothing or throws, therefore shows blank
                        ' text in them.
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(443220)), "")
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(443224)), "")
                        Dim previousRow As DataRow
                        Dim currentRow As DataRow
                        ' The row's normalized value in one column is tested for three held
                        ' substrings. Each result becomes 1 or 0 and is compared with its own held
                        ' integer, and And (not AndAlso) evaluates all three parts. Only when all
                        ' three comparisons hold are the period texts loaded and the
                        ' NodeStyleColorProvider color applied; otherwise the ForeColorProvider
                        ' color is applied. For example, if a substring is found its test yields
                        ' 1, and that part holds only when its held integer is 1.
                        If (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(129509)), 1, 0) = App.ManifestKeyHolder.GetInt(443228)) And (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(158472)), 1, 0) = App.ManifestKeyHolder.GetInt(443232)) And (If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(158501)), 1, 0) = App.ManifestKeyHolder.GetInt(443236)) Then
                            ' Each period text lookup has its own silent handler. A failure on the
                            ' Original side leaves its cell blank and does not stop the Current
                            ' lookup.
                            Try
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(443240)), "")
                                indexArgs = New Object(App.ManifestKeyHolder.GetInt(443244) - 1) {}
                                indexArgs(App.ManifestKeyHolder.GetInt(443248)) = App.ManifestKeyHolder.GetInt(443252)
                                ' The filter combines the value read from the node's cells at a
                                ' held index with App.AppSettings.Original. The selection runs
                                ' once to count matches and again to take the row at a held
                                ' position. That row's text column is cleaned and passed through
                                ' UtilHelper.StripTags before it is shown.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), indexArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.Original)).Length > App.ManifestKeyHolder.GetInt(443256) Then
                                    indexArgs = New Object(App.ManifestKeyHolder.GetInt(443260) - 1) {}
                                    indexArgs(App.ManifestKeyHolder.GetInt(443264)) = App.ManifestKeyHolder.GetInt(443268)
                                    previousRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), indexArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.Original))(App.ManifestKeyHolder.GetInt(443272))
                                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(443276)), App.StringConverter2.AsString(UtilHelper.StripTags(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(previousRow, App.ManifestDataHolder.GetString2(19943))))))))
                                End If
                            Catch ex As Exception
                            End Try
                            Try
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(443280)), "")
                                indexArgs = New Object(App.ManifestKeyHolder.GetInt(443284) - 1) {}
                                indexArgs(App.ManifestKeyHolder.GetInt(443288)) = App.ManifestKeyHolder.GetInt(443292)
                                ' Same lookup with App.AppSettings.Current, written to its own
                                ' cell, so the two settings' texts sit in separate cells of the
                                ' node.
                                If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), indexArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.Current)).Length > App.ManifestKeyHolder.GetInt(443296) Then
                                    indexArgs = New Object(App.ManifestKeyHolder.GetInt(443300) - 1) {}
                                    indexArgs(App.ManifestKeyHolder.GetInt(443304)) = App.ManifestKeyHolder.GetInt(443308)
                                    currentRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), indexArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.Current))(App.ManifestKeyHolder.GetInt(443312))
                                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(443316)), App.StringConverter2.AsString(UtilHelper.StripTags(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(currentRow, App.ManifestDataHolder.GetString2(19943))))))))
                                End If
                            Catch ex As Exception
                            End Try
                            ' The style step runs after both lookups, whatever they found or
                            ' whether they threw.
                            App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(node), App.NodeStyleColorProvider.CreateDefault())
                        Else
                            App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(node), App.ForeColorProvider.GetForeColor())
                        End If

                        ' Amount rows for App.AppSettings.Original are selected once by the node's
                        ' cell value and the setting. Each row's amount column is then added in
                        ' turn.
                        indexArgs = New Object(App.ManifestKeyHolder.GetInt(443320) - 1) {}
                        indexArgs(App.ManifestKeyHolder.GetInt(443324)) = App.ManifestKeyHolder.GetInt(443328)
                        Dim previousAmounts As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), indexArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.Original))
                        Dim amountIndex As Integer
                        Dim amountRow As DataRow
                        amountIndex = App.ManifestKeyHolder.GetInt(443332)
                        ' Each pass writes the Double read from one cell plus the row's amount.
                        ' When the held read and write positions name the same cell, the loop
                        ' accumulates: a starting 0 with rows of 100, 250 and -50 ends at 300.
                        ' With no matching rows the cell is not touched.
                        While amountIndex < previousAmounts.Length
                            amountRow = previousAmounts(amountIndex)
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(443336)), App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(443340))))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(amountRow, App.ManifestDataHolder.GetString2(21383)))))
                            amountIndex += App.ManifestKeyHolder.GetInt(443344)
                        End While

                        indexArgs = New Object(App.ManifestKeyHolder.GetInt(443348) - 1) {}
                        indexArgs(App.ManifestKeyHolder.GetInt(443352)) = App.ManifestKeyHolder.GetInt(443356)
                        ' A second filter on another held column name decides whether a cell's
                        ' text is rewritten through FormatDefaultValue. With no match the value
                        ' stays as the summing loop left it.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), indexArgs, Nothing))), App.ManifestDataHolder.GetString2(219721), App.AppSettings.Original)).Length > App.ManifestKeyHolder.GetInt(443360) Then
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(443364)), FormatDefaultValue(App.StringConverter.ToText(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(443368))))))
                        End If

                        indexArgs = New Object(App.ManifestKeyHolder.GetInt(443372) - 1) {}
                        indexArgs(App.ManifestKeyHolder.GetInt(443376)) = App.ManifestKeyHolder.GetInt(443380)
                        ' Same summing for App.AppSettings.Current, with its own held cell
                        ' positions.
                        Dim currentAmounts As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), indexArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.Current))
                        Dim currentIndex As Integer = App.ManifestKeyHolder.GetInt(443384)
                        While currentIndex < currentAmounts.Length
                            Dim currentAmountRow As DataRow = currentAmounts(currentIndex)
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(443388)), App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(443392))))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(currentAmountRow, App.ManifestDataHolder.GetString2(21383)))))
                            currentIndex += App.ManifestKeyHolder.GetInt(443396)
                        End While

                        indexArgs = New Object(App.ManifestKeyHolder.GetInt(443400) - 1) {}
                        indexArgs(App.ManifestKeyHolder.GetInt(443404)) = App.ManifestKeyHolder.GetInt(443408)
                        ' Same FormatDefaultValue check for App.AppSettings.Current, kept apart
                        ' from the Original one.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), indexArgs, Nothing))), App.ManifestDataHolder.GetString2(219721), App.AppSettings.Current)).Length > App.ManifestKeyHolder.GetInt(443412) Then
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(443416)), FormatDefaultValue(App.StringConverter.ToText(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(443420))))))
                        End If
                    Catch ex As Exception
                        ' Amount failures are traced apart from fill and indexing failures. The
                        ' node still gets its _dataTable record, and its children still load
                        ' below.
                        System.Diagnostics.Trace.TraceError("PopulateNodes: amounts of node " & label & " were not fully loaded. " & ex.ToString())
                    End Try

                    ' _rowCounter is shared by the whole recursion and is raised before the record
                    ' is built. Records are therefore numbered in visit order: a parent before its
                    ' children, and a whole subtree before the next sibling. For example, if the
                    ' counter reads 7 after this step, this row's record carries 7, and each
                    ' direct child records 7 as its parentOrder.
                    _rowCounter += App.ManifestKeyHolder.GetInt(443424)
                    ' Copies one cell's value into another cell of the same node before the record
                    ' reads the node's cells.
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(443428)), App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(443432)))))
                    ' values is a positional row for _dataTable. It holds the counter, the key
                    ' column as a Double, parentOrder, a second row column as a Double, the label
                    ' column, a value from parentNode's cells, several raw row columns, a value
                    ' read live from the node's cells and a formatted cell value. Slot positions
                    ' come from held integers.
                    Dim workRows As DataRowCollection = App.RowCollectionProvider.GetRows(_dataTable)
                    Dim values As Object() = New Object(App.ManifestKeyHolder.GetInt(443436) - 1) {}
                    values(App.ManifestKeyHolder.GetInt(443440)) = _rowCounter
                    ' This is the same column whose value selects this row's children on
                    ' recursion, stored here as a Double.
                    values(App.ManifestKeyHolder.GetInt(443444)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(26016))))
                    ' parentOrder is the counter value of the parent's record, or the caller's
                    ' argument at the outermost level, where it defaults to 0.
                    values(App.ManifestKeyHolder.GetInt(443448)) = parentOrder
                    values(App.ManifestKeyHolder.GetInt(443452)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(128536))))
                    values(App.ManifestKeyHolder.GetInt(443456)) = App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(21130))
                    ' A value taken from parentNode's cells goes into the child's record, so each
                    ' record carries data from its parent's node as well as parentOrder.
                    values(App.ManifestKeyHolder.GetInt(443460)) = App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(parentNode.Cells, App.ManifestKeyHolder.GetInt(443464)))
                    values(App.ManifestKeyHolder.GetInt(443468)) = App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(28060))
                    Dim valueIndex As Integer = App.ManifestKeyHolder.GetInt(443472)
                    indexArgs = New Object(App.ManifestKeyHolder.GetInt(443476) - 1) {}
                    indexArgs(App.ManifestKeyHolder.GetInt(443480)) = App.ManifestKeyHolder.GetInt(443484)
                    ' valueIndex marks the slot that takes a value read from the node's cells at a
                    ' held index, so the record gets whatever the fill steps above left in that
                    ' cell.
                    values(valueIndex) = App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node), indexArgs, Nothing)
                    values(App.ManifestKeyHolder.GetInt(443488)) = App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(81708))
                    values(App.ManifestKeyHolder.GetInt(443492)) = App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(81691))
                    values(App.ManifestKeyHolder.GetInt(443496)) = App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(81672))
                    ' The stored cell value passes through Clean and NumberConverter.Format, so
                    ' the record holds formatted text rather than the raw cell value.
                    values(App.ManifestKeyHolder.GetInt(443500)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(443504))))))
                    values(App.ManifestKeyHolder.GetInt(443508)) = App.RowFieldReader.GetColumnValue(childRow, App.ManifestDataHolder.GetString2(27604))
                    ' The record is added before recursing, so a parent's record always precedes
                    ' its descendants' records in _dataTable. If adding it throws, the per-row
                    ' handler skips the recursion and no descendant records are made.
                    App.RowAdder.AddRow(workRows, values)

                    ' Recursion passes childRow and its node, an empty rolePrefix so the plain
                    ' filter applies at every lower level, and the current _rowCounter as
                    ' parentOrder. Depth follows the data, so the rows must form a tree: a row
                    ' whose key selects itself or an ancestor would recurse without end.
                    PopulateNodes(childRow, node, elementTable, "", _rowCounter)

                    ' Checked after recursion, so only nodes that actually received children get
                    ' the NodeStyleColorProvider color here. It is applied over whichever color
                    ' the period text step set.
                    If node.HasChildren Then
                        App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(node), App.NodeStyleColorProvider.CreateDefault())
                    End If

                Catch ex As Exception
                    ' The trace names the child by its position in childRows, and the message
                    ' covers the subtree because recursion runs inside the same handler.
                    System.Diagnostics.Trace.TraceError("PopulateNodes: child row " & rowIndex.ToString() & " and its subtree were not fully loaded. " & ex.ToString())
                End Try
                ' The increment sits outside the per-row handler, so the loop advances after a
                ' failed row as well as after a successful one.
                rowIndex += App.ManifestKeyHolder.GetInt(443512)
            End While
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
