' Fills a tree grid with taxonomy entries and mirrors each entry as a row in dt_taxonomy.
' PopulateTaxonomyNodes selects the rows whose parent column equals a given id and adds one node
' per row under the given node. It fills each node's cells through late-bound member calls on the
' node's Cells, can sum matching value rows into cells, writes the table row, then calls itself
' for that row's children. RowSequence, LabelPathIndex, CodePathIndex, ModelDataSet and
' dt_taxonomy are form state shared by every level of that recursion. RoundValue reads the
' LvlOfRounding field, turns numeric text into a Double and stands apart from the tree building.
Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call handles one level: it reads the children of parentId from taxonomyTable and builds
    ''' their subtrees depth first before returning. parentSequence is stored in every row added at
    ''' this level. groupText and sectionText are handed unchanged to every row and every deeper
    ''' call, so a whole subtree shares them. When the optional arguments are left out, the top
    ''' level's rows get 0 as parent sequence and empty group and section text.
    ''' </summary>
    Private Sub PopulateTaxonomyNodes(ByVal parentNode As AdvancedDataGridView.TreeGridNode, ByVal parentId As Integer, ByVal taxonomyTable As DataTable, _
                       Optional ByVal parentSequence As Int32 = 0, _
                       Optional ByVal groupText As String = "", Optional ByVal sectionText As String = "")
        ' The rows are counted first and are only handled when the count exceeds a manifest
        ' threshold. A level with too few children adds nothing, and that is what ends the
        ' recursion. The next statement builds the same parent filter again, so the two filters
        ' must change together.
        If App.RowSelector2.Select(taxonomyTable, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(26021), App.IndexFormatter.ToText(parentId))).Length > App.ManifestKeyHolder.GetInt(265680) Then
            ' Unlike the counting call, this select takes a third text argument, which sets how
            ' the child rows are picked and ordered before nodes are added.
            Dim childRows As DataRow() = App.RowSelector.SelectRows(taxonomyTable, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(26021), App.IndexFormatter.ToText(parentId)), App.ManifestDataHolder.GetString2(128608))
            ' Start and step are manifest values. A row dropped by Continue For or by an exception
            ' does not stop the loop over its siblings.
            For rowIndex As Integer = App.ManifestKeyHolder.GetInt(265684) To childRows.Length - 1 Step App.ManifestKeyHolder.GetInt(266452)
                Dim d As DataRow = childRows(rowIndex)
                ' Each row is handled inside its own Try, so one bad row is logged and its
                ' siblings still load. A node added before the failure stays in the grid. If the
                ' failure comes before AddRow, that node has no dt_taxonomy row and its children
                ' are never loaded.
                Try
                    ' Only the masked low byte of the manifest value counts: any nonzero bit makes
                    ' the flag True. The flag later decides whether value rows are summed into the
                    ' node's cells and whether a leaf node gets ApplyState.
                    Dim dont_import_cal_details As Boolean = (App.ManifestKeyHolder.GetInt(265688) And &HFF) <> 0
                    ' The same column of d is read, cleaned and normalized seven times and tested
                    ' against seven texts; the last four texts first pass through NormalizeKey.
                    ' Each Contains result becomes 1 or 0 and must equal its own manifest value.
                    ' And, unlike AndAlso, evaluates all seven tests even after one fails. The row
                    ' gets the existence check below only when all seven hold.
                    If If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(129509)), 1, 0) = App.ManifestKeyHolder.GetInt(265692) And _
                        If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(158472)), 1, 0) = App.ManifestKeyHolder.GetInt(265696) And _
                        If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(158501)), 1, 0) = App.ManifestKeyHolder.GetInt(265700) And _
                        If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(135311))), 1, 0) = App.ManifestKeyHolder.GetInt(265704) And _
                        If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(135176))), 1, 0) = App.ManifestKeyHolder.GetInt(265708) And _
                        If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(158534))), 1, 0) = App.ManifestKeyHolder.GetInt(265712) And _
                        If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(79519)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(158565))), 1, 0) = App.ManifestKeyHolder.GetInt(265716) Then
                        ' Inside this filtered case the flag is set again from a second manifest
                        ' value, so these rows can differ from the rest in summing and in leaf
                        ' expansion.
                        dont_import_cal_details = (App.ManifestKeyHolder.GetInt(265720) And &HFF) <> 0
                        Dim existingRows As DataRow()
                        ' The row's code column value becomes the filter on a ModelDataSet table;
                        ' only the length of the result is used.
                        existingRows = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(20559)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(26326), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(26016)))))))
                        ' With no match the row is skipped before any node exists. It gets no grid
                        ' node, no dt_taxonomy row and no index entries. Its children are never
                        ' visited either, since the recursion happens only for rows that get a
                        ' node.
                        If existingRows.Length = 0 Then
                            Continue For
                        End If
                    End If
                    ' Only one slot of the new node's value array is filled, with the row's label
                    ' column. The other cells are set by the member calls and cell writes below.
                    Dim nodeValues As Object() = New Object(App.ManifestKeyHolder.GetInt(265724) - 1) {}
                    nodeValues(App.ManifestKeyHolder.GetInt(265728)) = App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(21130))
                    Dim a_child As AdvancedDataGridView.TreeGridNode = parentNode.Nodes.Add(nodeValues)
                    ' The new node is fetched again by counting back from the end of
                    ' parentNode.Nodes, and all later work goes through this reference.
                    Dim a_CurrentChild As AdvancedDataGridView.TreeGridNode = parentNode.Nodes(parentNode.Nodes.Count - App.ManifestKeyHolder.GetInt(265732))
                    ' Each node gets its own newly created style object as its tag.
                    App.NodeTagSetter.SetTag(a_CurrentChild, App.ListFactory.CreateStyle())
                    ' callArgs and copyBack are rebuilt before every late-bound call. When
                    ' CallMember leaves a copyBack slot set, the member changed that argument. The
                    ' new value is then written back to its source, either a column of d or rnd,
                    ' so the data row can end up different from what was read.
                    Dim callArgs As Object()
                    Dim copyBack As Boolean()

                    callArgs = New Object(App.ManifestKeyHolder.GetInt(265736) - 1) {}
                    callArgs(App.ManifestKeyHolder.GetInt(265740)) = App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(26016))
                    copyBack = New Boolean(App.ManifestKeyHolder.GetInt(265744) - 1) {}
                    copyBack(App.ManifestKeyHolder.GetInt(265748)) = App.ManifestKeyHolder.GetInt(265752) <> 0
                    ' The row's code column value goes to the first named member of Cells. A
                    ' copied-back value replaces it in d before any later step reads that column
                    ' again, including the index keys and the recursion id.
                    App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(a_CurrentChild), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(265756) <> 0)
                    If copyBack(App.ManifestKeyHolder.GetInt(265760)) Then
                        App.RowValueWriter.SetRowValue(d, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(265764)))))
                    End If

                    Dim rnd As String
                    callArgs = New Object(App.ManifestKeyHolder.GetInt(265768) - 1) {}
                    callArgs(App.ManifestKeyHolder.GetInt(265772)) = App.ManifestKeyHolder.GetInt(265776)
                    ' rnd is read from Cells by a manifest index and turned into text. It becomes
                    ' the key for finding a matching row in another ModelDataSet table.
                    rnd = App.StringConverter.ToText(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(a_CurrentChild), callArgs, Nothing))
                    ' A cell is set from the row's 27604 column after key conversion and
                    ' normalization.
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(a_CurrentChild.Cells, App.ManifestKeyHolder.GetInt(265780)), App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(27604))))))
                    ' The lookup filter is built and run twice: once to check that the count
                    ' exceeds a manifest threshold, and once to take row11 by a manifest index.
                    ' With a match, row11's numbers feed the cells. Without one, the Else branch
                    ' below writes manifest integers into the same members instead.
                    If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(218055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(CObj(rnd)), App.ManifestDataHolder.GetString2(12688))).Length > App.ManifestKeyHolder.GetInt(265784) Then
                        Dim row11 As DataRow
                        row11 = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(218055)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(218078), App.SessionState.ToStr(CObj(rnd)), App.ManifestDataHolder.GetString2(12688)))(App.ManifestKeyHolder.GetInt(265788))
                        ' This is a three-way choice on the row's 218176 column. Two known
                        ' normalized texts each map to a fixed replacement text, passed without
                        ' copy-back. Any other value is passed as it is, with copy-back, so the
                        ' member may rewrite the column in d.
                        If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(265792) <> 0) = 0 Then
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(265796) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(265800)) = App.ManifestDataHolder.GetString2(218210)
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(a_CurrentChild), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(265804) <> 0)
                        ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(265808) <> 0) = 0 Then
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(265812) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(265816)) = App.ManifestDataHolder.GetString2(218228)
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(a_CurrentChild), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(265820) <> 0)
                        Else
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(265824) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(265828)) = App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(265832) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(265836)) = App.ManifestKeyHolder.GetInt(265840) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(a_CurrentChild), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(265844) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(265848)) Then
                                App.RowValueWriter.SetRowValue(d, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(265852)))))
                            End If
                        End If
                        ' These two calls pass row11's 19812 and 21098 columns through
                        ' NumberConverter.Format without copy-back, so they never change row11.
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(265856) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(265860)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row11, App.ManifestDataHolder.GetString2(19812)))))
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(a_CurrentChild), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(265864) <> 0)
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(265868) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(265872)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row11, App.ManifestDataHolder.GetString2(21098)))))
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(a_CurrentChild), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(265876) <> 0)
                        ' rnd is passed with copy-back. A changed value is converted to String
                        ' through ChangeType and replaces rnd.
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(265880) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(265884)) = rnd
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(265888) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(265892)) = App.ManifestKeyHolder.GetInt(265896) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(a_CurrentChild), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(265900) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(265904)) Then
                            rnd = DirectCast(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(265908))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If
                        ' Columns 128439, 219702 and 218176 of d follow the same pattern: each is
                        ' passed with copy-back and written back into d when changed. Column
                        ' 218176 was already passed once in the three-way choice above, so it can
                        ' be written back twice for one node.
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(265912) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(265916)) = App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(128439))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(265920) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(265924)) = App.ManifestKeyHolder.GetInt(265928) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(a_CurrentChild), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(265932) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(265936)) Then
                            App.RowValueWriter.SetRowValue(d, App.ManifestDataHolder.GetString2(128439), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(265940)))))
                        End If
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(265944) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(265948)) = App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(219702))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(265952) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(265956)) = App.ManifestKeyHolder.GetInt(265960) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(a_CurrentChild), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(265964) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(265968)) Then
                            App.RowValueWriter.SetRowValue(d, App.ManifestDataHolder.GetString2(219702), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(265972)))))
                        End If
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(265976) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(265980)) = App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(218176))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(265984) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(265988)) = App.ManifestKeyHolder.GetInt(265992) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(a_CurrentChild), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(265996) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(266000)) Then
                            App.RowValueWriter.SetRowValue(d, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(266004)))))
                        End If
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(266008) - 1) {}
                        ' row11's 148082 column is formatted as a number and passed to the second
                        ' named member.
                        callArgs(App.ManifestKeyHolder.GetInt(266012)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row11, App.ManifestDataHolder.GetString2(148082)))))
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(a_CurrentChild), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(266016) <> 0)
                        ' When row11's 27604 column is not empty, its text goes straight into a
                        ' cell. Otherwise the cell is filled from another cell's text with five
                        ' texts removed.
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row11, App.ManifestDataHolder.GetString2(27604))))), "", App.ManifestKeyHolder.GetInt(266020) <> 0) <> 0 Then
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(a_CurrentChild.Cells, App.ManifestKeyHolder.GetInt(266024)), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row11, App.ManifestDataHolder.GetString2(27604))))))
                        Else
                            ' The removals run one after another, so text joined by an earlier
                            ' removal can match a later one. Each match is replaced by empty text.
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(a_CurrentChild.Cells, App.ManifestKeyHolder.GetInt(266028)), App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(a_CurrentChild.Cells, App.ManifestKeyHolder.GetInt(266032)))))), App.ManifestDataHolder.GetString2(218113), ""), App.ManifestDataHolder.GetString2(75870), ""), App.ManifestDataHolder.GetString2(218134), ""), App.ManifestDataHolder.GetString2(218159), ""), App.ManifestDataHolder.GetString2(218000), ""))
                        End If
                    Else
                        ' When there is no matching row11, the same three-way choice on column
                        ' 218176 runs. The calls that took row11 numbers in the matched branch get
                        ' manifest integers instead.
                        If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(266036) <> 0) = 0 Then
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(266040) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(266044)) = App.ManifestDataHolder.GetString2(218210)
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(a_CurrentChild), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(266048) <> 0)
                        ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(266052) <> 0) = 0 Then
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(266056) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(266060)) = App.ManifestDataHolder.GetString2(218228)
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(a_CurrentChild), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(266064) <> 0)
                        Else
                            callArgs = New Object(App.ManifestKeyHolder.GetInt(266068) - 1) {}
                            callArgs(App.ManifestKeyHolder.GetInt(266072)) = App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(218176))
                            copyBack = New Boolean(App.ManifestKeyHolder.GetInt(266076) - 1) {}
                            copyBack(App.ManifestKeyHolder.GetInt(266080)) = App.ManifestKeyHolder.GetInt(266084) <> 0
                            App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(a_CurrentChild), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(266088) <> 0)
                            If copyBack(App.ManifestKeyHolder.GetInt(266092)) Then
                                App.RowValueWriter.SetRowValue(d, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(266096)))))
                            End If
                        End If
                        ' These manifest integers take the place of row11's 19812 and 21098
                        ' columns from the matched branch.
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(266100) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(266104)) = App.ManifestKeyHolder.GetInt(266108)
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(a_CurrentChild), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(266112) <> 0)
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(266116) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(266120)) = App.ManifestKeyHolder.GetInt(266124)
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(a_CurrentChild), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(266128) <> 0)
                        ' The rnd, 128439, 219702 and 218176 calls repeat the matched branch
                        ' exactly, copy-back included.
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(266132) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(266136)) = rnd
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(266140) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(266144)) = App.ManifestKeyHolder.GetInt(266148) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(a_CurrentChild), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(266152) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(266156)) Then
                            rnd = DirectCast(App.ValueTypeChanger.ChangeType(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(266160))), App.TypeResolver.ResolveType(GetType(String).TypeHandle)), String)
                        End If
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(266164) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(266168)) = App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(128439))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(266172) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(266176)) = App.ManifestKeyHolder.GetInt(266180) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(a_CurrentChild), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(266184) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(266188)) Then
                            App.RowValueWriter.SetRowValue(d, App.ManifestDataHolder.GetString2(128439), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(266192)))))
                        End If
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(266196) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(266200)) = App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(219702))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(266204) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(266208)) = App.ManifestKeyHolder.GetInt(266212) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(a_CurrentChild), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(266216) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(266220)) Then
                            App.RowValueWriter.SetRowValue(d, App.ManifestDataHolder.GetString2(219702), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(266224)))))
                        End If
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(266228) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(266232)) = App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(218176))
                        copyBack = New Boolean(App.ManifestKeyHolder.GetInt(266236) - 1) {}
                        copyBack(App.ManifestKeyHolder.GetInt(266240)) = App.ManifestKeyHolder.GetInt(266244) <> 0
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(a_CurrentChild), Nothing, App.ManifestDataHolder.GetString2(218048), callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(266248) <> 0)
                        If copyBack(App.ManifestKeyHolder.GetInt(266252)) Then
                            App.RowValueWriter.SetRowValue(d, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(266256)))))
                        End If
                        ' A manifest integer stands where the matched branch passes row11's 148082
                        ' column.
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(266260) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(266264)) = App.ManifestKeyHolder.GetInt(266268)
                        App.MemberInvoker.CallMember(App.NodeAccessor.GetCells(a_CurrentChild), Nothing, App.ManifestDataHolder.GetString2(32923), callArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(266272) <> 0)
                        ' The matched branch prefers row11's 27604 text. This branch always fills
                        ' the cell by stripping the five texts from another cell.
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(a_CurrentChild.Cells, App.ManifestKeyHolder.GetInt(266276)), App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(a_CurrentChild.Cells, App.ManifestKeyHolder.GetInt(266280)))))), App.ManifestDataHolder.GetString2(218113), ""), App.ManifestDataHolder.GetString2(75870), ""), App.ManifestDataHolder.GetString2(218134), ""), App.ManifestDataHolder.GetString2(218159), ""), App.ManifestDataHolder.GetString2(218000), ""))
                    End If
                    ' RefreshNodeValue runs once all cells for the node are set, before those
                    ' cells are read for the path indexes and the table row.
                    RefreshNodeValue(a_CurrentChild)
                    callArgs = New Object(App.ManifestKeyHolder.GetInt(266284) - 1) {}
                    callArgs(App.ManifestKeyHolder.GetInt(266288)) = App.ManifestKeyHolder.GetInt(266292)
                    ' LabelPathIndex maps a cell's key to the node's full index path. An entry is
                    ' added only when the key is absent, so when two nodes share a key, the one
                    ' loaded first in depth-first order keeps the entry.
                    If App.HashLookup.GetValue(LabelPathIndex, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(a_CurrentChild), callArgs, Nothing))) Is Nothing Then
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(266296) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(266300)) = App.ManifestKeyHolder.GetInt(266304)
                        App.HashAdder.AddEntry(LabelPathIndex, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(a_CurrentChild), callArgs, Nothing)), tgv_Taxonomy.FullIndexPath(a_CurrentChild))
                    End If
                    ' CodePathIndex works the same way, keyed by the row's code column, so a code
                    ' seen again keeps the earlier node's path.
                    If App.HashLookup.GetValue(CodePathIndex, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(26016)))) Is Nothing Then
                        App.HashAdder.AddEntry(CodePathIndex, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(26016))), tgv_Taxonomy.FullIndexPath(a_CurrentChild))
                    End If
                    ' Two cells are emptied before the optional sums below.
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(a_CurrentChild.Cells, App.ManifestKeyHolder.GetInt(266308)), "")
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(a_CurrentChild.Cells, App.ManifestKeyHolder.GetInt(266312)), "")
                    ' Summing runs only while the flag is False; when it is True, the cleared
                    ' cells keep their empty text.
                    If dont_import_cal_details = False Then
                        Dim valueRows As DataRow()
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(266316) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(266320)) = App.ManifestKeyHolder.GetInt(266324)
                        ' Rows of a ModelDataSet table are filtered by a cell value of the node,
                        ' with AppSettings.DefaultDateFormat as the second filter value.
                        valueRows = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(a_CurrentChild), callArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultDateFormat))
                        For i11 As Integer = App.ManifestKeyHolder.GetInt(266328) To valueRows.Length - 1 Step App.ManifestKeyHolder.GetInt(266340)
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(a_CurrentChild.Cells, App.ManifestKeyHolder.GetInt(266332)), (App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(a_CurrentChild.Cells, App.ManifestKeyHolder.GetInt(266336))))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(valueRows(i11), App.ManifestDataHolder.GetString2(21383))))))
                        Next
                        Dim validateRows As DataRow()
                        callArgs = New Object(App.ManifestKeyHolder.GetInt(266344) - 1) {}
                        callArgs(App.ManifestKeyHolder.GetInt(266348)) = App.ManifestKeyHolder.GetInt(266352)
                        ' The second pass uses the same filter column with DefaultNumberFormat in
                        ' place of DefaultDateFormat, and sums into its own cell the same way.
                        validateRows = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(a_CurrentChild), callArgs, Nothing))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultNumberFormat))
                        For i10 As Integer = App.ManifestKeyHolder.GetInt(266356) To validateRows.Length - 1 Step App.ManifestKeyHolder.GetInt(266368)
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(a_CurrentChild.Cells, App.ManifestKeyHolder.GetInt(266360)), (App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(a_CurrentChild.Cells, App.ManifestKeyHolder.GetInt(266364))))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(validateRows(i10), App.ManifestDataHolder.GetString2(21383))))))
                        Next
                    End If
                    ' RowSequence is form state that is incremented before the row is built. Each
                    ' added row therefore takes the next value in depth-first order, and that
                    ' value is what its children receive as their parent sequence.
                    RowSequence += App.ManifestKeyHolder.GetInt(266372)
                    ' Slot positions come from manifest values and must line up with dt_taxonomy's
                    ' columns. The slots hold the sequence, the code and one other column as
                    ' Double, the parent sequence, three row columns, a cell read by index, the
                    ' group text, an empty slot, the section text, a formatted cell number and the
                    ' 27604 column.
                    Dim rowValues As Object() = New Object(App.ManifestKeyHolder.GetInt(266376) - 1) {}
                    rowValues(App.ManifestKeyHolder.GetInt(266380)) = RowSequence
                    rowValues(App.ManifestKeyHolder.GetInt(266384)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(26016))))
                    rowValues(App.ManifestKeyHolder.GetInt(266388)) = parentSequence
                    rowValues(App.ManifestKeyHolder.GetInt(266392)) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(128536))))
                    rowValues(App.ManifestKeyHolder.GetInt(266396)) = App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(21130))
                    rowValues(App.ManifestKeyHolder.GetInt(266400)) = App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(128399))
                    rowValues(App.ManifestKeyHolder.GetInt(266404)) = App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(28060))
                    callArgs = New Object(App.ManifestKeyHolder.GetInt(266412) - 1) {}
                    callArgs(App.ManifestKeyHolder.GetInt(266416)) = App.ManifestKeyHolder.GetInt(266420)
                    rowValues(App.ManifestKeyHolder.GetInt(266408)) = App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(a_CurrentChild), callArgs, Nothing)
                    rowValues(App.ManifestKeyHolder.GetInt(266424)) = groupText
                    rowValues(App.ManifestKeyHolder.GetInt(266428)) = ""
                    rowValues(App.ManifestKeyHolder.GetInt(266432)) = sectionText
                    rowValues(App.ManifestKeyHolder.GetInt(266436)) = App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(a_CurrentChild.Cells, App.ManifestKeyHolder.GetInt(266440))))))
                    rowValues(App.ManifestKeyHolder.GetInt(266444)) = App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(27604))
                    ' One taxonomy row is written per node that reaches this point. AcceptChanges runs
                    ' after every row, not once at the end.
                    App.RowAdder.AddRow(App.RowCollectionProvider.GetRows(dt_taxonomy), rowValues)
                    App.TableChangesAccepter.AcceptChanges(dt_taxonomy)

                    ' Recursing here, after this node's table row exists and RowSequence holds its
                    ' number, gives each child that number as its parent sequence. The next level
                    ' is keyed by this row's code column converted through ToInteger, so the
                    ' tree's depth equals the recursion depth.
                    PopulateTaxonomyNodes(a_CurrentChild, App.IntConverter.ToInteger(App.RowFieldReader.GetColumnValue(d, App.ManifestDataHolder.GetString2(26016))), taxonomyTable, RowSequence, groupText, sectionText)
                    ' HasChildren is checked only after the recursive call, so it reflects whether
                    ' any child rows were actually added below this node. A parent node gets
                    ' ChildNodeAdder.AddNode with its default cell style and a default color
                    ' object. A leaf gets ApplyState only when the flag is True.
                    If a_CurrentChild.HasChildren Then
                        App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(a_CurrentChild), App.NodeStyleColorProvider.CreateDefault())
                    Else
                        If dont_import_cal_details = True Then
                            App.TreeNodeExpander.ApplyState(a_CurrentChild, App.ManifestKeyHolder.GetInt(266448) <> 0)
                        End If
                    End If
                Catch ex As Exception
                    ' Recover runs after logging, and the loop moves on to the next sibling row.
                    App.ErrorLogger.LogException(ex)
                    App.ErrorHandler.Recover()
                End Try
            Next
        End If
    End Sub
    ''' <summary>
    ''' Converts numeric text to a Double. The unit text picks one of two branches that have the
    ''' same structure but their own constants. LvlOfRounding then picks whether the text is used as
    ''' given or scaled first. Within each branch, the separator text 3022 decides whether the part
    ''' before it is adjusted. Text without the separator is returned as parsed, and in the scaled
    ''' case it is divided by a divisor. valueText is ByVal, so reassigning it never reaches the
    ''' caller.
    ''' </summary>
    Private Function RoundValue(ByVal valueText As String, Optional ByVal unitText As String = "") As Double
        ' Or evaluates both Contains calls, and a match on either normalized text selects this
        ' branch.
        If (App.StringMatcher.Contains(App.TextNormalizer.Normalize(unitText), App.ManifestDataHolder.GetString2(130834)) Or App.StringMatcher.Contains(App.TextNormalizer.Normalize(unitText), App.ManifestDataHolder.GetString2(129799))) Then
            ' Two LvlOfRounding values use the text unscaled; any other level takes the scaled
            ' path below.
            If (LvlOfRounding = App.ManifestKeyHolder.GetInt(266456) Or LvlOfRounding = App.ManifestKeyHolder.GetInt(266460)) Then
                If App.StringMatcher.Contains(valueText, App.ManifestDataHolder.GetString2(3022)) Then
                    ' The whole value is compared with a threshold to choose between adding and
                    ' subtracting the adjustment.
                    If (App.NumberConverter.Format(valueText) >= App.ManifestKeyHolder.GetConstant(266464)) Then
                        ' Substring from IndexOf keeps the separator and everything after it. That
                        ' tail is parsed and compared with a second threshold.
                        If App.NumberConverter.Format(App.StringSlicer.Substring(valueText, App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(266472) Then
                            ' Slice from a manifest start up to the separator index gives the part
                            ' before the separator. It is returned with a constant added when the
                            ' tail reaches the threshold, and returned unchanged otherwise.
                            Return (App.NumberConverter.Format(App.SubstringExtractor.Slice(valueText, App.ManifestKeyHolder.GetInt(266480), App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(266484))
                        Else
                            Return (App.NumberConverter.Format(App.SubstringExtractor.Slice(valueText, App.ManifestKeyHolder.GetInt(266492), App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))))
                        End If
                    Else
                        If App.NumberConverter.Format(App.StringSlicer.Substring(valueText, App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(266496) Then
                            ' On the other side of the value threshold, the adjustment is
                            ' subtracted instead of added.
                            Return (App.NumberConverter.Format(App.SubstringExtractor.Slice(valueText, App.ManifestKeyHolder.GetInt(266504), App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(266508))
                        Else
                            Return (App.NumberConverter.Format(App.SubstringExtractor.Slice(valueText, App.ManifestKeyHolder.GetInt(266516), App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))))
                        End If
                    End If
                Else
                    ' Text with no separator is parsed and returned as it is.
                    Return (App.NumberConverter.Format(valueText))
                End If
            Else
                ' The value is multiplied by a manifest constant and formatted back to text before
                ' the separator test, so the separator is looked for in the scaled text, not in
                ' the caller's.
                valueText = App.DoubleFormatter.ToText(App.NumberConverter.Format(valueText) * App.ManifestKeyHolder.GetConstant(266520))
                If App.StringMatcher.Contains(valueText, App.ManifestDataHolder.GetString2(3022)) Then
                    If (App.NumberConverter.Format(valueText) >= App.ManifestKeyHolder.GetConstant(266528)) Then
                        If App.NumberConverter.Format(App.StringSlicer.Substring(valueText, App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(266536) Then
                            ' Every result on the scaled path is divided by a manifest divisor
                            ' after the adjustment, or straight away when there is none.
                            Return ((App.NumberConverter.Format(App.SubstringExtractor.Slice(valueText, App.ManifestKeyHolder.GetInt(266544), App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(266548)) / App.ManifestKeyHolder.GetConstant(266556))
                        Else
                            Return ((App.NumberConverter.Format(App.SubstringExtractor.Slice(valueText, App.ManifestKeyHolder.GetInt(266564), App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(266568)))
                        End If
                    Else
                        If App.NumberConverter.Format(App.StringSlicer.Substring(valueText, App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(266576) Then
                            Return ((App.NumberConverter.Format(App.SubstringExtractor.Slice(valueText, App.ManifestKeyHolder.GetInt(266584), App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(266588)) / App.ManifestKeyHolder.GetConstant(266596))
                        Else
                            Return ((App.NumberConverter.Format(App.SubstringExtractor.Slice(valueText, App.ManifestKeyHolder.GetInt(266604), App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(266608)))
                        End If
                    End If
                Else
                    ' Without a separator, the scaled number is divided at once.
                    Return (App.NumberConverter.Format(valueText) / App.ManifestKeyHolder.GetConstant(266616))
                End If
            End If
        Else
            ' The second unit branch repeats the first step for step, with its own LvlOfRounding
            ' values and constants. Keeping the two in step means editing both.
            If (LvlOfRounding = App.ManifestKeyHolder.GetInt(266624) Or LvlOfRounding = App.ManifestKeyHolder.GetInt(266628)) Then
                If App.StringMatcher.Contains(valueText, App.ManifestDataHolder.GetString2(3022)) Then
                    If (App.NumberConverter.Format(valueText) >= App.ManifestKeyHolder.GetConstant(266632)) Then
                        If App.NumberConverter.Format(App.StringSlicer.Substring(valueText, App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(266640) Then
                            Return (App.NumberConverter.Format(App.SubstringExtractor.Slice(valueText, App.ManifestKeyHolder.GetInt(266648), App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(266652))
                        Else
                            Return (App.NumberConverter.Format(App.SubstringExtractor.Slice(valueText, App.ManifestKeyHolder.GetInt(266660), App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))))
                        End If
                    Else
                        If App.NumberConverter.Format(App.StringSlicer.Substring(valueText, App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(266664) Then
                            Return (App.NumberConverter.Format(App.SubstringExtractor.Slice(valueText, App.ManifestKeyHolder.GetInt(266672), App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(266676))
                        Else
                            Return (App.NumberConverter.Format(App.SubstringExtractor.Slice(valueText, App.ManifestKeyHolder.GetInt(266684), App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))))
                        End If
                    End If
                Else
                    Return (App.NumberConverter.Format(valueText))
                End If
            Else
                ' This is the scaled path of the second unit branch, with its own multiplier,
                ' thresholds and divisors.
                valueText = App.DoubleFormatter.ToText(App.NumberConverter.Format(valueText) * App.ManifestKeyHolder.GetConstant(266688))
                If App.StringMatcher.Contains(valueText, App.ManifestDataHolder.GetString2(3022)) Then
                    If (App.NumberConverter.Format(valueText) >= App.ManifestKeyHolder.GetConstant(266696)) Then
                        If App.NumberConverter.Format(App.StringSlicer.Substring(valueText, App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(266704) Then
                            Return ((App.NumberConverter.Format(App.SubstringExtractor.Slice(valueText, App.ManifestKeyHolder.GetInt(266712), App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(266716)) / App.ManifestKeyHolder.GetConstant(266724))
                        Else
                            Return ((App.NumberConverter.Format(App.SubstringExtractor.Slice(valueText, App.ManifestKeyHolder.GetInt(266732), App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(266736)))
                        End If
                    Else
                        If App.NumberConverter.Format(App.StringSlicer.Substring(valueText, App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(266744) Then
                            Return ((App.NumberConverter.Format(App.SubstringExtractor.Slice(valueText, App.ManifestKeyHolder.GetInt(266752), App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(266756)) / App.ManifestKeyHolder.GetConstant(266764))
                        Else
                            Return ((App.NumberConverter.Format(App.SubstringExtractor.Slice(valueText, App.ManifestKeyHolder.GetInt(266772), App.CharIndexFinder.IndexOf(valueText, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(266776)))
                        End If
                    End If
                Else
                    Return (App.NumberConverter.Format(valueText) / App.ManifestKeyHolder.GetConstant(266784))
                End If
            End If
        End If
    End Function
End Class
