' Builds a taxonomy tree grid from DataTable rows and loads the data behind it from a remote
' server. OnFormLoad calls LoadData, then RefreshTree, focuses tgv_Taxonomy and starts Timer1.
' LoadData replaces _dataSet, fetching it either whole or as compressed bytes depending on
' XBRL.Type, and then swaps in a separately fetched table under a fixed name. AddTaxonomyRows
' walks parent and child rows recursively, adding one TreeGridNode per child row, appending a
' matching row to _resultTable and recording first-seen keys in NodeIndex and _nodePaths, with
' RowCounter, _currentTitle and _lastCellValue shared across every level of the recursion. The
' cell event handlers read values back from the current node to fill the HTML panel or to call
' SaveBookmarkRecord, and CollectBookmarkNodes matches Word bookmarks against a node cell.
Partial Public Class Frm_WordRev
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds one child node under nd for each row of dt that the filter built from dr selects, then
    ''' recurses into each new node. Level is written into each _resultTable row, and recursive
    ''' calls pass the running RowCounter as Level, so a child row stores the counter value of the
    ''' row that produced it rather than a depth: if a row leaves RowCounter at 7, every row
    ''' directly under it is written with Level 7.
    ''' </summary>
    Private Sub AddTaxonomyRows(dr As DataRow, nd As AdvancedDataGridView.TreeGridNode, dt As DataTable, Optional KeyText As String = "", Optional Level As Integer = 0)
        ' Any exception here, including one from selecting the rows, is swallowed, so nd keeps
        ' whatever children were added before the failure.
        Try
            Dim row As DataRow()
            ' An empty KeyText builds the filter from a fixed text joined with dr's column value;
            ' otherwise KeyText is combined into the filter first. Recursive calls always pass "",
            ' so KeyText only shapes the top-level selection. Both branches pass the same third
            ' argument to SelectRows.
            If App.StringComparer.CompareString(KeyText, "", App.ManifestKeyHolder.GetInt(474008) <> 0) = 0 Then
                row = App.RowSelector.SelectRows(dt, App.StringConverter.ToText(App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(26021), App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(26016)))), App.ManifestDataHolder.GetString2(128608))
            Else
                row = App.RowSelector.SelectRows(dt, App.StringConverter.ToText(App.StringJoiner2.Join(App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(219526), KeyText, App.ManifestDataHolder.GetString2(219551)), App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(26016)))), App.ManifestDataHolder.GetString2(128608))
            End If
            ' Each row has its own Try, so a row that fails is skipped while its siblings are
            ' still processed; steps already done for it, such as the node added to nd, are not
            ' undone.
            For Each dr1 As DataRow In row
                Try
                    Dim args As Object()
                    Dim copyBack As Boolean()
                    Dim indexArgs As Object()
                    Dim a As Boolean
                    a = App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(129509)) Or App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(158501)) Or App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(135311))) Or App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(135176))) Or App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(158534))) Or App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(158565))) Or App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(128456)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(12221))) Or App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(388059)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(98544)))
                    Dim isMatched As Boolean = App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(21130)))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(459326)))
                    ' _currentTitle changes only when this column is non-empty. Otherwise it keeps
                    ' the last title set by any earlier row, which may be a sibling or a row from
                    ' a deeper level of the recursion.
                    If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(157765))))), "", App.ManifestKeyHolder.GetInt(474016) <> 0) <> 0 Then
                        _currentTitle = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(157765)))
                    End If
                    ' The node is added with an empty value and then fetched back by counting a
                    ' manifest offset back from the end of nd.Nodes, so that its cells can be
                    ' filled in below.
                    nd.Nodes.Add("")
                    Dim nod As AdvancedDataGridView.TreeGridNode = nd.Nodes(nd.Nodes.Count - App.ManifestKeyHolder.GetInt(474020))
                    ' The label defaults to the raw column value and is trimmed only in the case
                    ' tested next.
                    Dim NewLabelText As String = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(21130)))
                    ' When the compared column equals the given text, _lastCellValue takes this
                    ' row's value and the label is cut to start at the marker's position plus a
                    ' manifest offset, dropping the text in front of it.
                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(219576)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(474024) <> 0) = 0 Then
                        _lastCellValue = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(27604)))
                        NewLabelText = App.StringConverter2.AsString(App.StringSlicer.Substring(NewLabelText, App.IndexFinder.IndexOf(NewLabelText, App.ManifestDataHolder.GetString2(26361)) + App.ManifestKeyHolder.GetInt(474028)))
                    End If
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nod.Cells, App.ManifestKeyHolder.GetInt(474032)), NewLabelText)
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nod.Cells, App.ManifestKeyHolder.GetInt(474036)), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(79519))))))
                    ' Each node's tag gets a new list of its own, so nodes never share a tag
                    ' object.
                    App.NodeTagSetter.SetTag(nod, App.ListFactory.CreateStyle())
                    Dim ShortNmae As String
                    ' The late-bound call takes a one-slot argument array plus a matching copyBack
                    ' flag, which lets the called member hand back a changed argument. When the
                    ' flag comes back set, the returned value is written into dr1's column, so the
                    ' row then holds what the member produced.
                    args = New Object(App.ManifestKeyHolder.GetInt(474040) - 1) {}
                    args(App.ManifestKeyHolder.GetInt(474044)) = App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(26016))
                    copyBack = New Boolean(App.ManifestKeyHolder.GetInt(474048) - 1) {}
                    copyBack(App.ManifestKeyHolder.GetInt(474052)) = App.ManifestKeyHolder.GetInt(474056) <> 0
                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nod), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(474060) <> 0)
                    If copyBack(App.ManifestKeyHolder.GetInt(474064)) Then
                        App.RowValueWriter.SetRowValue(dr1, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(474068)))))
                    End If
                    ' ShortNmae is read after the call above, so a value the call wrote back into
                    ' dr1 is not involved here; only the 21113 column is read.
                    ShortNmae = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(21113)))
                    ' Failures inside this block are ignored, and the row still goes on to the
                    ' cell lookups, the _resultTable row and the recursion below.
                    Try
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nod.Cells, App.ManifestKeyHolder.GetInt(474072)), NewLabelText)
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nod.Cells, App.ManifestKeyHolder.GetInt(474076)), App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(27604))))))
                        args = New Object(App.ManifestKeyHolder.GetInt(474080) - 1) {}
                        ' ShortNmae goes through the same member; if the member reports a change,
                        ' the returned object is converted back to String and replaces the local
                        ' value. dr1 is not updated in this case.
                        args(App.ManifestKeyHolder.GetInt(474084)) = ShortNmae
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(474088) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(474092)) = App.ManifestKeyHolder.GetInt(474096) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nod), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(474100) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(474104)) Then
                            ShortNmae = DirectCast(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(474108))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If
                        args = New Object(App.ManifestKeyHolder.GetInt(474112) - 1) {}
                        ' Same copy-back pattern with a different member name, applied to another
                        ' column of dr1.
                        args(App.ManifestKeyHolder.GetInt(474116)) = App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(128439))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(474120) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(474124)) = App.ManifestKeyHolder.GetInt(474128) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nod), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(474132) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(474136)) Then
                            App.RowValueWriter.SetRowValue(dr1, App.ManifestDataHolder.GetString2(128439), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(474140)))))
                        End If
                        ' Three-way choice on one column: two specific texts each pass a fixed
                        ' replacement text to the member with no copy-back, and any other value is
                        ' passed as is, with a change copied back into dr1.
                        If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(474144) <> 0) = 0 Then
                            args = New Object(App.ManifestKeyHolder.GetInt(474148) - 1) {}
                            args(App.ManifestKeyHolder.GetInt(474152)) = App.ManifestDataHolder.GetString2(218210)
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nod), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(474156) <> 0)
                        ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(474160) <> 0) = 0 Then
                            args = New Object(App.ManifestKeyHolder.GetInt(474164) - 1) {}
                            args(App.ManifestKeyHolder.GetInt(474168)) = App.ManifestDataHolder.GetString2(218228)
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nod), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(474172) <> 0)
                        Else
                            args = New Object(App.ManifestKeyHolder.GetInt(474176) - 1) {}
                            args(App.ManifestKeyHolder.GetInt(474180)) = App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(474184) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(474188)) = App.ManifestKeyHolder.GetInt(474192) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nod), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(474196) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(474200)) Then
                                App.RowValueWriter.SetRowValue(dr1, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(474204)))))
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                    ' Runs after the inner Try whatever branch ran or whether it failed, calling
                    ' the same member again with an empty string.
                    args = New Object(App.ManifestKeyHolder.GetInt(474208) - 1) {}
                    args(App.ManifestKeyHolder.GetInt(474212)) = ""
                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nod), Nothing, App.ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(474216) <> 0)
                    ' The cell is cleared before the lookup, so if no row matches or the lookup
                    ' throws and the Catch swallows it, the cell is left empty rather than holding
                    ' an older value.
                    Try
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nod.Cells, App.ManifestKeyHolder.GetInt(474220)), "")
                        ' The lookup filter compares a fixed column of a fixed table in _dataSet
                        ' with a cell of nod, passing DefaultDateFormat to the filter builder.
                        Dim dataTable As DataTable = App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(19827))
                        Dim columnName As String = App.ManifestDataHolder.GetString2(12716)
                        indexArgs = New Object(App.ManifestKeyHolder.GetInt(474224) - 1) {}
                        indexArgs(App.ManifestKeyHolder.GetInt(474228)) = App.ManifestKeyHolder.GetInt(474232)
                        ' The same Select runs twice, once to count the matches against a manifest
                        ' threshold and once to fetch a row by manifest index. The table could
                        ' change between the two calls only if something else touches _dataSet
                        ' meanwhile.
                        If App.RowSelector2.Select(dataTable, App.FilterBuilder2.BuildFilter(columnName, App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nod), indexArgs, Nothing))), App.ManifestDataHolder.GetString2(218233), App.AppSettings.DefaultDateFormat)).Length > App.ManifestKeyHolder.GetInt(474236) Then
                            Dim labelTable As DataTable = App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(19827))
                            Dim labelColumn As String = App.ManifestDataHolder.GetString2(12716)
                            indexArgs = New Object(App.ManifestKeyHolder.GetInt(474240) - 1) {}
                            indexArgs(App.ManifestKeyHolder.GetInt(474244)) = App.ManifestKeyHolder.GetInt(474248)
                            ' The matched row supplies one column to a cell and another column to
                            ' the member call below.
                            Dim dr2 As DataRow = App.RowSelector2.Select(labelTable, App.FilterBuilder2.BuildFilter(labelColumn, App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nod), indexArgs, Nothing))), App.ManifestDataHolder.GetString2(218233), App.AppSettings.DefaultDateFormat))(App.ManifestKeyHolder.GetInt(474252))
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nod.Cells, App.ManifestKeyHolder.GetInt(474256)), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr2, App.ManifestDataHolder.GetString2(19943))))))
                            args = New Object(App.ManifestKeyHolder.GetInt(474260) - 1) {}
                            args(App.ManifestKeyHolder.GetInt(474264)) = App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr2, App.ManifestDataHolder.GetString2(218258)))))
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nod), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(474268) <> 0)
                        End If
                    Catch ex As Exception
                    End Try
                    ' Same lookup as the block above, on the same table and column; the only
                    ' difference is that DefaultNumberFormat is passed in place of
                    ' DefaultDateFormat, and the result goes to a different cell.
                    Try
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nod.Cells, App.ManifestKeyHolder.GetInt(474272)), "")
                        Dim dataTableElmnt As DataTable = App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(19827))
                        Dim columnNameElmnt As String = App.ManifestDataHolder.GetString2(12716)
                        indexArgs = New Object(App.ManifestKeyHolder.GetInt(474276) - 1) {}
                        indexArgs(App.ManifestKeyHolder.GetInt(474280)) = App.ManifestKeyHolder.GetInt(474284)
                        If App.RowSelector2.Select(dataTableElmnt, App.FilterBuilder2.BuildFilter(columnNameElmnt, App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nod), indexArgs, Nothing))), App.ManifestDataHolder.GetString2(218233), App.AppSettings.DefaultNumberFormat)).Length > App.ManifestKeyHolder.GetInt(474288) Then
                            Dim elmntTable As DataTable = App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(19827))
                            Dim elmntColumn As String = App.ManifestDataHolder.GetString2(12716)
                            indexArgs = New Object(App.ManifestKeyHolder.GetInt(474292) - 1) {}
                            indexArgs(App.ManifestKeyHolder.GetInt(474296)) = App.ManifestKeyHolder.GetInt(474300)
                            Dim drElmnt As DataRow = App.RowSelector2.Select(elmntTable, App.FilterBuilder2.BuildFilter(elmntColumn, App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nod), indexArgs, Nothing))), App.ManifestDataHolder.GetString2(218233), App.AppSettings.DefaultNumberFormat))(App.ManifestKeyHolder.GetInt(474304))
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(nod.Cells, App.ManifestKeyHolder.GetInt(474308)), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drElmnt, App.ManifestDataHolder.GetString2(19943))))))
                            args = New Object(App.ManifestKeyHolder.GetInt(474312) - 1) {}
                            args(App.ManifestKeyHolder.GetInt(474316)) = App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drElmnt, App.ManifestDataHolder.GetString2(218258)))))
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(nod), Nothing, App.ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(474320) <> 0)
                        End If
                    Catch ex As Exception
                    End Try
                    ' RowCounter is raised before the values are built, so the number stored in
                    ' this row's _resultTable entry is the same value passed to its children as
                    ' Level.
                    RowCounter += App.ManifestKeyHolder.GetInt(474324)
                    ' The values array is filled by manifest positions, so each slot must line up
                    ' with the column order of _resultTable; a wrong position puts data in the
                    ' wrong column or fails the add.
                    Dim rows As DataRowCollection = App.RowCollectionProvider.GetRows(_resultTable)
                    Dim values As Object() = New Object(App.ManifestKeyHolder.GetInt(474328) - 1) {}
                    values(App.ManifestKeyHolder.GetInt(474332)) = RowCounter
                    values(App.ManifestKeyHolder.GetInt(474336)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(26016))))
                    values(App.ManifestKeyHolder.GetInt(474340)) = Level
                    values(App.ManifestKeyHolder.GetInt(474344)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(128536))))
                    values(App.ManifestKeyHolder.GetInt(474348)) = App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(21130))
                    ' This slot takes a cell of the parent node nd, not of nod, which links each
                    ' result row to the node it hangs under.
                    values(App.ManifestKeyHolder.GetInt(474352)) = App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(nd.Cells, App.ManifestKeyHolder.GetInt(474356)))
                    values(App.ManifestKeyHolder.GetInt(474360)) = App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(28060))
                    indexArgs = New Object(App.ManifestKeyHolder.GetInt(474368) - 1) {}
                    indexArgs(App.ManifestKeyHolder.GetInt(474372)) = App.ManifestKeyHolder.GetInt(474376)
                    values(App.ManifestKeyHolder.GetInt(474364)) = App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nod), indexArgs, Nothing)
                    values(App.ManifestKeyHolder.GetInt(474380)) = App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(81708))
                    values(App.ManifestKeyHolder.GetInt(474384)) = App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(81691))
                    values(App.ManifestKeyHolder.GetInt(474388)) = App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(81672))
                    ' The cell value is cleaned and formatted as a number before storage, rather
                    ' than stored raw like the row fields around it.
                    values(App.ManifestKeyHolder.GetInt(474392)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(nod.Cells, App.ManifestKeyHolder.GetInt(474396))))))
                    values(App.ManifestKeyHolder.GetInt(474400)) = App.RowFieldReader.GetColumnValue(dr1, App.ManifestDataHolder.GetString2(27604))
                    App.RowAdder.AddRow(rows, values)
                    ' The title is captured before recursing because child rows can overwrite the
                    ' shared _currentTitle; the child branch below stores this captured value.
                    Dim nodeTitle As String = _currentTitle
                    ' Recursion stops when a row selects no child rows. Passing "" means children
                    ' always use the fixed-prefix filter.
                    AddTaxonomyRows(dr1, nod, dt, "", RowCounter)
                    If nod.HasChildren Then
                        ' This runs after the recursive call, so HasChildren reflects the rows
                        ' just added under nod. Only nodes with children get the extra entry from
                        ' NodeStyleColorProvider.
                        App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(nod), App.NodeStyleColorProvider.CreateDefault())
                        ' NodeIndex maps a cell value of nod to the node's full index path in
                        ' tgv_Taxonomy. Checking for an existing key first means a repeated key
                        ' keeps its first path instead of replacing it or failing the add.
                        indexArgs = New Object(App.ManifestKeyHolder.GetInt(474404) - 1) {}
                        indexArgs(App.ManifestKeyHolder.GetInt(474408)) = App.ManifestKeyHolder.GetInt(474412)
                        If App.HashLookup.GetValue(NodeIndex, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nod), indexArgs, Nothing))) Is Nothing Then
                            indexArgs = New Object(App.ManifestKeyHolder.GetInt(474416) - 1) {}
                            indexArgs(App.ManifestKeyHolder.GetInt(474420)) = App.ManifestKeyHolder.GetInt(474424)
                            App.HashAdder.AddEntry(NodeIndex, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nod), indexArgs, Nothing)), tgv_Taxonomy.FullIndexPath(nod))
                        End If
                        indexArgs = New Object(App.ManifestKeyHolder.GetInt(474428) - 1) {}
                        indexArgs(App.ManifestKeyHolder.GetInt(474432)) = App.ManifestKeyHolder.GetInt(474436)
                        ' nodeTitle is the title in force when this row was read, before its
                        ' child rows were walked. Like NodeIndex, the first node with a
                        ' given key keeps its entry.
                        If App.HashLookup.GetValue(_nodePaths, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nod), indexArgs, Nothing))) Is Nothing Then
                            indexArgs = New Object(App.ManifestKeyHolder.GetInt(474440) - 1) {}
                            indexArgs(App.ManifestKeyHolder.GetInt(474444)) = App.ManifestKeyHolder.GetInt(474448)
                            App.HashAdder.AddEntry(_nodePaths, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nod), indexArgs, Nothing)), nodeTitle)
                        End If
                    Else
                        ' For a leaf the recursive call added no nodes, so _currentTitle normally
                        ' still holds the title in force for this row and is stored directly.
                        indexArgs = New Object(App.ManifestKeyHolder.GetInt(474452) - 1) {}
                        indexArgs(App.ManifestKeyHolder.GetInt(474456)) = App.ManifestKeyHolder.GetInt(474460)
                        If App.HashLookup.GetValue(NodeIndex, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nod), indexArgs, Nothing))) Is Nothing Then
                            indexArgs = New Object(App.ManifestKeyHolder.GetInt(474464) - 1) {}
                            indexArgs(App.ManifestKeyHolder.GetInt(474468)) = App.ManifestKeyHolder.GetInt(474472)
                            App.HashAdder.AddEntry(NodeIndex, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nod), indexArgs, Nothing)), tgv_Taxonomy.FullIndexPath(nod))
                        End If
                        indexArgs = New Object(App.ManifestKeyHolder.GetInt(474476) - 1) {}
                        indexArgs(App.ManifestKeyHolder.GetInt(474480)) = App.ManifestKeyHolder.GetInt(474484)
                        If App.HashLookup.GetValue(_nodePaths, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nod), indexArgs, Nothing))) Is Nothing Then
                            indexArgs = New Object(App.ManifestKeyHolder.GetInt(474488) - 1) {}
                            indexArgs(App.ManifestKeyHolder.GetInt(474492)) = App.ManifestKeyHolder.GetInt(474496)
                            App.HashAdder.AddEntry(_nodePaths, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(nod), indexArgs, Nothing)), _currentTitle)
                        End If
                    End If
                Catch ex As Exception

                End Try
            Next

        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Rebuilds _dataSet from the server and adds one extra table to it. Errors are shown in a
    ''' message box and not rethrown, so callers continue with whatever state _dataSet reached.
    ''' </summary>
    Private Sub LoadData()
        Try
            ' _dataSet is replaced by a fresh set first, so a failure in the fetch below leaves an
            ' empty set rather than the previous data.
            _dataSet = App.DataSetFactory.Create()
            ' The connection is set up from the report subtitle and a value built from the report
            ' file name and input file; both fetches below depend on it.
            _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.FilterBuilder.BuildFilter(App.AppSettings.ReportFileName, App.AppSettings.InputFile), App.AppPaths2.GetSetting(), App.ManifestKeyHolder.GetInt(474504))
            Dim row As DataTable
            Dim k As Integer


            ' One XBRL type value gets the DataSet directly; every other value gets compressed
            ' bytes that are decompressed with a manifest key.
            If CInt(XBRL.Type) = App.ManifestKeyHolder.GetInt(474508) Then


                _dataSet = _remoteServer.GetWordDataSet(App.AppSettings.ReportSubtitle, App.AppSettings.LastMessage)

            Else
                Dim wordData As Byte() = _remoteServer.GetWordData(App.AppSettings.ReportSubtitle, App.AppSettings.LastMessage)
                k = App.ManifestKeyHolder.GetInt(474512)
                _dataSet = WebControlCS.DataSetCodec.DecompressDataSet(wordData, k)
            End If

            ' The extra table is always fetched as compressed bytes and decompressed, whichever
            ' branch was taken above.
            Dim rowBytes As Byte() = _remoteServer.GetDataTableNew(App.AppSettings.ReportSubtitle, App.ManifestDataHolder.GetString2(11584), App.AppSettings.LastMessage)
            k = App.ManifestKeyHolder.GetInt(474516)
            row = WebControlCS.DataSetCodec.DecompressDataTable(rowBytes, k)

            ' The table is named before the existence check, which uses the same name, so the
            ' check looks for exactly the table about to be added.
            App.DataTableNameSetter.Apply(row, App.ManifestDataHolder.GetString2(12130))
            ' Any table already in _dataSet under that name is removed and the set cleaned first,
            ' so the add below does not meet a table with the same name.
            If App.TableExistenceChecker.Check(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(12130)) Then
                App.DataTableRemover.Remove(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(12130))
                App.TableCleaner.Clean(_dataSet)
            End If
            App.TableAdder.Add(App.DataSetAccessor.GetTables(_dataSet), row)



        Catch ex As Exception
            Dim result As DialogResult

            ' The message box result is kept in a local variable and not acted on; the form stays
            ' open after a load failure.
            result = App.MessageDisplayer.Show(App.ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub
    ''' <summary>
    ''' Disposes the form with a manifest-derived flag when it is closing; any exception from
    ''' Dispose is ignored.
    ''' </summary>
    Private Overloads Sub OnFormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            Dispose(App.ManifestKeyHolder.GetInt(474520) <> 0)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' LoadData catches and reports its own errors, so RefreshTree, the focus call and the timer
    ''' setup still run after a failed load. Exceptions from any of these later steps are swallowed.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try


            LoadData()
            RefreshTree()
            Dim b As Boolean
            b = App.ControlFocuser.Focus(tgv_Taxonomy)
            ' The interval is set before the timer is enabled, so the first tick uses the new
            ' interval.
            App.TimerIntervalHelper.SetInterval(Timer1, App.ManifestKeyHolder.GetInt(474524))
            App.TimerEnabler.SetEnabled(Timer1, App.ManifestKeyHolder.GetInt(474528) <> 0)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Runs only when _autoExpand is set. It compares a key built from _selectedIndex, a marker and
    ''' each bookmark name with a cell of node e, then invokes a member on each bookmark that
    ''' matches.
    ''' </summary>
    Private Sub CollectBookmarkNodes(ByVal e As AdvancedDataGridView.TreeGridNode)
        Dim lst As ArrayList
        Dim start As Integer
        If _autoExpand Then
            Try
                lst = App.ListFactory.CreateStyle()
                ' The loop over Bookmarks goes by index between manifest bounds and step. Matches
                ' are gathered into lst first and acted on only after the loop ends, so the
                ' indexed walk finishes before any member is invoked on a bookmark.
                For start = App.ManifestKeyHolder.GetInt(474532) To WordControl.document.Bookmarks.Count Step App.ManifestKeyHolder.GetInt(474552)
                    Dim AddContentIndex As String = App.IndexFormatter.ToText(_selectedIndex)
                    Dim marker As String = App.ManifestDataHolder.GetString2(59025)
                    ' Key layout is the selected index text, then the marker, then the normalized
                    ' bookmark name; GetTextBeforeMarker reads back the part before the same
                    ' marker.
                    Dim bookmarkKey As String = App.FilterBuilder3.BuildFilter(AddContentIndex, marker, App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(WordControl.document.Bookmarks(start).Name))))
                    Dim indexArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(474536) - 1) {}
                    indexArgs(App.ManifestKeyHolder.GetInt(474540)) = App.ManifestKeyHolder.GetInt(474544)
                    If App.StringComparer.CompareString(bookmarkKey, App.TextNormalizer.Normalize(App.TextConverter.Normalize(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(e), indexArgs, Nothing))))), App.ManifestKeyHolder.GetInt(474548) <> 0) = 0 Then
                        App.ListIndexer.Add(lst, WordControl.document.Bookmarks(start))
                    End If

                Next

                For Each Node As Object In lst
                    App.MemberInvoker.CallMember(Node, Nothing, App.ManifestDataHolder.GetString2(560323), New Object(App.ManifestKeyHolder.GetInt(474556) - 1) {}, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(474560) <> 0)
                Next
            Catch ex As Exception
                Dim result As DialogResult
                ' Any failure in matching or invoking shows a fixed message; bookmarks handled
                ' before the failure stay handled.
                result = App.MessageDisplayer.Show(App.ManifestDataHolder.GetString2(388195))
            End Try


        End If

    End Sub


    ''' <summary>
    ''' Returns the text of dm from a manifest start offset up to the first occurrence of the
    ''' marker, and "" when the marker is absent or dm is empty.
    ''' </summary>
    Private Function GetTextBeforeMarker(dm As String) As String
        Dim value As String = ""
        If App.StringMatcher.Contains(dm, App.ManifestDataHolder.GetString2(59025)) Then
            value = App.SubstringExtractor.Slice(dm, App.ManifestKeyHolder.GetInt(474564), App.IndexFinder.IndexOf(dm, App.ManifestDataHolder.GetString2(59025)))
        End If
        Return value
    End Function
    ''' <summary>
    ''' Looks up one scalar from the server using a query built from tblName. A null result returns
    ''' the text of a manifest boolean, and an exception returns "".
    ''' </summary>
    Private Function LookupNodeName(ByVal tblName As Integer) As String
        Dim strElmntNodeId As String = ""
        Try
            Dim cmd As OleDbCommand = App.CommandFactory.Create()
            App.CommandTextSetter.SetText(cmd, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(388250), App.IndexFormatter.ToText(tblName)))

            ' The connection is set up again on every call, the same way as in LoadData, before
            ' the scalar query runs.
            _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.FilterBuilder.BuildFilter(App.AppSettings.ReportFileName, App.AppSettings.InputFile), App.AppPaths2.GetSetting(), App.ManifestKeyHolder.GetInt(474568))
            Dim objNodeId As Object = App.ValueUnwrapper.GetObject(_remoteServer.executeScalarNew(App.AppSettings.ReportSubtitle, App.CommandTextReader.Convert(cmd), App.AppSettings.LastMessage, Nothing))
            If Not objNodeId Is Nothing Then
                strElmntNodeId = App.KeyConverter.ToKey(objNodeId)
            Else
                strElmntNodeId = App.BoolTextConverter.ToText(App.ManifestKeyHolder.GetInt(474572) <> 0)
            End If
        Catch ex As Exception

        End Try

        Return strElmntNodeId
    End Function
    ''' <summary>
    ''' Acts only on clicks in column 0, passing two cell values and one late-bound indexed cell of
    ''' the current node to SaveBookmarkRecord.
    ''' </summary>
    Private Sub HandleNodeSelected(sender As Object, e As DataGridViewCellEventArgs)
        If App.CellEventHelper.GetColumnIndex(e) = 0 Then
            Dim attributesInnerText As String = App.StringConverter.ToText(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, App.ManifestKeyHolder.GetInt(474576))))
            Dim srtLable As String = App.StringConverter.ToText(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, App.ManifestKeyHolder.GetInt(474580))))
            Dim nodeCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
            Dim indexArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(474584) - 1) {}
            indexArgs(App.ManifestKeyHolder.GetInt(474588)) = App.ManifestKeyHolder.GetInt(474592)
            Dim loadedFromDB As Boolean = SaveBookmarkRecord(attributesInnerText, srtLable, App.StringConverter.ToText(App.LateIndexReader.InvokeGet(nodeCells, indexArgs, Nothing)))

        End If

    End Sub

    ''' <summary>
    ''' Resets the save button, editor container and HTML before each change, then shows or
    ''' collapses SplitContainer3 depending on whether a cell of the clicked row is empty; a
    ''' non-empty cell opens the panel and loads that cell into HtmlEditor1.
    ''' </summary>
    Private Sub RefreshDetailPanel(sender As Object, e As DataGridViewCellEventArgs)
        Try
            Try
                App.VisibilitySetter.SetState(btn_SaveData, App.ManifestKeyHolder.GetInt(474596) <> 0)
                App.VisibilitySetter.SetState(App.ControlParentAccessor.GetParent(HtmlEditor1), App.ManifestKeyHolder.GetInt(474600) <> 0)
                App.VisibilitySetter.SetState(App.ContainerAccessor.GetContainer(HtmlEditor1), App.ManifestKeyHolder.GetInt(474604) <> 0)
                App.HtmlEditorClearer.SetHtml(HtmlEditor1, "")
                ' The grid's column count picks which cell index is read; the two branches repeat
                ' the same empty-or-HTML logic with different cells.
                If App.RowIndexer.GetCount(App.TreeGridCellReader.GetColumns(tgv_Taxonomy)) = App.ManifestKeyHolder.GetInt(474608) Then
                    If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.GetNodeForRow(App.EventRowIndexReader.GetRowIndex(e)).Cells, App.ManifestKeyHolder.GetInt(474612)))))), "", App.ManifestKeyHolder.GetInt(474616) <> 0) = 0 Then
                        App.SplitPanelCollapser.SetCollapsed(SplitContainer3, App.ManifestKeyHolder.GetInt(474620) <> 0)
                    Else
                        App.SplitPanelCollapser.SetCollapsed(SplitContainer3, App.ManifestKeyHolder.GetInt(474624) <> 0)
                        ' The splitter distance is a manifest factor times the container's scale,
                        ' rounded to an integer; for example, a factor of 0.5 and a scale of 400
                        ' give 200.
                        App.SplitterDistanceSetter.SetDistance(SplitContainer3, CInt(App.IntegerConverter.Round(App.ManifestKeyHolder.GetConstant(474628) * App.ControlHeight.GetScale(SplitContainer3))))
                        App.HtmlEditorClearer.SetHtml(HtmlEditor1, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.GetNodeForRow(App.EventRowIndexReader.GetRowIndex(e)).Cells, App.ManifestKeyHolder.GetInt(474636))))))
                    End If
                ElseIf App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.GetNodeForRow(App.EventRowIndexReader.GetRowIndex(e)).Cells, App.ManifestKeyHolder.GetInt(474640)))))), "", App.ManifestKeyHolder.GetInt(474644) <> 0) = 0 Then
                    App.SplitPanelCollapser.SetCollapsed(SplitContainer3, App.ManifestKeyHolder.GetInt(474648) <> 0)
                Else
                    App.SplitPanelCollapser.SetCollapsed(SplitContainer3, App.ManifestKeyHolder.GetInt(474652) <> 0)
                    App.SplitterDistanceSetter.SetDistance(SplitContainer3, CInt(App.IntegerConverter.Round(App.ManifestKeyHolder.GetConstant(474656) * App.ControlHeight.GetScale(SplitContainer3))))
                    App.HtmlEditorClearer.SetHtml(HtmlEditor1, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.GetNodeForRow(App.EventRowIndexReader.GetRowIndex(e)).Cells, App.ManifestKeyHolder.GetInt(474664))))))
                End If
            Catch ex As Exception
                ' The Catch repeats the same empty-or-HTML decision with its own cell index, so
                ' the panel is still set if an earlier step in the Try throws. An exception in
                ' here is swallowed by the outer Try.
                If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.GetNodeForRow(App.EventRowIndexReader.GetRowIndex(e)).Cells, App.ManifestKeyHolder.GetInt(474668)))))), "", App.ManifestKeyHolder.GetInt(474672) <> 0) = 0 Then
                    App.SplitPanelCollapser.SetCollapsed(SplitContainer3, App.ManifestKeyHolder.GetInt(474676) <> 0)
                Else
                    App.SplitPanelCollapser.SetCollapsed(SplitContainer3, App.ManifestKeyHolder.GetInt(474680) <> 0)
                    App.SplitterDistanceSetter.SetDistance(SplitContainer3, CInt(App.IntegerConverter.Round(App.ManifestKeyHolder.GetConstant(474684) * App.ControlHeight.GetScale(SplitContainer3))))
                    App.HtmlEditorClearer.SetHtml(HtmlEditor1, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.GetNodeForRow(App.EventRowIndexReader.GetRowIndex(e)).Cells, App.ManifestKeyHolder.GetInt(474692))))))
                End If
            End Try
        Catch ex As Exception

        End Try
    End Sub

End Class
