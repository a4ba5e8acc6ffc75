Partial Public Class Frm_CstmTaggingWord
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the child element rows of parentId under parentNode, fills each new node's cells,
    ''' and records one tagging row per node. It then recurses, so every level of the element
    ''' hierarchy below parentNode is built. parentSerial, serialPrefix and extraInfo reach each
    ''' recursive call unchanged, except parentSerial, which becomes the serial of the row just
    ''' added.
    ''' </summary>
    Private Sub AddTaggingNodes(ByVal parentNode As AdvancedDataGridView.TreeGridNode, ByVal parentId As Integer, ByVal elementTable As DataTable, ByVal linkId As Integer, Optional ByVal parentSerial As Integer = 0, Optional ByVal serialPrefix As String = "", Optional ByVal extraInfo As String = "")
        ' cellsObj is fetched again from the node named in each statement before every late-bound
        ' read or call. One variable therefore serves parentNode in the gate and link blocks and
        ' each new node inside the element loop, and no read depends on which node the previous
        ' statement used.
        Dim cellsObj As Object
        ' cellArgs is the index array handed to LateIndexReader.InvokeGet. Every read allocates a
        ' fresh array, and its length, the slot written and the value stored in that slot are all
        ' looked-up integers. The cell a read returns depends entirely on those lookups.
        Dim cellArgs As Object()
        ' canExpand only has meaning after the last And of a chain. The second chain, after the
        ' first If block, assigns it afresh instead of combining with it, so the two gates never
        ' mix results.
        Dim canExpand As Boolean

        ' This count decides the whole method. It counts elementTable rows whose looked-up column
        ' holds parentId as text. If the count exceeds a looked-up integer, this block runs and
        ' ends with Return. Otherwise control goes to the second gate after End If, which adds no
        ' element nodes and no tagging rows. The same filter is selected again before the element
        ' loop, so one parent's rows are filtered twice.
        If AppHelpers.RowSelector2.Select(elementTable, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(26021), AppHelpers.IndexFormatter.ToText(parentId))).Length > AppHelpers.EnumLookup.GetInt(241464) Then
            ' The first test reads one cell of parentNode, cleans and normalizes its text, and
            ' checks whether it contains a normalized fixed key. The same read, clean, normalize
            ' and match pattern repeats for each of the six tests.
            cellsObj = AppHelpers.NodeAccessor.GetCells(parentNode)
            ' New Object(n - 1) gives an array of n slots. The looked-up slot index written on the
            ' next line must be below n, or the assignment throws. Nothing here catches that, so
            ' it would leave the method before any node is added.
            cellArgs = New Object(AppHelpers.EnumLookup.GetInt(241468) - 1) {}
            cellArgs(AppHelpers.EnumLookup.GetInt(241472)) = AppHelpers.EnumLookup.GetInt(241476)
            ' The match result becomes 1 or 0 and is compared with a looked-up integer. That
            ' integer decides whether the test needs the text to be present or absent.
            canExpand = (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(cellsObj, cellArgs, Nothing)))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(134871))), 1, 0) = AppHelpers.EnumLookup.GetInt(241480))
            ' Each test refetches parentNode's cells and uses its own looked-up index, slot and
            ' comparison value with a different fixed key. Editing one test does not affect the
            ' others, but all six feed the same canExpand.
            cellsObj = AppHelpers.NodeAccessor.GetCells(parentNode)
            cellArgs = New Object(AppHelpers.EnumLookup.GetInt(241484) - 1) {}
            cellArgs(AppHelpers.EnumLookup.GetInt(241488)) = AppHelpers.EnumLookup.GetInt(241492)
            ' And is not short-circuiting, so every cell read and comparison runs even after
            ' an earlier one has failed. None of this is inside a Try, so a failed read
            ' propagates out of the method.
            canExpand = canExpand And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(cellsObj, cellArgs, Nothing)))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(158501))), 1, 0) = AppHelpers.EnumLookup.GetInt(241496))
            cellsObj = AppHelpers.NodeAccessor.GetCells(parentNode)
            cellArgs = New Object(AppHelpers.EnumLookup.GetInt(241500) - 1) {}
            cellArgs(AppHelpers.EnumLookup.GetInt(241504)) = AppHelpers.EnumLookup.GetInt(241508)
            canExpand = canExpand And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(cellsObj, cellArgs, Nothing)))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(135176))), 1, 0) = AppHelpers.EnumLookup.GetInt(241512))
            cellsObj = AppHelpers.NodeAccessor.GetCells(parentNode)
            cellArgs = New Object(AppHelpers.EnumLookup.GetInt(241516) - 1) {}
            cellArgs(AppHelpers.EnumLookup.GetInt(241520)) = AppHelpers.EnumLookup.GetInt(241524)
            canExpand = canExpand And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(cellsObj, cellArgs, Nothing)))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(368708))), 1, 0) = AppHelpers.EnumLookup.GetInt(241528))
            cellsObj = AppHelpers.NodeAccessor.GetCells(parentNode)
            cellArgs = New Object(AppHelpers.EnumLookup.GetInt(241532) - 1) {}
            cellArgs(AppHelpers.EnumLookup.GetInt(241536)) = AppHelpers.EnumLookup.GetInt(241540)
            canExpand = canExpand And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(cellsObj, cellArgs, Nothing)))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(135336))), 1, 0) = AppHelpers.EnumLookup.GetInt(241544))
            ' The sixth read is not stored in canExpand. It goes directly into the If below,
            ' together with the HasMatchingRows result.
            cellsObj = AppHelpers.NodeAccessor.GetCells(parentNode)
            cellArgs = New Object(AppHelpers.EnumLookup.GetInt(241548) - 1) {}
            cellArgs(AppHelpers.EnumLookup.GetInt(241552)) = AppHelpers.EnumLookup.GetInt(241556)
            ' HasMatchingRows(parentId) is called for every parent that reaches this line, even
            ' when the cell tests have already failed, because its result joins the
            ' non-short-circuit And. All seven comparisons must equal their looked-up integers
            ' before any link row is fetched or any PopulateNodes call runs.
            If canExpand And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(cellsObj, cellArgs, Nothing)))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(135410))), 1, 0) = AppHelpers.EnumLookup.GetInt(241560)) And (If(HasMatchingRows(parentId), 1, 0) = AppHelpers.EnumLookup.GetInt(241564)) Then
                ' Link rows are selected by linkId and do not depend on parentNode. Every
                ' parent that passes the gate therefore walks the same set of link rows.
                Dim linkRows As DataRow() = AppHelpers.RowSelector.SelectRows(elementTable, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(368745), AppHelpers.IndexFormatter.ToText(linkId), AppHelpers.ManifestDataHolder.GetString2(368760)), AppHelpers.ManifestDataHolder.GetString2(128608))
                ' With an empty link selection the upper bound is -1, so this loop does nothing
                ' and no PopulateNodes call runs for this parent. The element-row loop further
                ' down still runs either way, because it sits outside this If.
                For y As Integer = AppHelpers.EnumLookup.GetInt(241568) To linkRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(241600)
                    ' linkRow supplies only its key column. That value is appended to a fixed
                    ' filter prefix to select the child rows on the next statements.
                    Dim linkRow As DataRow = linkRows(y)
                    ' _tagList is replaced for each link row, so ids gathered for one link row
                    ' never carry over to the next. Because it is a field, its contents remain
                    ' after the method returns.
                    _tagList = AppHelpers.ListFactory.CreateStyle()
                    ' The filter text is built by joining a fixed prefix with the link row's
                    ' value. The child rows here are the rows tied to that link row, not rows
                    ' under parentId.
                    Dim childRows As DataRow() = AppHelpers.RowSelector.SelectRows(elementTable, AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.ManifestDataHolder.GetString2(26326), AppHelpers.RowFieldReader.GetColumnValue(linkRow, AppHelpers.ManifestDataHolder.GetString2(26016)))), AppHelpers.ManifestDataHolder.GetString2(128608))
                    ' The child rows come back in the order set by the sort argument passed to
                    ' SelectRows, and their keys are added to _tagList one by one in that order.
                    For z As Integer = AppHelpers.EnumLookup.GetInt(241572) To childRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(241576)
                        Dim childRow As DataRow = childRows(z)
                        ' The key is unwrapped before it is added. The For Each below converts
                        ' each entry to Integer, so a key value that cannot become an Integer
                        ' throws there, outside any Try.
                        AppHelpers.ListIndexer.Add(_tagList, AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(26016))))
                    Next
                    ' Each collected entry is consumed as an Integer id.
                    For Each childId As Integer In _tagList
                        ' parentNode's cells are read again for each child id. The value passed to
                        ' PopulateNodes therefore reflects any change an earlier PopulateNodes
                        ' call in this loop made to parentNode's cells.
                        cellsObj = AppHelpers.NodeAccessor.GetCells(parentNode)
                        cellArgs = New Object(AppHelpers.EnumLookup.GetInt(241580) - 1) {}
                        cellArgs(AppHelpers.EnumLookup.GetInt(241584)) = AppHelpers.EnumLookup.GetInt(241588)
                        ' PopulateNodes gets the current parentSerial, not a new serial,
                        ' because no tagging row is added for parentNode in this block.
                        PopulateNodes(parentNode, childId, elementTable, AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(cellsObj, cellArgs, Nothing))), AppHelpers.EnumLookup.GetInt(241592), parentSerial, AppHelpers.StringConverter.ToText(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(parentNode.Cells, AppHelpers.EnumLookup.GetInt(241596)))), extraInfo)
                    Next
                    ' This runs once per link row whenever parentNode has children. It can
                    ' therefore run several times for one parent, including when an earlier
                    ' link row supplied the children.
                    If parentNode.HasChildren Then
                        AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(parentNode), AppHelpers.NodeStyleColorProvider.CreateDefault())
                    End If
                Next
            End If

            ' This repeats the count query from the gate, keeping the rows this time. Each
            ' selected row can yield at most one child node of parentNode. A row may yield none if
            ' it is skipped, if its Try fails early, or if its node is later removed.
            Dim elementRows As DataRow() = AppHelpers.RowSelector2.Select(elementTable, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(26021), AppHelpers.IndexFormatter.ToText(parentId)))
            ' Start and step are looked-up integers. VB evaluates the For bounds once on entry, so
            ' the upper bound stays fixed at the array's last index.
            For dr As Integer = AppHelpers.EnumLookup.GetInt(241604) To elementRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(242364)
                Dim elementRow As DataRow = elementRows(dr)
                ' Only the low byte of the looked-up value counts. For example, 256 And &HFF =
                ' 0 gives False, and 257 And &HFF = 1 gives True.
                Dim removeIfEmpty As Boolean = (AppHelpers.EnumLookup.GetInt(241608) And &HFF) <> 0
                ' The eight tests use Or, which does not short-circuit, so all of them are
                ' evaluated. Six read the same column, and the last two read two other
                ' columns. A match on any one makes the row conditional.
                If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.ManifestDataHolder.GetString2(129509)) Or
                    AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.ManifestDataHolder.GetString2(158501)) Or
                    AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(135311))) Or
                    AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(135176))) Or
                    AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(158534))) Or
                    AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(79519)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(158565))) Or
                    AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(128456)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(12221))) Or
                    AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(219576)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(98544))) Then
                    ' Rows that match any of the eight tests take their flag from a second
                    ' looked-up value, again reduced to its low byte. Other rows keep the value
                    ' set at the top of the loop body. That value is recomputed for each element
                    ' row, so one row's flag never carries over to the next.
                    removeIfEmpty = (AppHelpers.EnumLookup.GetInt(241612) And &HFF) <> 0
                    ' This compares against a literal 0. A conditional row with no match in
                    ' that table is skipped before any node is created, so it gets no serial
                    ' and no tagging row.
                    If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(20559)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(26326), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(26016))))))).Length = 0 Then
                        ' Continue For goes straight to the next element row. _rowCounter is not
                        ' advanced, and neither _indexByPath nor _fieldMap changes for a skipped
                        ' row.
                        Continue For
                    End If
                End If
                ' An exception ends the work for this element row only, and the loop moves on
                ' to the next row. Anything already added to the tree, the maps or the tagging
                ' table for this row stays in place.
                Try
                    ' callArgs and copyBack are reassigned with fresh arrays before each
                    ' late-bound call that uses them. A write-back flag set by one call is never
                    ' read after a later call.
                    Dim callArgs As Object()
                    Dim copyBack As Boolean()
                    ' sourceRow is set to elementRow right before each write-back call. Every
                    ' SetRowValue in this method therefore writes into the element row currently
                    ' being processed, not into roleRow or a link row.
                    Dim sourceRow As DataRow

                    ' Only one slot of the new row's values is filled here. The other cells
                    ' are set through the member calls below.
                    Dim nodeValues(AppHelpers.EnumLookup.GetInt(241616) - 1) As Object
                    ' Only the element row's name column is supplied to Nodes.Add, at a looked-up
                    ' slot of an array whose length is also looked up. Every other cell of the new
                    ' node is filled afterwards.
                    nodeValues(AppHelpers.EnumLookup.GetInt(241620)) = AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(21130))
                    ' The node is attached under parentNode here, before any cell is written.
                    ' FullPath and FullIndexPath below need it attached, and the recursive call
                    ' later adds its own children beneath it.
                    parentNode.Nodes.Add(nodeValues)
                    ' The new node is taken by counting back from the end of the collection.
                    ' Nothing may be added to parentNode.Nodes between the Add and this read.
                    Dim newNode As AdvancedDataGridView.TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - AppHelpers.EnumLookup.GetInt(241624))
                    ' The Tag is set right after the node is attached, before any cell is filled.
                    ' Each node gets the object returned by its own ListFactory.CreateStyle call.
                    AppHelpers.NodeTagSetter.SetTag(newNode, AppHelpers.ListFactory.CreateStyle())

                    ' The member calls below are late-bound, with a flag array that allows
                    ' write-back. When the flag for an argument is set after the call, the
                    ' argument's final value is written back into the element row's column.
                    ' That keeps the row in step with what the cell stored.
                    cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                    sourceRow = elementRow
                    callArgs = New Object(AppHelpers.EnumLookup.GetInt(241628) - 1) {}
                    callArgs(AppHelpers.EnumLookup.GetInt(241632)) = AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(26016))
                    copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(241636) - 1) {}
                    copyBack(AppHelpers.EnumLookup.GetInt(241640)) = AppHelpers.EnumLookup.GetInt(241644) <> 0
                    ' CallMember invokes, on the cells object, a member named by a looked-up
                    ' string. The argument is the element row's key column. Whether the write-back
                    ' happens depends on the copyBack slot and the final flag, both taken from
                    ' looked-up integers.
                    AppHelpers.MemberInvoker.CallMember(cellsObj, Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(241648) <> 0)
                    If copyBack(AppHelpers.EnumLookup.GetInt(241652)) Then
                        ' The argument is unwrapped twice before it is written back into the key
                        ' column. The key later read for _fieldMap, the tagging row and the
                        ' recursion therefore sees the value after this call.
                        AppHelpers.RowValueWriter.SetRowValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(26016), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(241656)))))
                    End If

                    ' The tree path of the new node is the key for the table queried next. The
                    ' node must already be attached to the tree before this call.
                    Dim fullPath As String = tgv_Taxonomy.FullPath(newNode, "")
                    ' The node's path text plus a fixed suffix filter a table fetched by a
                    ' looked-up name. With more matches than a looked-up count, the node's numeric
                    ' cells come from a matching row. Otherwise the Else branch fills them with
                    ' looked-up integers. Both branches call the same members in the same order.
                    If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(218055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(218078), AppHelpers.SessionState.ToStr(CObj(fullPath)), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(241660) Then
                        ' The Select runs again instead of reusing the count query. The row is
                        ' taken at a looked-up index, which must be less than the count just
                        ' checked, or the outer Catch ends work on this element row.
                        Dim roleRow As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(218055)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(218078), AppHelpers.SessionState.ToStr(CObj(fullPath)), AppHelpers.ManifestDataHolder.GetString2(12688)))(AppHelpers.EnumLookup.GetInt(241664))
                        ' One column of the element row has three outcomes: it equals the first
                        ' fixed string, it equals the second, or it matches neither. A 0 result
                        ' from CompareString means equal, and the third argument is a looked-up
                        ' flag passed through unchanged.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218199), AppHelpers.EnumLookup.GetInt(241668) <> 0) = 0 Then
                            cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(241672) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(241676)) = AppHelpers.ManifestDataHolder.GetString2(218210)
                            ' The first two outcomes each write a fixed string to the cell and
                            ' pass no write-back flags. The element row's column keeps its
                            ' original text in those cases.
                            AppHelpers.MemberInvoker.CallMember(cellsObj, Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(241680) <> 0)
                        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218215), AppHelpers.EnumLookup.GetInt(241684) <> 0) = 0 Then
                            cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(241688) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(241692)) = AppHelpers.ManifestDataHolder.GetString2(218228)
                            AppHelpers.MemberInvoker.CallMember(cellsObj, Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(241696) <> 0)
                        Else
                            cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                            sourceRow = elementRow
                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(241700) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(241704)) = AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(241708) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(241712)) = AppHelpers.EnumLookup.GetInt(241716) <> 0
                            ' Only the fallback outcome passes the column's own value, and it
                            ' passes it with write-back. Row and cell can only diverge in the two
                            ' fixed-string cases.
                            AppHelpers.MemberInvoker.CallMember(cellsObj, Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(241720) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(241724)) Then
                                AppHelpers.RowValueWriter.SetRowValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(218176), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(241728)))))
                            End If
                        End If

                        cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                        callArgs = New Object(AppHelpers.EnumLookup.GetInt(241732) - 1) {}
                        ' Two columns of the matched row are formatted by NumberConverter.Format
                        ' and passed to the same member that received the key. Neither call writes
                        ' anything back into the matched row.
                        callArgs(AppHelpers.EnumLookup.GetInt(241736)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(roleRow, AppHelpers.ManifestDataHolder.GetString2(19812)))))
                        AppHelpers.MemberInvoker.CallMember(cellsObj, Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(241740) <> 0)

                        cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                        callArgs = New Object(AppHelpers.EnumLookup.GetInt(241744) - 1) {}
                        callArgs(AppHelpers.EnumLookup.GetInt(241748)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(roleRow, AppHelpers.ManifestDataHolder.GetString2(21098)))))
                        AppHelpers.MemberInvoker.CallMember(cellsObj, Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(241752) <> 0)

                        ' fullPath is passed with write-back and converted back to a String if
                        ' the call changed it.
                        cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                        callArgs = New Object(AppHelpers.EnumLookup.GetInt(241756) - 1) {}
                        callArgs(AppHelpers.EnumLookup.GetInt(241760)) = fullPath
                        copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(241764) - 1) {}
                        copyBack(AppHelpers.EnumLookup.GetInt(241768)) = AppHelpers.EnumLookup.GetInt(241772) <> 0
                        AppHelpers.MemberInvoker.CallMember(cellsObj, Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(241776) <> 0)
                        If copyBack(AppHelpers.EnumLookup.GetInt(241780)) Then
                            ' When the flag is set, the returned argument is converted to String
                            ' with ChangeType before it is assigned. DirectCast then only confirms
                            ' the type and does no conversion itself.
                            fullPath = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(241784))), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        ' The next two calls copy element-row columns into the node and write
                        ' any change back into the row.
                        cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                        sourceRow = elementRow
                        callArgs = New Object(AppHelpers.EnumLookup.GetInt(241788) - 1) {}
                        callArgs(AppHelpers.EnumLookup.GetInt(241792)) = AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(128439))
                        copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(241796) - 1) {}
                        copyBack(AppHelpers.EnumLookup.GetInt(241800)) = AppHelpers.EnumLookup.GetInt(241804) <> 0
                        AppHelpers.MemberInvoker.CallMember(cellsObj, Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(241808) <> 0)
                        If copyBack(AppHelpers.EnumLookup.GetInt(241812)) Then
                            AppHelpers.RowValueWriter.SetRowValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(128439), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(241816)))))
                        End If

                        cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                        sourceRow = elementRow
                        callArgs = New Object(AppHelpers.EnumLookup.GetInt(241820) - 1) {}
                        callArgs(AppHelpers.EnumLookup.GetInt(241824)) = AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(219702))
                        copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(241828) - 1) {}
                        copyBack(AppHelpers.EnumLookup.GetInt(241832)) = AppHelpers.EnumLookup.GetInt(241836) <> 0
                        AppHelpers.MemberInvoker.CallMember(cellsObj, Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(241840) <> 0)
                        If copyBack(AppHelpers.EnumLookup.GetInt(241844)) Then
                            AppHelpers.RowValueWriter.SetRowValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(219702), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(241848)))))
                        End If

                        cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                        sourceRow = elementRow
                        callArgs = New Object(AppHelpers.EnumLookup.GetInt(241852) - 1) {}
                        callArgs(AppHelpers.EnumLookup.GetInt(241856)) = AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(218176))
                        copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(241860) - 1) {}
                        copyBack(AppHelpers.EnumLookup.GetInt(241864)) = AppHelpers.EnumLookup.GetInt(241868) <> 0
                        ' This passes the same element column that the three-way test above
                        ' examined, with write-back. The test's outcome is fixed before this call,
                        ' so a changed value here does not redo the branch for this node.
                        AppHelpers.MemberInvoker.CallMember(cellsObj, Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(241872) <> 0)
                        If copyBack(AppHelpers.EnumLookup.GetInt(241876)) Then
                            AppHelpers.RowValueWriter.SetRowValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(218176), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(241880)))))
                        End If

                        ' The last call in this branch always passes an empty string, whatever
                        ' the element row holds.
                        cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                        callArgs = New Object(AppHelpers.EnumLookup.GetInt(241884) - 1) {}
                        callArgs(AppHelpers.EnumLookup.GetInt(241888)) = ""
                        AppHelpers.MemberInvoker.CallMember(cellsObj, Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(241892) <> 0)
                    Else
                        ' Without a matching row, this Else repeats the matched branch step for
                        ' step. The only differences are the two looked-up integers and the
                        ' absence of roleRow. A change to the order of calls, members or columns
                        ' in one branch must be made in the other as well.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218199), AppHelpers.EnumLookup.GetInt(241896) <> 0) = 0 Then
                            cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(241900) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(241904)) = AppHelpers.ManifestDataHolder.GetString2(218210)
                            AppHelpers.MemberInvoker.CallMember(cellsObj, Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(241908) <> 0)
                        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(218176)))))), AppHelpers.ManifestDataHolder.GetString2(218215), AppHelpers.EnumLookup.GetInt(241912) <> 0) = 0 Then
                            cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(241916) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(241920)) = AppHelpers.ManifestDataHolder.GetString2(218228)
                            ' As in the matched branch, the two fixed-string outcomes write a
                            ' constant to the cell and leave the element row untouched.
                            AppHelpers.MemberInvoker.CallMember(cellsObj, Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(241924) <> 0)
                        Else
                            cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                            sourceRow = elementRow
                            callArgs = New Object(AppHelpers.EnumLookup.GetInt(241928) - 1) {}
                            callArgs(AppHelpers.EnumLookup.GetInt(241932)) = AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(241936) - 1) {}
                            copyBack(AppHelpers.EnumLookup.GetInt(241940)) = AppHelpers.EnumLookup.GetInt(241944) <> 0
                            AppHelpers.MemberInvoker.CallMember(cellsObj, Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(241948) <> 0)
                            If copyBack(AppHelpers.EnumLookup.GetInt(241952)) Then
                                AppHelpers.RowValueWriter.SetRowValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(218176), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(241956)))))
                            End If
                        End If

                        ' These two cells get looked-up integers instead of the formatted
                        ' values from a matching row.
                        cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                        callArgs = New Object(AppHelpers.EnumLookup.GetInt(241960) - 1) {}
                        callArgs(AppHelpers.EnumLookup.GetInt(241964)) = AppHelpers.EnumLookup.GetInt(241968)
                        AppHelpers.MemberInvoker.CallMember(cellsObj, Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(241972) <> 0)

                        cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                        callArgs = New Object(AppHelpers.EnumLookup.GetInt(241976) - 1) {}
                        callArgs(AppHelpers.EnumLookup.GetInt(241980)) = AppHelpers.EnumLookup.GetInt(241984)
                        AppHelpers.MemberInvoker.CallMember(cellsObj, Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(241988) <> 0)

                        cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                        callArgs = New Object(AppHelpers.EnumLookup.GetInt(241992) - 1) {}
                        ' fullPath is passed with write-back here as well. The same ChangeType
                        ' conversion turns any returned value back into a String.
                        callArgs(AppHelpers.EnumLookup.GetInt(241996)) = fullPath
                        copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(242000) - 1) {}
                        copyBack(AppHelpers.EnumLookup.GetInt(242004)) = AppHelpers.EnumLookup.GetInt(242008) <> 0
                        AppHelpers.MemberInvoker.CallMember(cellsObj, Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(242012) <> 0)
                        If copyBack(AppHelpers.EnumLookup.GetInt(242016)) Then
                            fullPath = DirectCast(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(242020))), AppHelpers.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If

                        cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                        sourceRow = elementRow
                        callArgs = New Object(AppHelpers.EnumLookup.GetInt(242024) - 1) {}
                        callArgs(AppHelpers.EnumLookup.GetInt(242028)) = AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(128439))
                        copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(242032) - 1) {}
                        copyBack(AppHelpers.EnumLookup.GetInt(242036)) = AppHelpers.EnumLookup.GetInt(242040) <> 0
                        AppHelpers.MemberInvoker.CallMember(cellsObj, Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(242044) <> 0)
                        If copyBack(AppHelpers.EnumLookup.GetInt(242048)) Then
                            AppHelpers.RowValueWriter.SetRowValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(128439), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(242052)))))
                        End If

                        cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                        sourceRow = elementRow
                        callArgs = New Object(AppHelpers.EnumLookup.GetInt(242056) - 1) {}
                        callArgs(AppHelpers.EnumLookup.GetInt(242060)) = AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(219702))
                        copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(242064) - 1) {}
                        copyBack(AppHelpers.EnumLookup.GetInt(242068)) = AppHelpers.EnumLookup.GetInt(242072) <> 0
                        AppHelpers.MemberInvoker.CallMember(cellsObj, Nothing, AppHelpers.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(242076) <> 0)
                        If copyBack(AppHelpers.EnumLookup.GetInt(242080)) Then
                            AppHelpers.RowValueWriter.SetRowValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(219702), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(242084)))))
                        End If

                        cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                        sourceRow = elementRow
                        callArgs = New Object(AppHelpers.EnumLookup.GetInt(242088) - 1) {}
                        callArgs(AppHelpers.EnumLookup.GetInt(242092)) = AppHelpers.RowFieldReader.GetColumnValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(218176))
                        copyBack = New Boolean(AppHelpers.EnumLookup.GetInt(242096) - 1) {}
                        copyBack(AppHelpers.EnumLookup.GetInt(242100)) = AppHelpers.EnumLookup.GetInt(242104) <> 0
                        AppHelpers.MemberInvoker.CallMember(cellsObj, Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, AppHelpers.EnumLookup.GetInt(242108) <> 0)
                        If copyBack(AppHelpers.EnumLookup.GetInt(242112)) Then
                            AppHelpers.RowValueWriter.SetRowValue(sourceRow, AppHelpers.ManifestDataHolder.GetString2(218176), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(242116)))))
                        End If

                        cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                        callArgs = New Object(AppHelpers.EnumLookup.GetInt(242120) - 1) {}
                        callArgs(AppHelpers.EnumLookup.GetInt(242124)) = ""
                        ' Both branches end with this empty-string call, so the cell it sets never
                        ' holds element row data after either branch.
                        AppHelpers.MemberInvoker.CallMember(cellsObj, Nothing, AppHelpers.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(242128) <> 0)
                    End If

                    ' The cell read here must already be populated, because its value is the
                    ' map key.
                    cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                    ' The looked-up cell index must point at a cell that one of the branches above
                    ' has already filled. An empty or missing cell would make all such nodes share
                    ' one key.
                    cellArgs = New Object(AppHelpers.EnumLookup.GetInt(242132) - 1) {}
                    cellArgs(AppHelpers.EnumLookup.GetInt(242136)) = AppHelpers.EnumLookup.GetInt(242140)
                    ' The first node to produce a given key keeps its index path. Later nodes
                    ' with the same key do not replace it.
                    Dim indexKey As Object = Nothing
                    ' The existence test and the key stored below each come from their own cell
                    ' read. indexKey stays Nothing when the key was already present. That stops
                    ' the removal at the end from deleting an entry that belongs to an earlier
                    ' node.
                    If AppHelpers.HashLookup.GetValue(_indexByPath, AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(cellsObj, cellArgs, Nothing))) Is Nothing Then
                        cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                        cellArgs = New Object(AppHelpers.EnumLookup.GetInt(242144) - 1) {}
                        cellArgs(AppHelpers.EnumLookup.GetInt(242148)) = AppHelpers.EnumLookup.GetInt(242152)
                        indexKey = AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(cellsObj, cellArgs, Nothing))
                        ' The stored value is the node's index path, taken now while the node sits
                        ' as the last child of parentNode.
                        AppHelpers.HashAdder.AddEntry(_indexByPath, indexKey, tgv_Taxonomy.FullIndexPath(newNode))
                    End If
                    ' The first node seen for an element key is stored in _fieldMap. On every
                    ' later node with the same key, a line is appended to _pathBuilder
                    ' instead.
                    Dim fieldKey As Object = Nothing
                    If AppHelpers.HashLookup.GetValue(_fieldMap, AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                        AppHelpers.HashAdder.AddEntry(_fieldMap, AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(newNode))
                        ' fieldKey is set only in the branch that adds the entry. If this node is
                        ' later removed, only an entry this node created is taken out of
                        ' _fieldMap, and any _pathBuilder text already appended stays.
                        fieldKey = AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(26016)))
                    Else
                        ' The appended text holds the element key, a separator, the name
                        ' column, another separator, a cell of the parent node and a
                        ' terminator, in that order.
                        AppHelpers.TextAppender.Append(_pathBuilder, AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(26016)), AppHelpers.ManifestDataHolder.GetString2(43338)), AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(21130))), AppHelpers.ManifestDataHolder.GetString2(43338)), AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Parent.Cells, AppHelpers.EnumLookup.GetInt(242156)))), AppHelpers.ManifestDataHolder.GetString2(58765)))
                    End If

                    ' For rows whose flag is set, these lookups are skipped, and the cells
                    ' they would fill keep whatever they held.
                    If Not removeIfEmpty Then
                        ' Failures inside either lookup are caught here and never reach the outer
                        ' Catch. The node still gets its tagging row and its recursive call even
                        ' if both lookups fail.
                        Try
                            ' The cell is cleared first, so a missed lookup or a swallowed
                            ' exception leaves it empty rather than showing an earlier value.
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(242160)), "")
                            ' The table and filter column are fetched by looked-up names. The
                            ' filter combines a node cell, a fixed string and
                            ' AppSettings.Original. The second lookup below has the same shape but
                            ' passes AppSettings.Current, so the two fill their cells from rows
                            ' tied to different settings.
                            Dim costTable As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827))
                            Dim costColumn As String = AppHelpers.ManifestDataHolder.GetString2(12716)
                            cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                            cellArgs = New Object(AppHelpers.EnumLookup.GetInt(242164) - 1) {}
                            cellArgs(AppHelpers.EnumLookup.GetInt(242168)) = AppHelpers.EnumLookup.GetInt(242172)
                            ' As with the other lookups, the query runs once to count and again to
                            ' fetch. The fetch uses a looked-up row index that must be below that
                            ' count, or the empty Catch leaves the cell cleared.
                            If AppHelpers.RowSelector2.Select(costTable, AppHelpers.FilterBuilder2.BuildFilter(costColumn, AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(cellsObj, cellArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(218233), AppHelpers.AppSettings.Original)).Length > AppHelpers.EnumLookup.GetInt(242176) Then
                                costTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827))
                                costColumn = AppHelpers.ManifestDataHolder.GetString2(12716)
                                cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                                cellArgs = New Object(AppHelpers.EnumLookup.GetInt(242180) - 1) {}
                                cellArgs(AppHelpers.EnumLookup.GetInt(242184)) = AppHelpers.EnumLookup.GetInt(242188)
                                Dim costRow As DataRow = AppHelpers.RowSelector2.Select(costTable, AppHelpers.FilterBuilder2.BuildFilter(costColumn, AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(cellsObj, cellArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(218233), AppHelpers.AppSettings.Original))(AppHelpers.EnumLookup.GetInt(242192))
                                ' One cell receives a column of the matched row, cleaned and
                                ' converted to String.
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(242196)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(costRow, AppHelpers.ManifestDataHolder.GetString2(19943))))))
                                cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                                Dim setArgs(AppHelpers.EnumLookup.GetInt(242200) - 1) As Object
                                setArgs(AppHelpers.EnumLookup.GetInt(242204)) = AppHelpers.EnumLookup.GetInt(242208)
                                setArgs(AppHelpers.EnumLookup.GetInt(242212)) = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(costRow, AppHelpers.ManifestDataHolder.GetString2(218258)))))
                                ' A second column of the same row is written through the
                                ' late-bound indexer. setArgs holds the cell index and then the
                                ' value, and the two trailing flags are looked-up integers.
                                AppHelpers.LateIndexSetter.SetIndex(cellsObj, setArgs, Nothing, AppHelpers.EnumLookup.GetInt(242216) <> 0, AppHelpers.EnumLookup.GetInt(242220) <> 0)
                            End If
                        Catch ex As Exception
                        End Try
                        ' This is a separate Try from the one above, so a failure in the first
                        ' lookup does not stop this one.
                        Try
                            ' These are the same steps as the first lookup. They differ only in
                            ' the setting passed to the filter and in the looked-up cell indexes
                            ' they clear and write.
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(242224)), "")
                            Dim liqTable As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827))
                            Dim liqColumn As String = AppHelpers.ManifestDataHolder.GetString2(12716)
                            cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                            cellArgs = New Object(AppHelpers.EnumLookup.GetInt(242228) - 1) {}
                            cellArgs(AppHelpers.EnumLookup.GetInt(242232)) = AppHelpers.EnumLookup.GetInt(242236)
                            ' With no match under AppSettings.Current, the If is skipped, and the
                            ' cell cleared just above stays empty.
                            If AppHelpers.RowSelector2.Select(liqTable, AppHelpers.FilterBuilder2.BuildFilter(liqColumn, AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(cellsObj, cellArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(218233), AppHelpers.AppSettings.Current)).Length > AppHelpers.EnumLookup.GetInt(242240) Then
                                liqTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(19827))
                                liqColumn = AppHelpers.ManifestDataHolder.GetString2(12716)
                                cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                                cellArgs = New Object(AppHelpers.EnumLookup.GetInt(242244) - 1) {}
                                cellArgs(AppHelpers.EnumLookup.GetInt(242248)) = AppHelpers.EnumLookup.GetInt(242252)
                                Dim liqRow As DataRow = AppHelpers.RowSelector2.Select(liqTable, AppHelpers.FilterBuilder2.BuildFilter(liqColumn, AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(cellsObj, cellArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(218233), AppHelpers.AppSettings.Current))(AppHelpers.EnumLookup.GetInt(242256))
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(242260)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(liqRow, AppHelpers.ManifestDataHolder.GetString2(19943))))))
                                cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                                Dim setArgs(AppHelpers.EnumLookup.GetInt(242264) - 1) As Object
                                setArgs(AppHelpers.EnumLookup.GetInt(242268)) = AppHelpers.EnumLookup.GetInt(242272)
                                setArgs(AppHelpers.EnumLookup.GetInt(242276)) = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(liqRow, AppHelpers.ManifestDataHolder.GetString2(218258)))))
                                AppHelpers.LateIndexSetter.SetIndex(cellsObj, setArgs, Nothing, AppHelpers.EnumLookup.GetInt(242280) <> 0, AppHelpers.EnumLookup.GetInt(242284) <> 0)
                            End If
                        Catch ex As Exception
                        End Try
                    End If

                    ' _rowCounter is a field, so serials keep rising across sibling rows and
                    ' through the whole recursion. It advances only for rows that reach this line.
                    ' Removing a node or failing later in this Try does not step it back, which
                    ' leaves a serial with no row in the table.
                    _rowCounter += AppHelpers.EnumLookup.GetInt(242288)
                    ' Each new node appends exactly one row to _taggingTable. The slots below
                    ' must match that table's column order.
                    Dim tagRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(_taggingTable)
                    ' The slot count and each slot position are looked-up integers. A position at
                    ' or beyond the count throws, and the outer Catch then leaves the node in the
                    ' tree without any tagging row.
                    Dim tagValues(AppHelpers.EnumLookup.GetInt(242292) - 1) As Object
                    tagValues(AppHelpers.EnumLookup.GetInt(242296)) = _rowCounter
                    ' The key and another numeric column are stored as Double through
                    ' DoubleConverter. parentSerial is stored as received, so rows built directly
                    ' under the first caller's node carry that caller's value, which is 0 when the
                    ' argument is omitted.
                    tagValues(AppHelpers.EnumLookup.GetInt(242300)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(26016))))
                    tagValues(AppHelpers.EnumLookup.GetInt(242304)) = parentSerial
                    tagValues(AppHelpers.EnumLookup.GetInt(242308)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(128536))))
                    tagValues(AppHelpers.EnumLookup.GetInt(242312)) = AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(21130))
                    ' Two more element columns are copied into the tagging row unchanged, with no
                    ' conversion.
                    tagValues(AppHelpers.EnumLookup.GetInt(242316)) = AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(128399))
                    tagValues(AppHelpers.EnumLookup.GetInt(242320)) = AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(28060))
                    ' This slot is filled from a node cell, so it depends on the cell calls
                    ' above having already run.
                    Dim valueIndex As Integer = AppHelpers.EnumLookup.GetInt(242324)
                    cellsObj = AppHelpers.NodeAccessor.GetCells(newNode)
                    cellArgs = New Object(AppHelpers.EnumLookup.GetInt(242328) - 1) {}
                    cellArgs(AppHelpers.EnumLookup.GetInt(242332)) = AppHelpers.EnumLookup.GetInt(242336)
                    tagValues(valueIndex) = AppHelpers.LateIndexReader.InvokeGet(cellsObj, cellArgs, Nothing)
                    ' serialPrefix and extraInfo are stored on every row of the subtree
                    ' unchanged. The slot between them is always an empty string.
                    tagValues(AppHelpers.EnumLookup.GetInt(242340)) = serialPrefix
                    tagValues(AppHelpers.EnumLookup.GetInt(242344)) = ""
                    tagValues(AppHelpers.EnumLookup.GetInt(242348)) = extraInfo
                    ' The last slot receives a looked-up integer and no data from the element row.
                    tagValues(AppHelpers.EnumLookup.GetInt(242352)) = AppHelpers.EnumLookup.GetInt(242356)
                    ' The row is added before the node's children are built. A parent's row
                    ' therefore always comes before its descendants' rows in the table.
                    AppHelpers.RowAdder.AddRow(tagRows, tagValues)
                    ' The new row is read back as the last entry of the collection, which relies
                    ' on AddRow appending. tagRow is kept so that this exact row can be deleted if
                    ' the node is removed below.
                    Dim tagRow As DataRow = tagRows(tagRows.Count - 1)
                    ' The cell text combines serialPrefix, a fixed string and the element name
                    ' column.
                    AppHelpers.CellSetter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(newNode.Cells, AppHelpers.EnumLookup.GetInt(242360)), AppHelpers.StringJoiner2.Join(AppHelpers.FilterBuilder.BuildFilter(serialPrefix, AppHelpers.ManifestDataHolder.GetString2(59025)), AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(21130))))
                    ' The table is saved for each node before recursing. The rows of
                    ' completed nodes are persisted even if a deeper level later fails.
                    AppHelpers.TableChangesAccepter.AcceptChanges(_taggingTable)
                    ' The child level is built from this row's parent key, under the same
                    ' linkId, with this node's serial as parentSerial. The recursion only ends
                    ' if the parent keys in elementTable contain no cycle.
                    AddTaggingNodes(newNode, AppHelpers.IntConverter.ToInteger(AppHelpers.RowFieldReader.GetColumnValue(elementRow, AppHelpers.ManifestDataHolder.GetString2(26016))), elementTable, linkId, _rowCounter, serialPrefix, extraInfo)
                    ' The children check must follow the recursive call, because only that
                    ' call adds this node's children.
                    If newNode.HasChildren Then
                        ' This styles the node only after recursion has filled its children. It
                        ' uses the same call that styles parentNode in the link blocks.
                        AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(newNode), AppHelpers.NodeStyleColorProvider.CreateDefault())
                    ElseIf removeIfEmpty Then
                        ' Removal needs both the flag and a recursive call that added no children.
                        ' newNode is the last child of parentNode at this point, so removing it
                        ' shifts no index path already recorded for an earlier sibling.
                        parentNode.Nodes.Remove(newNode)
                        If indexKey IsNot Nothing Then _indexByPath.Remove(indexKey)
                        If fieldKey IsNot Nothing Then _fieldMap.Remove(fieldKey)
                        ' Delete only marks the row, because the table was accepted before the
                        ' recursion. The AcceptChanges that follows removes the row from
                        ' _taggingTable for good.
                        tagRow.Delete()
                        AppHelpers.TableChangesAccepter.AcceptChanges(_taggingTable)
                    End If
                Catch ex As Exception
                End Try
            Next
            ' After the child rows are processed, the method returns here without reaching the
            ' linked-element block below.
            Return
        End If

        ' This gate is reached only when the count test at the top fails. It repeats the six cell
        ' tests on parentNode with a new set of looked-up integers and leaves out HasMatchingRows.
        ' On this path, only PopulateNodes can add nodes.
        cellsObj = AppHelpers.NodeAccessor.GetCells(parentNode)
        cellArgs = New Object(AppHelpers.EnumLookup.GetInt(242368) - 1) {}
        cellArgs(AppHelpers.EnumLookup.GetInt(242372)) = AppHelpers.EnumLookup.GetInt(242376)
        ' Plain assignment starts a fresh chain here. Nothing from the first gate, which did not
        ' run on this path, affects the result.
        canExpand = (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(cellsObj, cellArgs, Nothing)))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(134871))), 1, 0) = AppHelpers.EnumLookup.GetInt(242380))
        cellsObj = AppHelpers.NodeAccessor.GetCells(parentNode)
        cellArgs = New Object(AppHelpers.EnumLookup.GetInt(242384) - 1) {}
        cellArgs(AppHelpers.EnumLookup.GetInt(242388)) = AppHelpers.EnumLookup.GetInt(242392)
        canExpand = canExpand And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(cellsObj, cellArgs, Nothing)))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(158501))), 1, 0) = AppHelpers.EnumLookup.GetInt(242396))
        cellsObj = AppHelpers.NodeAccessor.GetCells(parentNode)
        cellArgs = New Object(AppHelpers.EnumLookup.GetInt(242400) - 1) {}
        cellArgs(AppHelpers.EnumLookup.GetInt(242404)) = AppHelpers.EnumLookup.GetInt(242408)
        canExpand = canExpand And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(cellsObj, cellArgs, Nothing)))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(135176))), 1, 0) = AppHelpers.EnumLookup.GetInt(242412))
        cellsObj = AppHelpers.NodeAccessor.GetCells(parentNode)
        cellArgs = New Object(AppHelpers.EnumLookup.GetInt(242416) - 1) {}
        cellArgs(AppHelpers.EnumLookup.GetInt(242420)) = AppHelpers.EnumLookup.GetInt(242424)
        canExpand = canExpand And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(cellsObj, cellArgs, Nothing)))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(368708))), 1, 0) = AppHelpers.EnumLookup.GetInt(242428))
        cellsObj = AppHelpers.NodeAccessor.GetCells(parentNode)
        cellArgs = New Object(AppHelpers.EnumLookup.GetInt(242432) - 1) {}
        cellArgs(AppHelpers.EnumLookup.GetInt(242436)) = AppHelpers.EnumLookup.GetInt(242440)
        canExpand = canExpand And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(cellsObj, cellArgs, Nothing)))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(135336))), 1, 0) = AppHelpers.EnumLookup.GetInt(242444))
        cellsObj = AppHelpers.NodeAccessor.GetCells(parentNode)
        cellArgs = New Object(AppHelpers.EnumLookup.GetInt(242448) - 1) {}
        cellArgs(AppHelpers.EnumLookup.GetInt(242452)) = AppHelpers.EnumLookup.GetInt(242456)
        ' This uses the same non-short-circuit And, so all six cell reads run before the
        ' branch is decided.
        If canExpand And (If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(cellsObj, cellArgs, Nothing)))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(135410))), 1, 0) = AppHelpers.EnumLookup.GetInt(242460)) Then
            ' From here on, the steps repeat the link block in the first branch. A change to one
            ' copy must be mirrored in the other so both paths build linked children the same way.
            Dim linkRows As DataRow() = AppHelpers.RowSelector.SelectRows(elementTable, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(368745), AppHelpers.IndexFormatter.ToText(linkId), AppHelpers.ManifestDataHolder.GetString2(368760)), AppHelpers.ManifestDataHolder.GetString2(128608))
            For ss As Integer = AppHelpers.EnumLookup.GetInt(242464) To linkRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(242496)
                Dim linkRow As DataRow = linkRows(ss)
                ' _tagList is replaced for each link row here too. After the method returns, the
                ' field holds the ids from the last link row processed. With no link rows, it
                ' holds whatever an earlier call left.
                _tagList = AppHelpers.ListFactory.CreateStyle()
                Dim childRows As DataRow() = AppHelpers.RowSelector.SelectRows(elementTable, AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.ManifestDataHolder.GetString2(26326), AppHelpers.RowFieldReader.GetColumnValue(linkRow, AppHelpers.ManifestDataHolder.GetString2(26016)))), AppHelpers.ManifestDataHolder.GetString2(128608))
                For yy As Integer = AppHelpers.EnumLookup.GetInt(242468) To childRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(242472)
                    Dim childRow As DataRow = childRows(yy)
                    AppHelpers.ListIndexer.Add(_tagList, AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(childRow, AppHelpers.ManifestDataHolder.GetString2(26016))))
                Next
                ' The same parentSerial is passed to every PopulateNodes call, since no
                ' tagging row is added at this level.
                For Each childId As Integer In _tagList
                    cellsObj = AppHelpers.NodeAccessor.GetCells(parentNode)
                    cellArgs = New Object(AppHelpers.EnumLookup.GetInt(242476) - 1) {}
                    cellArgs(AppHelpers.EnumLookup.GetInt(242480)) = AppHelpers.EnumLookup.GetInt(242484)
                    ' The cell value and the cell text passed to PopulateNodes are read from
                    ' parentNode afresh for each id. A change an earlier call made to parentNode's
                    ' cells shows up in the next call.
                    PopulateNodes(parentNode, childId, elementTable, AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(cellsObj, cellArgs, Nothing))), AppHelpers.EnumLookup.GetInt(242488), parentSerial, AppHelpers.StringConverter.ToText(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(parentNode.Cells, AppHelpers.EnumLookup.GetInt(242492)))), extraInfo)
                Next
                ' This check runs once per link row, after that row's PopulateNodes calls. A
                ' parent that already had children before this block gets the style call even when
                ' no link row added anything.
                If parentNode.HasChildren Then
                    AppHelpers.ChildNodeAdder.AddNode(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(parentNode), AppHelpers.NodeStyleColorProvider.CreateDefault())
                End If
            Next
        End If
    End Sub
End Class
