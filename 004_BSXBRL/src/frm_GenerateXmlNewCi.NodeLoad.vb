' Fills a tree grid of taxonomy nodes from tables held in AppSettings.ExportData, and loads those
' tables from the remote server. GetData fetches or decompresses the shared dataset only when none
' is cached. It adds the static tables only when one marker table is missing, replaces four
' per-report tables on every call, and then calls LoadLayoutDimensions. LoadTaxonomyNode reads two
' of the replaced tables, found by the same manifest keys GetData uses to name them, to fill node
' cells and to write a 0-or-1 flag into rows of dt_taxonomy. Its three passes share a list of keys
' already handled and a hashtable of filter keys whose single unmarked value has been written, so
' later passes skip or avoid repeating earlier work.
Imports App

Partial Public Class frm_GenerateXmlNewCi
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs three passes over grid nodes. The first walks selected rows of dt_taxonomy. The second
    ''' walks distinct key values from one ExportData table, and the third walks distinct key values
    ''' from another. Each pass finds the matching grid node, fills its cells from ExportData and
    ''' records whether any data was found. An exception outside the small inner Try blocks ends
    ''' every remaining pass; cells and flags already written stay as they are.
    ''' </summary>
    Private Sub LoadTaxonomyNode(Optional e As AdvancedDataGridView.TreeGridNode = Nothing)
        Try
            ' Shared by all three passes. It holds filter keys built from a node cell plus a
            ' format setting, and each key is added the first time an unmarked dimension or
            ' element row's value is written for it. A later node producing the same key, in any
            ' pass, therefore does not overwrite that value.
            Dim htIds As Hashtable
            htIds = HashtableFactory.Create()

            ' Collects the normalized key of every first-pass row that reached a grid node. The
            ' second and third passes skip keys found here, so a key handled from dt_taxonomy is
            ' not processed again from ExportData.
            Dim alItemp As ArrayList
            alItemp = ListFactory.CreateStyle()
            Dim drs() As DataRow
            drs = RowSelector2.Select(dt_taxonomy, ManifestDataHolder.GetString2(613416))
            ' The loop bounds come from drs.Length, so an empty selection writes nothing and
            ' leaves alItemp empty. In that case neither later pass skips anything.
            For i As Integer = ManifestKeyHolder.GetInt(558344) To drs.Length - 1 Step ManifestKeyHolder.GetInt(558592)
                Dim dr As DataRow = drs(i)
                Dim nodeChild As AdvancedDataGridView.TreeGridNode
                ' A row with no grid node is skipped before its key is recorded, so alItemp only
                ' ever holds keys that reached a node.
                nodeChild = FindTaxonomyNode(StringConverter.ToText(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(21113))), "", "")
                If nodeChild Is Nothing Then
                    Continue For
                End If
                Dim iNo As Integer
                ' IndexOf guards the Add below, so duplicate taxonomy rows with the same key add
                ' one entry. The Clean, Normalize and AsString chain here must produce the same
                ' text as the Contains checks in the later passes, or those skips will miss.
                iNo = ListIndexer.IndexOf(alItemp, StringConverter2.AsString(TextNormalizer.Normalize(SessionState.Clean(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(21113))))))
                If iNo < 0 Then
                    alItemp.Add(StringConverter2.AsString(TextNormalizer.Normalize(SessionState.Clean(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(21113))))))
                End If

                SessionState.ToStr(StringConverter.ToText(StringJoiner.Concat(StringJoiner.Concat(ManifestDataHolder.GetString2(343146), CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558348)))), ManifestDataHolder.GetString2(26516))), ManifestKeyHolder.GetInt(558352), ManifestKeyHolder.GetInt(558356))

                ' Starts at 0 and becomes 1 as soon as any lookup below finds data for this node.
                ' It is then stored into this taxonomy row's column, so the row carries 1 when the
                ' node got data and 0 when nothing matched.
                Dim viechule As Decimal = 0
                ' Each text lookup sits in its own Try with an empty Catch. A failing lookup
                ' leaves its cell blank and viechule unchanged, without stopping the second lookup
                ' or the rest of the loop.
                Try
                    ' The cell is cleared before the lookup, so a node with no match ends blank
                    ' instead of keeping text from an earlier load.
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558360)), "")
                    ' The same Select runs twice, once to count matches and once to pick one row
                    ' by index. The filter joins a manifest string, a node cell value, a second
                    ' manifest string and the date-format setting.
                    If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(12716), SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558372))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultDateFormat)).Length > ManifestKeyHolder.GetInt(558376) Then
                        Dim drChild As DataRow
                        drChild = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(12716), SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558388))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultDateFormat))(ManifestKeyHolder.GetInt(558392))
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558396)), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(drChild, ManifestDataHolder.GetString2(19943)))))
                        viechule = 1
                    End If
                Catch ex As Exception
                End Try
                Try
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558400)), "")
                    ' Same lookup as the block above, but the filter ends with the number-format
                    ' setting instead of the date-format one, and the result goes into a different
                    ' node cell.
                    If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(12716), SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558412))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultNumberFormat)).Length > ManifestKeyHolder.GetInt(558416) Then
                        Dim drChild As DataRow
                        drChild = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(12716), SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558428))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultNumberFormat))(ManifestKeyHolder.GetInt(558432))
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558436)), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(drChild, ManifestDataHolder.GetString2(19943)))))
                        viechule = 1
                    End If
                Catch ex As Exception
                End Try
                '------------------

                Dim valueCheck As Boolean = Checks.ContainsText(TextConverter.Normalize(SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558448)))), ManifestDataHolder.GetString2(626482))

                'Find Dimenstion
                Dim drsDimention() As DataRow
                ' Dimension rows come from the ExportData table that GetData fills from
                ' GetDataTableNew1, filtered with the node cell and the date-format setting.
                drsDimention = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), FilterBuilder2.Build(ManifestDataHolder.GetString2(12716), SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558460))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultDateFormat))
                If drsDimention.Length > ManifestKeyHolder.GetInt(558464) Then
                    Dim drChildSelect As DataRow = Nothing
                    ' Every row sets viechule to 1. Rows whose marker column is set are summed
                    ' into a node cell. Each row without the marker replaces drChildSelect, so the
                    ' last unmarked row in selection order is the one used after the loop.
                    For j As Integer = ManifestKeyHolder.GetInt(558468) To drsDimention.Length - 1 Step ManifestKeyHolder.GetInt(558480)
                        Dim drDimetion As DataRow = drsDimention(j)
                        If EmptyChecker.IsSet(SessionState.Clean(RowFieldReader.GetColumnValue(drDimetion, ManifestDataHolder.GetString2(351251)))) Then
                            ' The running total is read back from the grid each time, converted to
                            ' Double, and increased by the row's value. For example, if the read
                            ' cell is the written one and it first reads 0, marked rows of 2 and 3
                            ' leave 2 and then 5.
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558472)), DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558476)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(drDimetion, ManifestDataHolder.GetString2(21383))))
                        Else
                            drChildSelect = drDimetion
                        End If

                        viechule = 1
                    Next
                    If drChildSelect IsNot Nothing Then
                        ' The key is built from the node cell and the date-format setting. Only
                        ' the first node, across all passes, that arrives here with a given key
                        ' writes its unmarked row's value. Later nodes with the same key keep
                        ' whatever their cell already holds.
                        If HashLookup.GetValue(htIds, FilterBuilder3.BuildFilter(SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558492))), ManifestDataHolder.GetString2(59025), AppSettings.DefaultDateFormat)) Is Nothing Then

                            HashAdder.AddEntry(htIds, FilterBuilder3.BuildFilter(SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558504))), ManifestDataHolder.GetString2(59025), AppSettings.DefaultDateFormat), "")

                            CellWriter.SetValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558508)), DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(drChildSelect, ManifestDataHolder.GetString2(21383))))

                        End If
                    End If
                End If

                '----------

                'Find Elements
                Dim drsElement() As DataRow
                ' Element rows come from the same ExportData table as the dimension rows, but the
                ' filter uses the number-format setting, so a different set of rows can match.
                drsElement = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), FilterBuilder2.Build(ManifestDataHolder.GetString2(12716), SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558520))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultNumberFormat))
                If drsElement.Length > ManifestKeyHolder.GetInt(558524) Then
                    Dim drElementSelect As DataRow = Nothing
                    For j As Integer = ManifestKeyHolder.GetInt(558528) To drsElement.Length - 1 Step ManifestKeyHolder.GetInt(558560)
                        Dim drElement As DataRow = drsElement(j)
                        If EmptyChecker.IsSet(SessionState.Clean(RowFieldReader.GetColumnValue(drElement, ManifestDataHolder.GetString2(351251)))) Then
                            ' A marked row is skipped only when both the number read from the node
                            ' cell and the row's own value equal their manifest constants. A
                            ' skipped row neither adds to the total nor sets viechule, so a node
                            ' whose only element rows are skipped this way can still end with 0.
                            If DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558532)))) = ManifestKeyHolder.GetConstant(558536) Then
                                If DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(drElement, ManifestDataHolder.GetString2(21383))) = ManifestKeyHolder.GetConstant(558544) Then
                                    Continue For
                                End If
                            End If
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558552)), DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558556)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(drElement, ManifestDataHolder.GetString2(21383))))
                        Else
                            drElementSelect = drElement
                        End If

                        viechule = 1
                    Next
                    If drElementSelect IsNot Nothing Then
                        ' Because the key is built with the number-format setting, element keys
                        ' and dimension keys for the same node are tracked separately in htIds. A
                        ' node can therefore get both an unmarked dimension value and an unmarked
                        ' element value.
                        If HashLookup.GetValue(htIds, FilterBuilder3.BuildFilter(SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558572))), ManifestDataHolder.GetString2(59025), AppSettings.DefaultNumberFormat)) Is Nothing Then

                            HashAdder.AddEntry(htIds, FilterBuilder3.BuildFilter(SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558584))), ManifestDataHolder.GetString2(59025), AppSettings.DefaultNumberFormat), "")

                            CellWriter.SetValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558588)), DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(drElementSelect, ManifestDataHolder.GetString2(21383))))

                        End If
                    End If
                End If
                '----------

                RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(21383), viechule)
            Next


            ' Second pass. It takes the distinct key values of the ExportData table that the text
            ' lookups search. This reaches nodes that have data there but were not reached from
            ' dt_taxonomy in the first pass.
            Dim dd As System.Data.DataView = TableViewFactory.CreateView(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)))
            Dim child_Null As DataTable = ViewTableBuilder.SelectDistinct(dd, ManifestKeyHolder.GetInt(558596) <> 0, New String() {ManifestDataHolder.GetString2(135666)})
            For Each dr As DataRow In RowCollectionProvider.GetRows(child_Null)
                ' Keys already handled in the first pass are skipped. The check compares the same
                ' normalized form that was stored in alItemp.
                If ListContainsChecker.Contains(alItemp, TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(135666)))))) Then
                    Continue For
                End If

                Dim nodeChild As AdvancedDataGridView.TreeGridNode
                nodeChild = FindTaxonomyNode(StringConverter.ToText(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(135666))), "", "")
                If nodeChild Is Nothing Then
                    Continue For
                End If
                Dim iNo As Integer
                iNo = ListIndexer.IndexOf(alItemp, StringConverter2.AsString(TextNormalizer.Normalize(SessionState.Clean(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(135666))))))

                SessionState.ToStr(StringConverter.ToText(StringJoiner.Concat(StringJoiner.Concat(ManifestDataHolder.GetString2(343146), CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558608)))), ManifestDataHolder.GetString2(26516))), ManifestKeyHolder.GetInt(558612), ManifestKeyHolder.GetInt(558616))

                Dim viechule As Decimal = 0
                ' Two node cells are cleared before the text lookups. This pass runs no dimension
                ' or element sums, so its flag reflects only the two text lookups.
                CellWriter.SetValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558620)), "")
                CellWriter.SetValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558624)), "")
                ' Same two isolated text lookups as the first pass. The date-format filter comes
                ' first and the number-format filter second, each writing its own cell and setting
                ' viechule when it matches.
                Try
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558628)), "")
                    If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(12716), SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558640))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultDateFormat)).Length > ManifestKeyHolder.GetInt(558644) Then
                        Dim drChild As DataRow
                        drChild = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(12716), SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558656))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultDateFormat))(ManifestKeyHolder.GetInt(558660))
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558664)), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(drChild, ManifestDataHolder.GetString2(19943)))))
                        viechule = 1
                    End If
                Catch ex As Exception
                End Try
                Try
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558668)), "")
                    If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(12716), SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558680))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultNumberFormat)).Length > ManifestKeyHolder.GetInt(558684) Then
                        Dim drChild As DataRow
                        drChild = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)), FilterBuilder2.Build(ManifestDataHolder.GetString2(12716), SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558696))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultNumberFormat))(ManifestKeyHolder.GetInt(558700))
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558704)), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(drChild, ManifestDataHolder.GetString2(19943)))))
                        viechule = 1
                    End If
                Catch ex As Exception
                End Try
                '------------------

                Dim drs_child() As DataRow
                ' Finds the dt_taxonomy rows whose column matches this node's cell value. Unlike
                ' the first pass, the flag is written to a row found by this query rather than to
                ' the row that drove the loop.
                drs_child = RowSelector2.Select(dt_taxonomy, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(359714), SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558716))), ManifestDataHolder.GetString2(12688)))
                If drs_child.Length > ManifestKeyHolder.GetInt(558720) Then
                    ' Only the first matching taxonomy row is flagged. A key already handled in
                    ' the first pass is skipped above, so it does not reach this write.
                    RowValueWriter.SetRowValue(drs_child(ManifestKeyHolder.GetInt(558724)), ManifestDataHolder.GetString2(21383), viechule)
                End If
            Next

            ' Third pass. It takes the distinct key values of the ExportData table that holds the
            ' dimension and element rows, reaching nodes that have only that kind of data.
            Dim dvChild As System.Data.DataView = TableViewFactory.CreateView(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)))
            Dim dt As DataTable
            dt = ViewTableBuilder.SelectDistinct(dvChild, ManifestKeyHolder.GetInt(558728) <> 0, New String() {ManifestDataHolder.GetString2(135666)})

            For Each dr As DataRow In RowCollectionProvider.GetRows(dt)
                ' Neither the second nor the third pass adds to alItemp. A key present in both
                ' ExportData tables but absent from the first pass is processed in both passes,
                ' and this pass writes its flag last, replacing the second pass's value on the
                ' same taxonomy row.
                If ListContainsChecker.Contains(alItemp, TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(135666)))))) Then
                    Continue For
                End If

                Dim nodeChild As AdvancedDataGridView.TreeGridNode
                nodeChild = FindTaxonomyNode(StringConverter.ToText(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(135666))), "", "")
                If nodeChild Is Nothing Then
                    Continue For
                End If
                Dim iNo As Integer
                iNo = ListIndexer.IndexOf(alItemp, StringConverter2.AsString(TextNormalizer.Normalize(SessionState.Clean(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(135666))))))

                SessionState.ToStr(StringConverter.ToText(StringJoiner.Concat(StringJoiner.Concat(ManifestDataHolder.GetString2(343146), CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558740)))), ManifestDataHolder.GetString2(26516))), ManifestKeyHolder.GetInt(558744), ManifestKeyHolder.GetInt(558748))

                Dim viechule As Decimal
                viechule = 0
                ' Both cells are cleared first, so a node without dimension or element rows ends
                ' blank. No text lookups run in this pass, so viechule reflects only the sums
                ' below.
                CellWriter.SetValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558752)), "")
                CellWriter.SetValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558756)), "")

                'Add attach
                Dim drsDimention() As DataRow
                ' Same dimension logic as the first pass. Every selected row sets the flag, marked
                ' rows are summed, and the last unmarked row is kept for the single write below.
                drsDimention = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), FilterBuilder2.Build(ManifestDataHolder.GetString2(12716), SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558768))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultDateFormat))
                Dim drsElement() As DataRow
                Dim drs_child() As DataRow
                If drsDimention.Length > ManifestKeyHolder.GetInt(558772) Then
                    Dim drChildSelect As DataRow = Nothing
                    For j As Integer = ManifestKeyHolder.GetInt(558776) To drsDimention.Length - 1 Step ManifestKeyHolder.GetInt(558788)
                        Dim drDimetion As DataRow = drsDimention(j)
                        If EmptyChecker.IsSet(SessionState.Clean(RowFieldReader.GetColumnValue(drDimetion, ManifestDataHolder.GetString2(351251)))) Then
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558780)), DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558784)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(drDimetion, ManifestDataHolder.GetString2(21383))))
                        Else
                            drChildSelect = drDimetion
                        End If

                        viechule = 1
                    Next
                    If drChildSelect IsNot Nothing Then
                        ' htIds still holds keys from the earlier passes, so a key whose unmarked
                        ' value was already written there is not written again here.
                        If HashLookup.GetValue(htIds, FilterBuilder3.BuildFilter(SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558800))), ManifestDataHolder.GetString2(59025), AppSettings.DefaultDateFormat)) Is Nothing Then

                            HashAdder.AddEntry(htIds, FilterBuilder3.BuildFilter(SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558812))), ManifestDataHolder.GetString2(59025), AppSettings.DefaultDateFormat), "")

                            CellWriter.SetValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558816)), DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(drChildSelect, ManifestDataHolder.GetString2(21383))))

                        End If
                    End If
                End If

                drsElement = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), FilterBuilder2.Build(ManifestDataHolder.GetString2(12716), SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558828))), ManifestDataHolder.GetString2(21329), AppSettings.DefaultNumberFormat))
                If drsElement.Length > ManifestKeyHolder.GetInt(558832) Then
                    Dim drElementSelect As DataRow = Nothing
                    ' Same element logic as the first pass. It uses the same skip rule, under
                    ' which a skipped row neither sums nor sets viechule.
                    For j As Integer = ManifestKeyHolder.GetInt(558836) To drsElement.Length - 1 Step ManifestKeyHolder.GetInt(558868)
                        Dim drElement As DataRow = drsElement(j)
                        If EmptyChecker.IsSet(SessionState.Clean(RowFieldReader.GetColumnValue(drElement, ManifestDataHolder.GetString2(351251)))) Then
                            If DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558840)))) = ManifestKeyHolder.GetConstant(558844) Then
                                If DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(drElement, ManifestDataHolder.GetString2(21383))) = ManifestKeyHolder.GetConstant(558852) Then
                                    Continue For
                                End If
                            End If
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558860)), DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558864)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(drElement, ManifestDataHolder.GetString2(21383))))
                        Else
                            drElementSelect = drElement
                        End If

                        viechule = 1
                    Next
                    If drElementSelect IsNot Nothing Then
                        If HashLookup.GetValue(htIds, FilterBuilder3.BuildFilter(SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558880))), ManifestDataHolder.GetString2(59025), AppSettings.DefaultNumberFormat)) Is Nothing Then

                            HashAdder.AddEntry(htIds, FilterBuilder3.BuildFilter(SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558892))), ManifestDataHolder.GetString2(59025), AppSettings.DefaultNumberFormat), "")

                            CellWriter.SetValue(CellCollectionAccessor.GetCell(nodeChild.Cells, ManifestKeyHolder.GetInt(558896)), DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(drElementSelect, ManifestDataHolder.GetString2(21383))))

                        End If
                    End If
                End If

                '--------

                drs_child = RowSelector2.Select(dt_taxonomy, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(359714), SessionState.ToStr(NodeAccessor.GetCells(nodeChild)(ManifestKeyHolder.GetInt(558908))), ManifestDataHolder.GetString2(12688)))
                ' Only the first matching taxonomy row gets the flag. If nothing matches, the
                ' node's cells are still filled but no row records the result.
                If drs_child.Length > ManifestKeyHolder.GetInt(558912) Then
                    RowValueWriter.SetRowValue(drs_child(ManifestKeyHolder.GetInt(558916)), ManifestDataHolder.GetString2(21383), viechule)
                End If
            Next
        Catch ex As Exception
            ' Shows one error message built from a manifest prefix and the exception text. Nodes
            ' filled before the failure keep their values.
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(626521), ExceptionFormatter.FormatMessage(ex)))
        End Try

    End Sub

    ''' <summary>
    ''' Connects to the remote server, makes sure AppSettings.ExportData exists, and refreshes its
    ''' tables. It then lays out dimensions. Errors are reported in message boxes rather than
    ''' thrown, so the caller always returns normally.
    ''' </summary>
    Public Sub GetData()
        Try
            ' The connection takes the report subtitle, the report file name joined with the input
            ' file, an application path and a manifest integer.
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(AppSettings.ReportFileName, AppSettings.InputFile), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(558920))
            ' The dataset is fetched only when none is cached. Later calls reuse it, and only the
            ' four tables refreshed further down change.
            If AppSettings.ExportData Is Nothing Then
                ' XBRL.Type chooses between a dataset returned whole and one returned as a
                ' compressed byte buffer.
                If CInt(XBRL.Type) = ManifestKeyHolder.GetInt(558924) Then
                    AppSettings.ExportData = _remoteServer.GetExcelWordDataSetIndas_Global(AppSettings.ReportSubtitle, AppSettings.LastMessage, "")

                Else
                    Dim buf As Byte() = _remoteServer.GetExcelWordDataSetIndas_Compress_Global(AppSettings.ReportSubtitle, AppSettings.LastMessage, "") 'create the dataset
                    Dim offset As Integer = ManifestKeyHolder.GetInt(558928)
                    ' The buffer and a manifest-supplied offset go to
                    ' DataSetCodec.DecompressDataSet, and the result becomes the shared dataset.
                    AppSettings.ExportData = WebControlCS.DataSetCodec.DecompressDataSet(buf, offset) 'unpack it 
                End If

            End If

            ' Any non-empty LastMessage from the server is shown to the user. The chosen button is
            ' kept in mrb but nothing reads it, so loading continues whatever the user picks.
            If App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(558932) <> 0) <> 0 Then

                Dim mrb As MsgBoxResult = MessageBoxHelper.Show(AppSettings.LastMessage, CType(ManifestKeyHolder.GetInt(558936), MsgBoxStyle), Nothing)
            End If

            Try
                ' The four static tables are fetched only when the marker table is absent. With a
                ' cached dataset this normally happens once, and later calls skip straight to the
                ' per-report tables.
                If Not TableExistenceChecker.Contains(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(26277)) Then
                    ' Each static table is fetched, renamed, added and followed by
                    ' TableCleaner.Apply. Each one is named with a different manifest key from the
                    ' one used to request it.
                    Dim dtds_taxonomy As DataTable = _remoteServer.GetDataTableDefault(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(393716), AppSettings.LastMessage)

                    DataTableNameSetter.SetName(dtds_taxonomy, ManifestDataHolder.GetString2(26277))
                    TableAdder.Add(DataSetAccessor.GetTables(AppSettings.ExportData), dtds_taxonomy)
                    TableCleaner.Apply(AppSettings.ExportData)


                    'CAP NHAT TAXONOMY
                    Dim dtds_reference As DataTable = _remoteServer.GetDataTableDefault(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(360989), AppSettings.LastMessage)

                    DataTableNameSetter.SetName(dtds_reference, ManifestDataHolder.GetString2(613567))
                    TableAdder.Add(DataSetAccessor.GetTables(AppSettings.ExportData), dtds_reference)
                    TableCleaner.Apply(AppSettings.ExportData)


                    'update label
                    Dim dtds_label As DataTable = _remoteServer.GetDataTableDefault(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(613592), AppSettings.LastMessage)

                    DataTableNameSetter.SetName(dtds_label, ManifestDataHolder.GetString2(19681))
                    TableAdder.Add(DataSetAccessor.GetTables(AppSettings.ExportData), dtds_label)
                    TableCleaner.Apply(AppSettings.ExportData)

                    'update statement
                    Dim dtds_statement As DataTable = _remoteServer.GetDataTableDefault(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(307959), AppSettings.LastMessage)
                    DataTableNameSetter.SetName(dtds_statement, ManifestDataHolder.GetString2(613639))
                    TableAdder.Add(DataSetAccessor.GetTables(AppSettings.ExportData), dtds_statement)
                    TableCleaner.Apply(AppSettings.ExportData)
                End If

                ' The next four tables are fetched on every call. Each is fetched and named before
                ' the old table of that name is removed. A failed fetch therefore throws before
                ' the removal and leaves the previous copy in the dataset.
                Dim dtReference As DataTable = _remoteServer.GetDataTableNew1(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(11584), AppSettings.LastMessage)
                DataTableNameSetter.SetName(dtReference, ManifestDataHolder.GetString2(12130))

                'make a check i no table reference is exist in dataset then delete old data

                If TableExistenceChecker.Contains(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)) Then
                    DataTableRemover.Remove(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130))
                    TableCleaner.Apply(AppSettings.ExportData)
                End If


                ' LoadTaxonomyNode searches this table for dimension and element rows. It uses the
                ' same manifest key to find it, so this table must be loaded before the node fill
                ' can find anything there.
                TableAdder.Add(DataSetAccessor.GetTables(AppSettings.ExportData), dtReference)
                Dim dt_dimension As DataTable = _remoteServer.GetDataTableNew1(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(613658), AppSettings.LastMessage)


                DataTableNameSetter.SetName(dt_dimension, ManifestDataHolder.GetString2(19827))

                'make a check i no table reference is exist in dataset then delete old data

                If TableExistenceChecker.Contains(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827)) Then
                    DataTableRemover.Remove(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(19827))
                    TableCleaner.Apply(AppSettings.ExportData)
                End If

                ' LoadTaxonomyNode reads this table for its text lookups and for the distinct keys
                ' of its second pass.
                TableAdder.Add(DataSetAccessor.GetTables(AppSettings.ExportData), dt_dimension)

                Dim dt_element As DataTable = _remoteServer.GetDataTableNew1(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(42161), AppSettings.LastMessage)

                DataTableNameSetter.SetName(dt_element, ManifestDataHolder.GetString2(151646))

                'make a check i no table reference is exist in dataset then delete old data

                If TableExistenceChecker.Contains(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(151646)) Then
                    DataTableRemover.Remove(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(151646))
                    TableCleaner.Apply(AppSettings.ExportData)
                End If

                ' Added under its own manifest name after any older copy is removed. The same
                ' remove-then-add order is kept for every refreshed table.
                TableAdder.Add(DataSetAccessor.GetTables(AppSettings.ExportData), dt_element)

                Dim dt_Variables As DataTable = _remoteServer.GetDataTableNew1(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(613717), AppSettings.LastMessage)
                DataTableNameSetter.SetName(dt_Variables, ManifestDataHolder.GetString2(13055))

                If TableExistenceChecker.Contains(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(13055)) Then
                    DataTableRemover.Remove(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(13055))
                    TableCleaner.Apply(AppSettings.ExportData)
                End If

                ' The last refreshed table. If any earlier step in this Try fails, this table and
                ' the ones after the failure keep their previous copies.
                TableAdder.Add(DataSetAccessor.GetTables(AppSettings.ExportData), dt_Variables)

            Catch ex As Exception
                ' This Catch only reports the failure. Execution continues to RemoveEmptyTables
                ' and LoadLayoutDimensions with whichever tables were loaded before the failure.
                SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(626550), ExceptionFormatter.FormatMessage(ex)))

            End Try


            ' Sits outside the inner Try, so the cleanup still runs when a table fetch failed.
            SessionState.RemoveEmptyTables(AppSettings.ExportData, "") 'remove all subsequent empty datatables
        Catch ex As Exception
            ' Catches failures from the connection, the dataset fetch or decompression, and the
            ' empty-table cleanup, and reports them with a different manifest prefix.
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(626599), ExceptionFormatter.FormatMessage(ex)))


        End Try
        ' Sits outside both Try blocks, so layout runs even when loading failed. Exceptions from
        ' LoadLayoutDimensions itself are not caught here and reach GetData's caller.
        LoadLayoutDimensions()
    End Sub

End Class
