' Builds one level of a taxonomy tree in the form's tree grid from a source DataTable, then
' recurses so that the whole subtree under a parent row is added depth-first. For each child row
' it adds a grid node, fills its cells from the row and from matching rows in tables of
' AppSettings.ExportData, and appends a summary row to dt_taxonomy. Form fields carry state from
' one row to the next and across recursion levels: _rowSequence numbers the summary rows,
' _sourcePath is set by some rows and used by later value lookups, and _selectedRows holds the
' last lookup result. The summary row is added before recursing, so each child's parentSequence
' refers to a row that already exists. Nodes that end up with children, or that are kept without
' them, are registered in PathByParentKey and PathByCode, and the first entry for a key wins.
Imports App

Partial Public Class frm_GenerateXmlNewCi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds one grid node per child row of parentRow, fills its cells, and appends a summary
    ''' row to dt_taxonomy. It then recurses depth-first into that row's children before moving
    ''' to the next sibling. A failing row is caught and discarded; a failed selection is shown.
    ''' </summary>
    Private Sub AddTaxonomyNodes(parentRow As DataRow, parentNode As AdvancedDataGridView.TreeGridNode, sourceTable As DataTable, Optional filterValue As String = "", Optional parentSequence As Integer = 0)
        ' Child rows of parentRow, selected and sorted by RowSelector; all of them share one sort
        ' text, whichever filter branch builds the selection.
        Dim rows As DataRow()
        ' Re-read for every row from ManifestKeyHolder and masked to its low byte, so only the
        ' lowest eight bits of that integer decide whether a childless node is dropped.
        Dim removeIfEmpty As Boolean
        ' The grid node built for the current row; later steps read and write its cells by index
        ' and through late-bound member calls.
        Dim node As AdvancedDataGridView.TreeGridNode
        ' Starts as the row's key column text; for rows that pass the check below, it is cut down
        ' to the part after a marker before it is shown or used in lookups.
        Dim nodeKey As String
        Dim elementName As String
        ' Flag kept as a Decimal and stored in the summary row: it is reset to 0 when the value
        ' lookup branch begins and set to 1 as soon as any lookup there finds a row, and the
        ' summary row records whatever it holds at that point.
        Dim hasValue As Decimal = 0D
        ' If selecting the rows throws, the error is shown and this whole level is skipped, so
        ' the parent gets no children from this call.
        Try
            ' An empty filterValue (comparison result 0) selects children with a fixed text joined
            ' to the parent's linking column value. Any other filterValue is first wrapped between
            ' two fixed texts and then joined the same way. Recursive calls always pass an empty
            ' filter, so only the top-level call can narrow the selection.
            If App.StringComparer.CompareString(filterValue, "", ManifestKeyHolder.GetInt(559720) <> 0) = 0 Then
                rows = RowSelector.SelectRows(sourceTable, StringConverter.ToText(StringJoiner2.Join(ManifestDataHolder.GetString2(26021), RowFieldReader.GetColumnValue(parentRow, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
            Else
                ' The extra filter applies only at this level; the rows found here are still
                ' linked to the parent through the same column value as in the unfiltered branch.
                rows = RowSelector.SelectRows(sourceTable, StringConverter.ToText(StringJoiner2.Join(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(219526), filterValue, ManifestDataHolder.GetString2(219551)), RowFieldReader.GetColumnValue(parentRow, ManifestDataHolder.GetString2(26016)))), ManifestDataHolder.GetString2(128608))
            End If
            ' Start index and step both come from ManifestKeyHolder; the upper bound is the last
            ' element of rows, so an empty selection adds nothing and the parent keeps no new
            ' children.
            For rowIndex As Integer = ManifestKeyHolder.GetInt(559724) To rows.Length - 1 Step ManifestKeyHolder.GetInt(561076)
                Dim row As DataRow = rows(rowIndex)
                ' Each row has its own handler: a failure anywhere below discards the rest of that
                ' row's work, including its summary row and its subtree, but a node already added
                ' to parentNode stays in the grid, and the loop moves on to the next sibling.
                Try
                    Dim args As Object()
                    Dim copyBack As Boolean()
                    Dim sourceRow As DataRow
                    ' Read here rather than once before the loop, so each row sees the current
                    ' setting when it reaches the removal check after recursion.
                    removeIfEmpty = (ManifestKeyHolder.GetInt(559728) And &HFF) <> 0
                    ' VB gives And higher precedence than Or, so a row is skipped when its key
                    ' contains a fixed text, or when NatureOfReport matches a fixed key and the
                    ' row's key is already in _columnList. Neither Or nor And short-circuits, so
                    ' every lookup in the expression runs even when the first test already
                    ' decides.
                    If StringMatcher.Contains(TextNormalizer.Normalize(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130)))), ManifestDataHolder.GetString2(372148)) Or App.StringComparer.CompareString(TextNormalizer.Normalize(NatureOfReport), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(107313)), ManifestKeyHolder.GetInt(559732) <> 0) = ManifestKeyHolder.GetInt(559736) And ListContainsChecker.Contains(_columnList, KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130)))) Then
                        Continue For
                    End If
                    ' The node is added with empty text and then fetched back from the collection
                    ' by position: the last node, offset by an integer from ManifestKeyHolder.
                    ' Later steps work on that fetched node.
                    Dim trv As AdvancedDataGridView.TreeGridNode = parentNode.Nodes.Add("")
                    node = parentNode.Nodes(parentNode.Nodes.Count - ManifestKeyHolder.GetInt(559740))
                    ' Key text as shown in the first cell and later used to find value rows when
                    ' its lookup cell is empty.
                    nodeKey = StringConverter.ToText(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130)))
                    ' When this column matches a fixed text, the row's path is stored in
                    ' _sourcePath. Being a form field, it stays in force for every later row,
                    ' siblings and descendants alike, until another matching row replaces it.
                    If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(219576))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(559744) <> 0) = 0 Then
                        _sourcePath = StringConverter.ToText(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(27604)))
                        ' Keeps the text after the marker: the start index is the marker's
                        ' position plus an offset from ManifestKeyHolder. If the marker were found
                        ' at index 3 and the offset were 1, characters from index 4 onward would
                        ' remain.
                        nodeKey = StringConverter2.AsString(StringSlicer.Substring(nodeKey, IndexFinder.IndexOf(nodeKey, ManifestDataHolder.GetString2(26361)) + ManifestKeyHolder.GetInt(559748)))
                    End If
                    ' The first cell gets the key before any lookup runs, so the node shows its
                    ' key even if everything after this fails.
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(559752)), nodeKey)
                    ' Each node receives its own new style object as its tag.
                    NodeTagSetter.SetTag(node, ListFactory.CreateStyle())

                    ' Late-bound call pattern used throughout: an argument array, an optional
                    ' copy-back flag array, and a member name held as text are handed to
                    ' MemberInvoker.CallMember on the node's cell collection.
                    args = New Object(ManifestKeyHolder.GetInt(559756) - 1) {}
                    sourceRow = row
                    args(ManifestKeyHolder.GetInt(559760)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(26016))
                    copyBack = New Boolean(ManifestKeyHolder.GetInt(559764) - 1) {}
                    ' The copy-back flag lets the call report that it changed its argument by
                    ' reference; only then is the new value written back to the row.
                    copyBack(ManifestKeyHolder.GetInt(559768)) = ManifestKeyHolder.GetInt(559772) <> 0
                    MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(559776) <> 0)
                    If copyBack(ManifestKeyHolder.GetInt(559780)) Then
                        ' Writes the changed value back into the same linking column of the source
                        ' row, so the row data and the grid stay in step.
                        RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(26016), args(ManifestKeyHolder.GetInt(559784)))
                    End If
                    ' Element name used to find a mapping row in ExportData; the calls below may
                    ' also replace it through copy-back.
                    elementName = StringConverter.ToText(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21113)))
                    ' Failures in this block skip the remaining cell filling and FillNodeName, but
                    ' the node keeps what was written so far and processing goes on with the value
                    ' lookups below.
                    Try
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(559792)), nodeKey)
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(559796)), StringConverter2.AsString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(27604)))))
                        ' Branches on whether ExportData's mapping table holds a row for this
                        ' element name. With a match, several cells are taken from the mapping
                        ' row; without one, configured integers and the row's own columns take
                        ' their place.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(elementName), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(559800) Then
                            ' Runs the same selection again and takes the row at an index from
                            ' ManifestKeyHolder; it is read only after the count test above has
                            ' passed.
                            Dim mappingRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(elementName), ManifestDataHolder.GetString2(12688)))(ManifestKeyHolder.GetInt(559804))
                            ' Two fixed values of this column are shown as fixed replacement
                            ' texts; any other value is passed through as it stands, with
                            ' copy-back to the row.
                            If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(559808) <> 0) = 0 Then
                                args = New Object(ManifestKeyHolder.GetInt(559812) - 1) {}
                                args(ManifestKeyHolder.GetInt(559816)) = ManifestDataHolder.GetString2(218210)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(559820) <> 0)
                            ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(559824) <> 0) = 0 Then
                                args = New Object(ManifestKeyHolder.GetInt(559828) - 1) {}
                                args(ManifestKeyHolder.GetInt(559832)) = ManifestDataHolder.GetString2(218228)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(559836) <> 0)
                            Else
                                args = New Object(ManifestKeyHolder.GetInt(559840) - 1) {}
                                sourceRow = row
                                ' Passes the raw column value, so a by-reference change made by
                                ' the member is written back into the row below.
                                args(ManifestKeyHolder.GetInt(559844)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(559848) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(559852)) = ManifestKeyHolder.GetInt(559856) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(559860) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(559864)) Then
                                    RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(218176), args(ManifestKeyHolder.GetInt(559868)))
                                End If
                            End If
                            args = New Object(ManifestKeyHolder.GetInt(559872) - 1) {}
                            ' Numeric columns of the mapping row are formatted by NumberConverter
                            ' before they are passed, after SessionState.Clean has prepared the
                            ' raw value.
                            args(ManifestKeyHolder.GetInt(559876)) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(mappingRow, ManifestDataHolder.GetString2(19812))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(559880) <> 0)
                            args = New Object(ManifestKeyHolder.GetInt(559884) - 1) {}
                            args(ManifestKeyHolder.GetInt(559888)) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(mappingRow, ManifestDataHolder.GetString2(21098))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(559892) <> 0)
                            args = New Object(ManifestKeyHolder.GetInt(559896) - 1) {}
                            args(ManifestKeyHolder.GetInt(559900)) = elementName
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(559904) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(559908)) = ManifestKeyHolder.GetInt(559912) <> 0
                            ' The element name is passed by reference; if the member changes it,
                            ' the new value is converted back to String below and used from then
                            ' on.
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(559916) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(559920)) Then
                                ' ChangeType with the runtime String type turns the returned
                                ' Object back into text, because args holds values as Object.
                                elementName = DirectCast(ValueTypeChanger.ChangeType(args(ManifestKeyHolder.GetInt(559924)), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If
                            args = New Object(ManifestKeyHolder.GetInt(559928) - 1) {}
                            ' These cells come from the source row rather than the mapping row, so
                            ' they are the same whether or not a mapping exists.
                            args(ManifestKeyHolder.GetInt(559932)) = SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(128439)))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(559936) <> 0)
                            args = New Object(ManifestKeyHolder.GetInt(559940) - 1) {}
                            args(ManifestKeyHolder.GetInt(559944)) = SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(219702)))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(559948) <> 0)
                            args = New Object(ManifestKeyHolder.GetInt(559952) - 1) {}
                            args(ManifestKeyHolder.GetInt(559956)) = SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176)))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(559960) <> 0)
                            args = New Object(ManifestKeyHolder.GetInt(559964) - 1) {}
                            args(ManifestKeyHolder.GetInt(559968)) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(mappingRow, ManifestDataHolder.GetString2(148082))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(559972) <> 0)
                            args = New Object(ManifestKeyHolder.GetInt(559976) - 1) {}
                            args(ManifestKeyHolder.GetInt(559980)) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(96981))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(559984) <> 0)
                            ' A non-empty path on the mapping row is used as it stands. Otherwise
                            ' the cell's current text is cleaned by removing five fixed
                            ' substrings.
                            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(mappingRow, ManifestDataHolder.GetString2(27604)))), "", ManifestKeyHolder.GetInt(559988) <> 0) <> 0 Then
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(559992)), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(mappingRow, ManifestDataHolder.GetString2(27604)))))
                            Else
                                ' The removals run one after another, each on the result of the
                                ' previous one, so a later pattern can match text that an earlier
                                ' removal has joined together; changing their order can change the
                                ' result.
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(559996)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560000))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                            End If
                        Else
                            ' Same choice of fixed replacement texts as in the mapping branch,
                            ' used here for rows that have no mapping entry.
                            If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218199), ManifestKeyHolder.GetInt(560004) <> 0) = 0 Then
                                args = New Object(ManifestKeyHolder.GetInt(560008) - 1) {}
                                args(ManifestKeyHolder.GetInt(560012)) = ManifestDataHolder.GetString2(218210)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(560016) <> 0)
                            ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218215), ManifestKeyHolder.GetInt(560020) <> 0) = 0 Then
                                args = New Object(ManifestKeyHolder.GetInt(560024) - 1) {}
                                args(ManifestKeyHolder.GetInt(560028)) = ManifestDataHolder.GetString2(218228)
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(560032) <> 0)
                            Else
                                args = New Object(ManifestKeyHolder.GetInt(560036) - 1) {}
                                sourceRow = row
                                args(ManifestKeyHolder.GetInt(560040)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(218176))
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(560044) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(560048)) = ManifestKeyHolder.GetInt(560052) <> 0
                                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(560056) <> 0)
                                If copyBack(ManifestKeyHolder.GetInt(560060)) Then
                                    RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(218176), args(ManifestKeyHolder.GetInt(560064)))
                                End If
                            End If
                            ' With no mapping row, an integer from ManifestKeyHolder is passed
                            ' where the mapping branch passes a formatted mapping value.
                            args = New Object(ManifestKeyHolder.GetInt(560068) - 1) {}
                            args(ManifestKeyHolder.GetInt(560072)) = ManifestKeyHolder.GetInt(560076)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(560080) <> 0)
                            args = New Object(ManifestKeyHolder.GetInt(560084) - 1) {}
                            args(ManifestKeyHolder.GetInt(560088)) = ManifestKeyHolder.GetInt(560092)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(560096) <> 0)
                            args = New Object(ManifestKeyHolder.GetInt(560100) - 1) {}
                            args(ManifestKeyHolder.GetInt(560104)) = elementName
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(560108) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(560112)) = ManifestKeyHolder.GetInt(560116) <> 0
                            ' Same by-reference handling of the element name as in the mapping
                            ' branch.
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(560120) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(560124)) Then
                                elementName = DirectCast(ValueTypeChanger.ChangeType(args(ManifestKeyHolder.GetInt(560128)), TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                            End If
                            args = New Object(ManifestKeyHolder.GetInt(560132) - 1) {}
                            sourceRow = row
                            ' Unlike the mapping branch, these row columns are passed with
                            ' copy-back, so a member that changes them also updates the source
                            ' row.
                            args(ManifestKeyHolder.GetInt(560136)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(128439))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(560140) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(560144)) = ManifestKeyHolder.GetInt(560148) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(560152) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(560156)) Then
                                RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(128439), args(ManifestKeyHolder.GetInt(560160)))
                            End If
                            args = New Object(ManifestKeyHolder.GetInt(560164) - 1) {}
                            sourceRow = row
                            args(ManifestKeyHolder.GetInt(560168)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(219702))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(560172) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(560176)) = ManifestKeyHolder.GetInt(560180) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(560184) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(560188)) Then
                                RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(219702), args(ManifestKeyHolder.GetInt(560192)))
                            End If
                            args = New Object(ManifestKeyHolder.GetInt(560196) - 1) {}
                            sourceRow = row
                            args(ManifestKeyHolder.GetInt(560200)) = RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(ManifestKeyHolder.GetInt(560204) - 1) {}
                            copyBack(ManifestKeyHolder.GetInt(560208)) = ManifestKeyHolder.GetInt(560212) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, ManifestKeyHolder.GetInt(560216) <> 0)
                            If copyBack(ManifestKeyHolder.GetInt(560220)) Then
                                RowValueWriter.SetRowValue(sourceRow, ManifestDataHolder.GetString2(218176), args(ManifestKeyHolder.GetInt(560224)))
                            End If
                            ' A configured integer again stands in for a mapping-row number.
                            args = New Object(ManifestKeyHolder.GetInt(560228) - 1) {}
                            args(ManifestKeyHolder.GetInt(560232)) = ManifestKeyHolder.GetInt(560236)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(560240) <> 0)
                            args = New Object(ManifestKeyHolder.GetInt(560244) - 1) {}
                            args(ManifestKeyHolder.GetInt(560248)) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(96981))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(560252) <> 0)
                            ' Without a mapping row there is no path to prefer, so the
                            ' five-substring cleanup is always applied here.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560256)), StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560260))))), ManifestDataHolder.GetString2(218113), ""), ManifestDataHolder.GetString2(75870), ""), ManifestDataHolder.GetString2(218134), ""), ManifestDataHolder.GetString2(218159), ""), ManifestDataHolder.GetString2(218000), ""))
                        End If
                        ' Reached only when every step above succeeded; after an exception in this
                        ' block the call is skipped for this node.
                        FillNodeName(node)
                    Catch ex As Exception
                    End Try
                    ' Rows whose column matches this fixed text get three cells emptied and no
                    ' value lookup, and hasValue keeps whatever it held before.
                    If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(128456)))), ManifestDataHolder.GetString2(12221), ManifestKeyHolder.GetInt(560264) <> 0) = 0 Then
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560268)), "")
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560272)), "")
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560276)), "")
                    Else
                        ' Reset per row before the lookups below, so a value found for an earlier
                        ' sibling does not carry over into this row's summary.
                        hasValue = 0D
                        ' Any failure here stops the remaining lookups for this row only; cells
                        ' already filled keep their values.
                        Try
                            ' Emptied first, so a lookup that finds nothing leaves these cells
                            ' blank.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560280)), "")
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560284)), "")
                            Dim filterSuffix As String
                            Dim parts As String()
                            ' Only when this cell is still empty is it filled: with a value from a
                            ' matching ExportData row if there is one, and with nodeKey otherwise.
                            If App.StringComparer.CompareString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560288)))), "", ManifestKeyHolder.GetInt(560292) <> 0) = 0 Then
                                ' Six parts in fixed order: a text, the key, a text, _sourcePath,
                                ' a text and the date format. They are joined into one filter, so
                                ' a _sourcePath set by an earlier row affects this match.
                                parts = New String(ManifestKeyHolder.GetInt(560296) - 1) {}
                                parts(ManifestKeyHolder.GetInt(560300)) = ManifestDataHolder.GetString2(12716)
                                parts(ManifestKeyHolder.GetInt(560304)) = SessionState.ToStr(nodeKey)
                                parts(ManifestKeyHolder.GetInt(560308)) = ManifestDataHolder.GetString2(360075)
                                parts(ManifestKeyHolder.GetInt(560312)) = SessionState.ToStr(_sourcePath)
                                parts(ManifestKeyHolder.GetInt(560316)) = ManifestDataHolder.GetString2(21329)
                                parts(ManifestKeyHolder.GetInt(560320)) = AppSettings.DefaultDateFormat
                                ' Takes the row only when the match count equals an integer from
                                ' ManifestKeyHolder; any other count falls back to nodeKey.
                                If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), ArrayJoiner.JoinValues(parts)).Length = ManifestKeyHolder.GetInt(560324) Then
                                    parts = New String(ManifestKeyHolder.GetInt(560328) - 1) {}
                                    parts(ManifestKeyHolder.GetInt(560332)) = ManifestDataHolder.GetString2(12716)
                                    parts(ManifestKeyHolder.GetInt(560336)) = SessionState.ToStr(nodeKey)
                                    parts(ManifestKeyHolder.GetInt(560340)) = ManifestDataHolder.GetString2(360075)
                                    parts(ManifestKeyHolder.GetInt(560344)) = SessionState.ToStr(_sourcePath)
                                    parts(ManifestKeyHolder.GetInt(560348)) = ManifestDataHolder.GetString2(21329)
                                    parts(ManifestKeyHolder.GetInt(560352)) = AppSettings.DefaultDateFormat
                                    ' Same filter selected a second time; the row is taken at an
                                    ' index from ManifestKeyHolder.
                                    Dim valueRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), ArrayJoiner.JoinValues(parts))(ManifestKeyHolder.GetInt(560356))
                                    ' A blank value on the matched row also falls back to nodeKey,
                                    ' so the cell is filled either way once this branch is
                                    ' entered.
                                    If App.StringComparer.CompareString(SessionState.Clean(RowFieldReader.GetColumnValue(valueRow, ManifestDataHolder.GetString2(218258))), "", ManifestKeyHolder.GetInt(560360) <> 0) <> 0 Then
                                        CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560364)), SessionState.Clean(RowFieldReader.GetColumnValue(valueRow, ManifestDataHolder.GetString2(218258))))
                                    Else
                                        CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560368)), nodeKey)
                                    End If
                                Else
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560372)), nodeKey)
                                End If
                            End If
                            ' Each Contains result becomes 1 or 0 and is compared with an integer
                            ' from ManifestKeyHolder. The three tests are joined with And, which
                            ' does not short-circuit, so all three must agree to pick the first
                            ' colour provider.
                            If (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(560376)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(560380)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(158501)), 1, 0) = ManifestKeyHolder.GetInt(560384)) Then
                                ' Passes the node's default cell style and a colour from one of
                                ' two providers to ChildNodeAdder.AddNode.
                                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), NodeStyleColorProvider.CreateDefault())
                            Else
                                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), ForeColorProvider.Create())
                            End If
                            ' Date, number and currency lookups each have their own handler, so
                            ' one failing lookup does not stop the other two.
                            Try
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560388)), "")
                                args = New Object(ManifestKeyHolder.GetInt(560392) - 1) {}
                                args(ManifestKeyHolder.GetInt(560396)) = ManifestKeyHolder.GetInt(560400)
                                ' The filter pairs a cell value, read late-bound by index, with
                                ' the date format. _selectedRows is overwritten by each lookup and
                                ' holds the last successful result; if a select throws, it keeps
                                ' the previous one.
                                Me._selectedRows = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(12716), SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), args, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.DefaultDateFormat))
                                If _selectedRows.Length > ManifestKeyHolder.GetInt(560404) Then
                                    ' Only the first matching row is used; further matches are
                                    ' ignored in this single-value path.
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560408)), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(_selectedRows(ManifestKeyHolder.GetInt(560412)), ManifestDataHolder.GetString2(19943)))))
                                    hasValue = 1D
                                End If
                            Catch ex As Exception
                            End Try
                            Try
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560416)), "")
                                args = New Object(ManifestKeyHolder.GetInt(560420) - 1) {}
                                args(ManifestKeyHolder.GetInt(560424)) = ManifestKeyHolder.GetInt(560428)
                                ' Same lookup as above with the number format instead of the date
                                ' format.
                                Me._selectedRows = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(12716), SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), args, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.DefaultNumberFormat))
                                If _selectedRows.Length > ManifestKeyHolder.GetInt(560432) Then
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560436)), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(_selectedRows(ManifestKeyHolder.GetInt(560440)), ManifestDataHolder.GetString2(19943)))))
                                    hasValue = 1D
                                End If
                            Catch ex As Exception
                            End Try
                            Try
                                CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560444)), "")
                                args = New Object(ManifestKeyHolder.GetInt(560448) - 1) {}
                                args(ManifestKeyHolder.GetInt(560452)) = ManifestKeyHolder.GetInt(560456)
                                ' Same lookup again with the currency format.
                                Me._selectedRows = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(12716), SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), args, Nothing)), ManifestDataHolder.GetString2(21329), AppSettings.DefaultCurrencyFormat))
                                If _selectedRows.Length > ManifestKeyHolder.GetInt(560460) Then
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560464)), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(_selectedRows(ManifestKeyHolder.GetInt(560468)), ManifestDataHolder.GetString2(19943)))))
                                    hasValue = 1D
                                End If
                            Catch ex As Exception
                            End Try
                            ' An empty suffix adds nothing to the filters below; it becomes
                            ' non-empty only when the row has text in this column.
                            filterSuffix = ""
                            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(81672)))), "", ManifestKeyHolder.GetInt(560472) <> 0) <> 0 Then
                                ' Filters further on the row's key column, so the value rows below
                                ' must also match this row's key.
                                filterSuffix = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(616016), SessionState.ToStr(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130)))), ManifestDataHolder.GetString2(12688))
                            End If
                            ' Each CompareString result is masked with &HFFFFFFFFL, turning -1
                            ' into 4294967295 while 0 and 1 stay as they are, and is then compared
                            ' with a masked ManifestKeyHolder integer. Against a threshold of 0,
                            ' both a lower and a higher ordering would count as greater and only
                            ' equality would not. The five tests are joined with And, so all must
                            ' hold for the single-row branch.
                            If ((App.StringComparer.CompareString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(128439))), ManifestDataHolder.GetString2(134871), ManifestKeyHolder.GetInt(560476) <> 0) And &HFFFFFFFFL) > (ManifestKeyHolder.GetInt(560480) And &HFFFFFFFFL)) And ((App.StringComparer.CompareString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(128439))), ManifestDataHolder.GetString2(135176), ManifestKeyHolder.GetInt(560484) <> 0) And &HFFFFFFFFL) > (ManifestKeyHolder.GetInt(560488) And &HFFFFFFFFL)) And ((App.StringComparer.CompareString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(128439))), ManifestDataHolder.GetString2(135410), ManifestKeyHolder.GetInt(560492) <> 0) And &HFFFFFFFFL) > (ManifestKeyHolder.GetInt(560496) And &HFFFFFFFFL)) And ((App.StringComparer.CompareString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(128439))), ManifestDataHolder.GetString2(133761), ManifestKeyHolder.GetInt(560500) <> 0) And &HFFFFFFFFL) > (ManifestKeyHolder.GetInt(560504) And &HFFFFFFFFL)) And ((App.StringComparer.CompareString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(128439))), ManifestDataHolder.GetString2(135336), ManifestKeyHolder.GetInt(560508) <> 0) And &HFFFFFFFFL) > (ManifestKeyHolder.GetInt(560512) And &HFFFFFFFFL)) Then
                                parts = New String(ManifestKeyHolder.GetInt(560516) - 1) {}
                                parts(ManifestKeyHolder.GetInt(560520)) = ManifestDataHolder.GetString2(12716)
                                args = New Object(ManifestKeyHolder.GetInt(560528) - 1) {}
                                args(ManifestKeyHolder.GetInt(560532)) = ManifestKeyHolder.GetInt(560536)
                                parts(ManifestKeyHolder.GetInt(560524)) = SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), args, Nothing))
                                parts(ManifestKeyHolder.GetInt(560540)) = ManifestDataHolder.GetString2(21329)
                                parts(ManifestKeyHolder.GetInt(560544)) = AppSettings.DefaultDateFormat
                                parts(ManifestKeyHolder.GetInt(560548)) = filterSuffix
                                ' Same six-part filter shape as before, with filterSuffix as the
                                ' last part.
                                Dim dateRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), ArrayJoiner.JoinValues(parts))
                                ' The row at this configured index is used if it exists; an empty
                                ' or shorter result leaves the cell untouched and hasValue
                                ' unchanged.
                                Dim dateIndex As Integer = ManifestKeyHolder.GetInt(560552)
                                If dateIndex < dateRows.Length Then
                                    Dim dateRow As DataRow = dateRows(dateIndex)
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560556)), SessionState.Clean(RowFieldReader.GetColumnValue(dateRow, ManifestDataHolder.GetString2(21383))))
                                    hasValue = 1D
                                End If
                                parts = New String(ManifestKeyHolder.GetInt(560560) - 1) {}
                                parts(ManifestKeyHolder.GetInt(560564)) = ManifestDataHolder.GetString2(12716)
                                args = New Object(ManifestKeyHolder.GetInt(560572) - 1) {}
                                args(ManifestKeyHolder.GetInt(560576)) = ManifestKeyHolder.GetInt(560580)
                                parts(ManifestKeyHolder.GetInt(560568)) = SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), args, Nothing))
                                parts(ManifestKeyHolder.GetInt(560584)) = ManifestDataHolder.GetString2(21329)
                                parts(ManifestKeyHolder.GetInt(560588)) = AppSettings.DefaultNumberFormat
                                parts(ManifestKeyHolder.GetInt(560592)) = filterSuffix
                                ' Number format variant of the single-row read above.
                                Dim numberRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), ArrayJoiner.JoinValues(parts))
                                Dim numberIndex As Integer = ManifestKeyHolder.GetInt(560596)
                                If numberIndex < numberRows.Length Then
                                    Dim numberRow As DataRow = numberRows(numberIndex)
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560600)), SessionState.Clean(RowFieldReader.GetColumnValue(numberRow, ManifestDataHolder.GetString2(21383))))
                                    hasValue = 1D
                                End If
                                parts = New String(ManifestKeyHolder.GetInt(560604) - 1) {}
                                parts(ManifestKeyHolder.GetInt(560608)) = ManifestDataHolder.GetString2(12716)
                                args = New Object(ManifestKeyHolder.GetInt(560616) - 1) {}
                                args(ManifestKeyHolder.GetInt(560620)) = ManifestKeyHolder.GetInt(560624)
                                parts(ManifestKeyHolder.GetInt(560612)) = SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), args, Nothing))
                                parts(ManifestKeyHolder.GetInt(560628)) = ManifestDataHolder.GetString2(21329)
                                parts(ManifestKeyHolder.GetInt(560632)) = AppSettings.DefaultCurrencyFormat
                                parts(ManifestKeyHolder.GetInt(560636)) = filterSuffix
                                ' Currency format variant of the single-row read above.
                                Dim currencyRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), ArrayJoiner.JoinValues(parts))
                                Dim currencyIndex As Integer = ManifestKeyHolder.GetInt(560640)
                                If currencyIndex < currencyRows.Length Then
                                    Dim currencyRow As DataRow = currencyRows(currencyIndex)
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560644)), SessionState.Clean(RowFieldReader.GetColumnValue(currencyRow, ManifestDataHolder.GetString2(21383))))
                                    hasValue = 1D
                                End If
                            Else
                                ' In this branch every matching row is summed into the cell
                                ' instead of just one row being read.
                                parts = New String(ManifestKeyHolder.GetInt(560648) - 1) {}
                                parts(ManifestKeyHolder.GetInt(560652)) = ManifestDataHolder.GetString2(12716)
                                args = New Object(ManifestKeyHolder.GetInt(560660) - 1) {}
                                args(ManifestKeyHolder.GetInt(560664)) = ManifestKeyHolder.GetInt(560668)
                                parts(ManifestKeyHolder.GetInt(560656)) = SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), args, Nothing))
                                parts(ManifestKeyHolder.GetInt(560672)) = ManifestDataHolder.GetString2(21329)
                                parts(ManifestKeyHolder.GetInt(560676)) = AppSettings.DefaultDateFormat
                                parts(ManifestKeyHolder.GetInt(560680)) = filterSuffix
                                Dim dateRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), ArrayJoiner.JoinValues(parts))
                                ' Start and step come from ManifestKeyHolder; the end bound is the
                                ' last matching row, so zero matches leave the cell as it is.
                                For dateIndex As Integer = ManifestKeyHolder.GetInt(560684) To dateRows.Length - 1 Step ManifestKeyHolder.GetInt(560696)
                                    Dim dateRow As DataRow = dateRows(dateIndex)
                                    ' Adds each row's amount to the cell's current value, both
                                    ' converted to Double. Starting from 0, rows holding 10 and
                                    ' 2.5 leave 12.5 in the cell after two passes.
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560688)), DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560692)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(dateRow, ManifestDataHolder.GetString2(21383))))
                                    hasValue = 1D
                                Next
                                parts = New String(ManifestKeyHolder.GetInt(560700) - 1) {}
                                parts(ManifestKeyHolder.GetInt(560704)) = ManifestDataHolder.GetString2(12716)
                                args = New Object(ManifestKeyHolder.GetInt(560712) - 1) {}
                                args(ManifestKeyHolder.GetInt(560716)) = ManifestKeyHolder.GetInt(560720)
                                parts(ManifestKeyHolder.GetInt(560708)) = SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), args, Nothing))
                                parts(ManifestKeyHolder.GetInt(560724)) = ManifestDataHolder.GetString2(21329)
                                parts(ManifestKeyHolder.GetInt(560728)) = AppSettings.DefaultNumberFormat
                                parts(ManifestKeyHolder.GetInt(560732)) = filterSuffix
                                Dim numberRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), ArrayJoiner.JoinValues(parts))
                                ' Same summing for rows found with the number format.
                                For numberIndex As Integer = ManifestKeyHolder.GetInt(560736) To numberRows.Length - 1 Step ManifestKeyHolder.GetInt(560748)
                                    Dim numberRow As DataRow = numberRows(numberIndex)
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560740)), DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560744)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(numberRow, ManifestDataHolder.GetString2(21383))))
                                    hasValue = 1D
                                Next
                                parts = New String(ManifestKeyHolder.GetInt(560752) - 1) {}
                                parts(ManifestKeyHolder.GetInt(560756)) = ManifestDataHolder.GetString2(12716)
                                args = New Object(ManifestKeyHolder.GetInt(560764) - 1) {}
                                args(ManifestKeyHolder.GetInt(560768)) = ManifestKeyHolder.GetInt(560772)
                                parts(ManifestKeyHolder.GetInt(560760)) = SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), args, Nothing))
                                parts(ManifestKeyHolder.GetInt(560776)) = ManifestDataHolder.GetString2(21329)
                                parts(ManifestKeyHolder.GetInt(560780)) = AppSettings.DefaultCurrencyFormat
                                parts(ManifestKeyHolder.GetInt(560784)) = filterSuffix
                                Dim currencyRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), ArrayJoiner.JoinValues(parts))
                                ' Same summing for rows found with the currency format.
                                For currencyIndex As Integer = ManifestKeyHolder.GetInt(560788) To currencyRows.Length - 1 Step ManifestKeyHolder.GetInt(560800)
                                    Dim currencyRow As DataRow = currencyRows(currencyIndex)
                                    CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560792)), DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(560796)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(currencyRow, ManifestDataHolder.GetString2(21383))))
                                    hasValue = 1D
                                Next
                            End If
                            args = New Object(ManifestKeyHolder.GetInt(560804) - 1) {}
                            args(ManifestKeyHolder.GetInt(560808)) = ManifestKeyHolder.GetInt(560812)
                            If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), FilterBuilder2.Build(ManifestDataHolder.GetString2(12716), SessionState.ToStr(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), args, Nothing)), ManifestDataHolder.GetString2(616059), filterSuffix)).Length > ManifestKeyHolder.GetInt(560816) Then
                                args = New Object(ManifestKeyHolder.GetInt(560820) - 1) {}
                                args(ManifestKeyHolder.GetInt(560824)) = ManifestKeyHolder.GetInt(560828)
                                ListIndexer.IndexOf(ExportBuffers.VisibleColumns, LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), args, Nothing))
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                    ' These three cells are filled whether or not the value lookup ran or failed,
                    ' because they sit outside its handler.
                    args = New Object(ManifestKeyHolder.GetInt(560832) - 1) {}
                    args(ManifestKeyHolder.GetInt(560836)) = SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(395355)))
                    MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(560840) <> 0)
                    args = New Object(ManifestKeyHolder.GetInt(560844) - 1) {}
                    ' IIf evaluates both fixed texts before choosing; the column decides by
                    ' comparing equal to an integer from ManifestKeyHolder.
                    args(ManifestKeyHolder.GetInt(560848)) = IIf(App.StringComparer.CompareString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(395374))), ManifestDataHolder.GetString2(134695), ManifestKeyHolder.GetInt(560852) <> 0) = ManifestKeyHolder.GetInt(560856), ManifestDataHolder.GetString2(3176), ManifestDataHolder.GetString2(3179))
                    MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(560860) <> 0)
                    args = New Object(ManifestKeyHolder.GetInt(560864) - 1) {}
                    args(ManifestKeyHolder.GetInt(560868)) = SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21098)))
                    MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(560872) <> 0)
                    args = New Object(ManifestKeyHolder.GetInt(560876) - 1) {}
                    args(ManifestKeyHolder.GetInt(560880)) = SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(362086)))
                    MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(560884) <> 0)
                    ' Incremented before the summary row is built, so this row's own number is the
                    ' one stored below and passed to its children as their parentSequence. The
                    ' field is not reset within this method, so numbering continues across
                    ' siblings and recursion levels.
                    _rowSequence += ManifestKeyHolder.GetInt(560888)
                    ' Summary values are placed by configured indices and handed to
                    ' RowAdder.AddRow with dt_taxonomy's rows, so each position must line up with
                    ' the column it is meant for.
                    Dim taxonomyRows As DataRowCollection = RowCollectionProvider.GetRows(dt_taxonomy)
                    Dim values As Object() = New Object(ManifestKeyHolder.GetInt(560892) - 1) {}
                    values(ManifestKeyHolder.GetInt(560896)) = _rowSequence
                    values(ManifestKeyHolder.GetInt(560900)) = DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016)))
                    ' Links this summary row to the parent's sequence number; a top-level call
                    ' passes the default 0.
                    values(ManifestKeyHolder.GetInt(560904)) = parentSequence
                    values(ManifestKeyHolder.GetInt(560908)) = DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(128536)))
                    values(ManifestKeyHolder.GetInt(560912)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130))
                    ' Reads from the parent node, so the summary records a value of its parent's
                    ' row alongside this row's own data.
                    values(ManifestKeyHolder.GetInt(560916)) = CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(parentNode.Cells, ManifestKeyHolder.GetInt(560920)))
                    values(ManifestKeyHolder.GetInt(560924)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(28060))
                    args = New Object(ManifestKeyHolder.GetInt(560932) - 1) {}
                    args(ManifestKeyHolder.GetInt(560936)) = ManifestKeyHolder.GetInt(560940)
                    values(ManifestKeyHolder.GetInt(560928)) = LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), args, Nothing)
                    values(ManifestKeyHolder.GetInt(560944)) = ""
                    values(ManifestKeyHolder.GetInt(560948)) = ""
                    values(ManifestKeyHolder.GetInt(560952)) = ""
                    ' Stores the 0 or 1 left by the lookups above.
                    values(ManifestKeyHolder.GetInt(560956)) = hasValue
                    values(ManifestKeyHolder.GetInt(560960)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(27604))
                    values(ManifestKeyHolder.GetInt(560964)) = ManifestKeyHolder.GetInt(560968)
                    ' Formatted with NumberConverter like the cell values built from the same
                    ' columns earlier.
                    values(ManifestKeyHolder.GetInt(560972)) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21098))))
                    values(ManifestKeyHolder.GetInt(560976)) = NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(19812))))
                    ' The row is added before recursing, so its sequence number is already present
                    ' when the children's rows refer to it.
                    RowAdder.AddRow(taxonomyRows, values)
                    ' Recurses with an empty filter and this row's sequence number. Children are
                    ' added under node before HasChildren is checked below.
                    AddTaxonomyNodes(row, node, sourceTable, "", _rowSequence)
                    ' Checked after recursion, so it reflects children that survived their own
                    ' skip and removal rules.
                    If node.HasChildren Then
                        ' Nodes with children get the default colour, replacing the choice made
                        ' before the value lookups.
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), NodeStyleColorProvider.CreateDefault())
                        args = New Object(ManifestKeyHolder.GetInt(560980) - 1) {}
                        args(ManifestKeyHolder.GetInt(560984)) = ManifestKeyHolder.GetInt(560988)
                        ' Registers the node's path under a cell value only if that key has no
                        ' entry yet, so with duplicate keys the first node added keeps the entry.
                        If HashLookup.GetValue(PathByParentKey, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), args, Nothing))) Is Nothing Then
                            args = New Object(ManifestKeyHolder.GetInt(560992) - 1) {}
                            args(ManifestKeyHolder.GetInt(560996)) = ManifestKeyHolder.GetInt(561000)
                            ' FullIndexPath is taken after the node's children exist, and that
                            ' path is what the entry keeps.
                            HashAdder.AddEntry(PathByParentKey, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), args, Nothing)), tgv_Taxonomy.FullIndexPath(node))
                        End If
                        args = New Object(ManifestKeyHolder.GetInt(561004) - 1) {}
                        args(ManifestKeyHolder.GetInt(561008)) = ManifestKeyHolder.GetInt(561012)
                        ' Same first-wins rule for PathByCode, which stores the current _keyPrefix
                        ' instead of a path.
                        If HashLookup.GetValue(PathByCode, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), args, Nothing))) Is Nothing Then
                            args = New Object(ManifestKeyHolder.GetInt(561016) - 1) {}
                            args(ManifestKeyHolder.GetInt(561020)) = ManifestKeyHolder.GetInt(561024)
                            HashAdder.AddEntry(PathByCode, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), args, Nothing)), _keyPrefix)
                        End If
                    ElseIf removeIfEmpty Then
                        parentNode.Nodes.Remove(node)
                    Else
                        args = New Object(ManifestKeyHolder.GetInt(561028) - 1) {}
                        args(ManifestKeyHolder.GetInt(561032)) = ManifestKeyHolder.GetInt(561036)
                        If HashLookup.GetValue(PathByParentKey, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), args, Nothing))) Is Nothing Then
                            args = New Object(ManifestKeyHolder.GetInt(561040) - 1) {}
                            args(ManifestKeyHolder.GetInt(561044)) = ManifestKeyHolder.GetInt(561048)
                            HashAdder.AddEntry(PathByParentKey, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), args, Nothing)), tgv_Taxonomy.FullIndexPath(node))
                        End If
                        args = New Object(ManifestKeyHolder.GetInt(561052) - 1) {}
                        args(ManifestKeyHolder.GetInt(561056)) = ManifestKeyHolder.GetInt(561060)
                        If HashLookup.GetValue(PathByCode, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), args, Nothing))) Is Nothing Then
                            args = New Object(ManifestKeyHolder.GetInt(561064) - 1) {}
                            args(ManifestKeyHolder.GetInt(561068)) = ManifestKeyHolder.GetInt(561072)
                            HashAdder.AddEntry(PathByCode, KeyConverter.ToKey(LateIndexReader.InvokeGet(NodeAccessor.GetCells(node), args, Nothing)), _keyPrefix)
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
            ' Rows have their own handlers, so this is reached mainly when selecting the children
            ' or reading the row array fails; the message is shown and this level ends with no
            ' more nodes added.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
