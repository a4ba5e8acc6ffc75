' Computes total cells for rows of the taxonomy tree grid and stores derived rows for other nodes.
' LoadNodeCells adds up an amount column for one node. It makes three passes over dt_SaveData and
' three over a table in App.AppSettings.ExportData, one pass per setting (DefaultDateFormat,
' DefaultNumberFormat, DefaultCurrencyFormat), then writes the three totals into cells of the
' node. SaveNodeValues2 follows the node's element through two levels of sub-item rows to a target
' node, node_min. For each key row it builds three weighted totals with BuildNodeValue, records
' them in _sourceTable via AddReportRow and as new dt_SaveData rows tagged with _activeSheetName
' and _periodCode, then runs LoadNodeCells and itself on node_min.
Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

#Region "计算单元格公式"
    ''' <summary>
    ''' 计算一行
    ''' </summary>
    Private Sub LoadNodeCells(ByRef e As AdvancedDataGridView.TreeGridNode)
        ' Each running total is kept as text: every step parses it with NumberConverter.Format,
        ' adds the row's value as a Double and turns the sum back into text with
        ' DoubleFormatter.ToText.
        Dim value_amt As String = ""
        Dim value_der As String = ""
        Dim value_cre As String = ""

        ' These three lists collect the key column of every row counted from dt_SaveData, one list
        ' per setting, so the matching ExportData pass below can skip those keys.
        Dim stanard As ArrayList = App.ListFactory.CreateStyle()
        Dim drarr_debit As ArrayList = App.ListFactory.CreateStyle()
        Dim drarr_credit As ArrayList = App.ListFactory.CreateStyle()

        Dim dt_tmp As DataTable = dt_SaveData
        ' The filter text is a fixed piece, then a cell of e chosen by a ManifestKeyHolder index,
        ' then _activeSheetName, then _periodCode, then the setting. The three dt_SaveData passes
        ' differ only in the cell index and the trailing setting.
        For Each dr_tmp As DataRow In App.RowSelector2.Select(dt_tmp, App.ManifestDataHolder.GetString2(379299) & App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(e.Cells, App.ManifestKeyHolder.GetInt(230664))))) & App.ManifestDataHolder.GetString2(379328) & App.SessionState.ToStr(_activeSheetName) & App.ManifestDataHolder.GetString2(379385) & App.SessionState.ToStr(_periodCode) & App.ManifestDataHolder.GetString2(37681) & App.AppSettings.DefaultDateFormat)
            ' Example: with a prior total of "10" and a row value of 2.5, the text becomes the
            ' formatting of 12.5.
            value_amt = App.DoubleFormatter.ToText(App.NumberConverter.Format(value_amt) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_tmp, App.ManifestDataHolder.GetString2(21383)))))
            ' Records this row's key so the ExportData pass for the same setting does not count it
            ' a second time.
            Dim i As Integer = App.ListIndexer.Add(stanard, App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_tmp, App.ManifestDataHolder.GetString2(135666))))
        Next

        ' dt_tmp1 is the same table as dt_tmp. This pass reads another cell of e, ends the filter
        ' with DefaultNumberFormat, and feeds value_der and drarr_debit.
        Dim dt_tmp1 As DataTable = dt_SaveData
        For Each dr_tmp As DataRow In App.RowSelector2.Select(dt_tmp1, App.ManifestDataHolder.GetString2(379299) & App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(e.Cells, App.ManifestKeyHolder.GetInt(230712))))) & App.ManifestDataHolder.GetString2(379328) & App.SessionState.ToStr(_activeSheetName) & App.ManifestDataHolder.GetString2(379385) & App.SessionState.ToStr(_periodCode) & App.ManifestDataHolder.GetString2(37681) & App.AppSettings.DefaultNumberFormat)
            value_der = App.DoubleFormatter.ToText(App.NumberConverter.Format(value_der) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_tmp, App.ManifestDataHolder.GetString2(21383)))))
            Dim i As Integer = App.ListIndexer.Add(drarr_debit, App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_tmp, App.ManifestDataHolder.GetString2(135666))))
        Next

        ' The same pattern with DefaultCurrencyFormat, feeding value_cre and drarr_credit.
        Dim dt_tmp2 As DataTable = dt_SaveData
        For Each dr_tmp As DataRow In App.RowSelector2.Select(dt_tmp2, App.ManifestDataHolder.GetString2(379299) & App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(e.Cells, App.ManifestKeyHolder.GetInt(230760))))) & App.ManifestDataHolder.GetString2(379328) & App.SessionState.ToStr(_activeSheetName) & App.ManifestDataHolder.GetString2(379385) & App.SessionState.ToStr(_periodCode) & App.ManifestDataHolder.GetString2(37681) & App.AppSettings.DefaultCurrencyFormat)
            value_cre = App.DoubleFormatter.ToText(App.NumberConverter.Format(value_cre) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_tmp, App.ManifestDataHolder.GetString2(21383)))))
            Dim i As Integer = App.ListIndexer.Add(drarr_credit, App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_tmp, App.ManifestDataHolder.GetString2(135666))))
        Next

        ' The second source is a named table in ExportData, queried with the same filter shape. A
        ' key found in both sources counts once, from dt_SaveData. stanard is not extended here,
        ' so two ExportData rows with the same key both count.
        Dim dt_tmp4 As DataTable = App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130))
        For Each dr_tmp As DataRow In App.RowSelector2.Select(dt_tmp4, App.ManifestDataHolder.GetString2(379299) & App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(e.Cells, App.ManifestKeyHolder.GetInt(230808))))) & App.ManifestDataHolder.GetString2(379328) & App.SessionState.ToStr(_activeSheetName) & App.ManifestDataHolder.GetString2(379385) & App.SessionState.ToStr(_periodCode) & App.ManifestDataHolder.GetString2(37681) & App.AppSettings.DefaultDateFormat)
            If Not App.ListContainsChecker.Contains(stanard, App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_tmp, App.ManifestDataHolder.GetString2(135666)))) Then
                value_amt = App.DoubleFormatter.ToText(App.NumberConverter.Format(value_amt) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_tmp, App.ManifestDataHolder.GetString2(21383)))))
            End If
        Next

        Dim dt_tmp5 As DataTable = App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130))
        ' The ExportData pass for DefaultNumberFormat checks keys against drarr_debit only.
        For Each dr_tmp As DataRow In App.RowSelector2.Select(dt_tmp5, App.ManifestDataHolder.GetString2(379299) & App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(e.Cells, App.ManifestKeyHolder.GetInt(230856))))) & App.ManifestDataHolder.GetString2(379328) & App.SessionState.ToStr(_activeSheetName) & App.ManifestDataHolder.GetString2(379385) & App.SessionState.ToStr(_periodCode) & App.ManifestDataHolder.GetString2(37681) & App.AppSettings.DefaultNumberFormat)
            If Not App.ListContainsChecker.Contains(drarr_debit, App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_tmp, App.ManifestDataHolder.GetString2(135666)))) Then
                value_der = App.DoubleFormatter.ToText(App.NumberConverter.Format(value_der) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_tmp, App.ManifestDataHolder.GetString2(21383)))))
            End If
        Next

        Dim dt_tmp6 As DataTable = App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130))
        ' The ExportData pass for DefaultCurrencyFormat checks keys against drarr_credit only.
        For Each dr_tmp As DataRow In App.RowSelector2.Select(dt_tmp6, App.ManifestDataHolder.GetString2(379299) & App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(e.Cells, App.ManifestKeyHolder.GetInt(230904))))) & App.ManifestDataHolder.GetString2(379328) & App.SessionState.ToStr(_activeSheetName) & App.ManifestDataHolder.GetString2(379385) & App.SessionState.ToStr(_periodCode) & App.ManifestDataHolder.GetString2(37681) & App.AppSettings.DefaultCurrencyFormat)
            If Not App.ListContainsChecker.Contains(drarr_credit, App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_tmp, App.ManifestDataHolder.GetString2(135666)))) Then
                value_cre = App.DoubleFormatter.ToText(App.NumberConverter.Format(value_cre) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_tmp, App.ManifestDataHolder.GetString2(21383)))))
            End If
        Next

        ' Each total goes to its own cell of e by index. When no row matched in either source, the
        ' cell receives the initial empty text.
        Call App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(e.Cells, App.ManifestKeyHolder.GetInt(230940)), value_amt)
        Call App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(e.Cells, App.ManifestKeyHolder.GetInt(230944)), value_der)
        Call App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(e.Cells, App.ManifestKeyHolder.GetInt(230948)), value_cre)

    End Sub
#End Region

#Region "_sourceTable 插入一行"
    ''' <summary>
    ''' Appends a _sourceTable row that sets only the key column and the setting column.
    ''' SaveNodeValues2 calls it three times per key, once for each setting.
    ''' </summary>
    Private Sub AddReportRow(ByVal st1 As String, ByVal fo1 As String)
        Dim dr As DataRow = App.DataRowFactory.NewRow(_sourceTable)
        App.RowValueWriter.SetRowValue(dr, App.ManifestDataHolder.GetString2(135666), st1)
        App.RowValueWriter.SetRowValue(dr, App.ManifestDataHolder.GetString2(53881), fo1)
        Call App.DataRowAdder.AddRow(App.RowCollectionProvider.GetRows(_sourceTable), dr)
    End Sub
#End Region

#Region "计算公式"
    ''' <summary>
    '''计算公式单元格算法
    ''' </summary>
    ''' <param name="e">当前选中项目</param>
    Private Sub SaveNodeValues2(ByVal e As AdvancedDataGridView.TreeGridNode)
        ' Reused: it first holds the element row that leads to node_min, then, inside the loop,
        ' the element row of each sub-item.
        Dim dr_core_he As DataRow

        ' This starting value is replaced for each sub-item before it is used as a multiplier.
        Dim iCount As Integer = App.ManifestKeyHolder.GetInt(230952)
        Dim dt_ele As DataTable = App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(28232))
        ' Selects the element rows whose column matches the key text of a cell of e, read through
        ' LateIndexReader.
        Dim dr() As DataRow = App.RowSelector2.Select(dt_ele, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(28053), App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(e), New Object() {App.ManifestKeyHolder.GetInt(230964)}, Nothing))))

        ' Each nested level goes on only when its result count exceeds a ManifestKeyHolder
        ' threshold. When any check fails, the method ends with nothing written.
        If dr.Length > App.ManifestKeyHolder.GetInt(230968) Then

            '取小科目
            Dim dr_min_sub_item() As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(28284)), App.ManifestDataHolder.GetString2(28307) & App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr(App.ManifestKeyHolder.GetInt(230984)), App.ManifestDataHolder.GetString2(27604)))) & App.ManifestDataHolder.GetString2(27805) & App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr(App.ManifestKeyHolder.GetInt(230996)), App.ManifestDataHolder.GetString2(28060)))) & App.ManifestDataHolder.GetString2(12688))

            ' The first sub-item query combines a column of the first element row with that row's
            ' second column.
            If dr_min_sub_item.Length > App.ManifestKeyHolder.GetInt(231004) Then
                '小科目主项还有小科目
                Dim dr_min_sub_item1() As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(28284)), App.ManifestDataHolder.GetString2(28307) & App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_min_sub_item(App.ManifestKeyHolder.GetInt(231020)), App.ManifestDataHolder.GetString2(128399)))) & App.ManifestDataHolder.GetString2(27805) & App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr(App.ManifestKeyHolder.GetInt(231032)), App.ManifestDataHolder.GetString2(28060)))) & App.ManifestDataHolder.GetString2(12688))

                ' The second-level query filters on a column of the first sub-item row plus the
                ' same column of dr, so the chain runs element, sub-item, then the sub-item's own
                ' sub-item.
                If dr_min_sub_item1.Length > App.ManifestKeyHolder.GetInt(231040) Then

                    ' LookupValue gets two column texts of the first second-level row. Its result,
                    ' as a Double, is both checked against a constant and, as text, used as the
                    ' key for the element lookup.
                    Dim discriminator As Double = App.ValueTextConverter.ToDouble(LookupValue(App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(dr_min_sub_item1(App.ManifestKeyHolder.GetInt(231044)), App.ManifestDataHolder.GetString2(27604))), App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(dr_min_sub_item1(App.ManifestKeyHolder.GetInt(231048)), App.ManifestDataHolder.GetString2(28060))), "", "")) '排列序号

                    ' When the value equals this constant, the method ends with nothing written.
                    If discriminator <> App.ManifestKeyHolder.GetConstant(231052) Then

                        ' The Select result is indexed directly. If no element row matches, the
                        ' exception is raised here, outside the Try below, and reaches the caller.
                        dr_core_he = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(28232)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(28053), App.DoubleFormatter.ToText(discriminator)))(App.ManifestKeyHolder.GetInt(231060))

                        Dim node_min As AdvancedDataGridView.TreeGridNode
                        ' The target node is found by the text of one column of that element row.
                        ' When no node has that path, the method ends.
                        node_min = FindNodeByPath(App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(dr_core_he, App.ManifestDataHolder.GetString2(21113))))

                        If Not node_min Is Nothing Then

                            '找出大科目下小科目
                            Dim dr_min_sub_item2() As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(28284)), App.ManifestDataHolder.GetString2(360050) & App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_min_sub_item1(App.ManifestKeyHolder.GetInt(231076)), App.ManifestDataHolder.GetString2(27604)))) & App.ManifestDataHolder.GetString2(27805) & App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr(App.ManifestKeyHolder.GetInt(231088)), App.ManifestDataHolder.GetString2(28060)))) & App.ManifestDataHolder.GetString2(12688))

                            ' The view is filtered by a cell of tgv_Taxonomy.CurrentNode, not of
                            ' e. So the same current node drives this step in the recursive calls
                            ' too, where e is node_min.
                            Dim dt_tmp As DataView = App.DataViewFactory.CreateView(dt_SaveData, App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(379299), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, App.ManifestKeyHolder.GetInt(231096))))), App.ManifestDataHolder.GetString2(12688)), "", CType(App.ManifestKeyHolder.GetInt(231100), DataViewRowState))

                            ' Reduces the view to a table of the key column and one more column.
                            ' Each row of it produces one set of three new rows.
                            Dim dt_tmp2 As DataTable = App.ViewTableBuilder.ToTable(dt_tmp, CBool(App.ManifestKeyHolder.GetInt(231104)), New String() {App.ManifestDataHolder.GetString2(135666), App.ManifestDataHolder.GetString2(362086)})

                            ' Any exception inside this loop ends the loop and is logged, including
                            ' indexing an empty Select result at the element lookup below. Rows
                            ' already added to dt_SaveData and _sourceTable stay. The two calls
                            ' after End Try then do not run on node_min.
                            Try
                                For Each dr_tmp1 As DataRow In App.RowCollectionProvider.GetRows(dt_tmp2)
                                    ' The totals restart for each key row, so each set of saved
                                    ' rows reflects only that row's sub-items.
                                    Dim value_amt As String = ""
                                    Dim value_der As String = ""
                                    Dim value_cre As String = ""

                                    Dim st1_tmp As String = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(dr_tmp1, App.ManifestDataHolder.GetString2(135666)))
                                    Dim st1_tmp1 As String
                                    ' st1_tmp1 is a prefix of the key: text up to the position of
                                    ' a marker plus an offset, normalized, with one piece of text
                                    ' replaced by another. It is combined below with each
                                    ' sub-item's column.
                                    st1_tmp1 = App.StringReplacer.Replace(App.TextConverter.Normalize(App.SubstringExtractor.Substring(st1_tmp, App.ManifestKeyHolder.GetInt(231120), App.CharIndexFinder.IndexOf(st1_tmp, App.ManifestDataHolder.GetString2(379422)) + App.ManifestKeyHolder.GetInt(231124))), App.ManifestDataHolder.GetString2(330669), App.ManifestDataHolder.GetString2(12799))
                                    ' Walks the sub-items of the larger item found above. Each one
                                    ' adds its weighted values to the three totals unless its
                                    ' looked-up value equals the constant.
                                    For Each dr_tmp As DataRow In dr_min_sub_item2
                                        '计算小计行
                                        discriminator = App.ValueTextConverter.ToDouble(LookupValue(App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(dr_tmp, App.ManifestDataHolder.GetString2(27604))), App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(dr_tmp, App.ManifestDataHolder.GetString2(28060))), "", ""))

                                        If discriminator <> App.ManifestKeyHolder.GetConstant(231132) Then
                                            ' A different table and column are used here. An empty
                                            ' result makes the index throw; the Catch below ends
                                            ' the whole loop.
                                            dr_core_he = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(46450), App.DoubleFormatter.ToText(discriminator)))(App.ManifestKeyHolder.GetInt(231140))
                                            ' Builds the lookup key for BuildNodeValue: the prefix
                                            ' joined with a column of the sub-item's element row,
                                            ' converted to a key, with the same text replacement
                                            ' as the prefix.
                                            Dim st1_tmp2 As String = App.StringReplacer.Replace(App.KeyConverter.ToKey(App.StringJoiner.Join(st1_tmp1, App.RowFieldReader.GetColumnValue(dr_core_he, App.ManifestDataHolder.GetString2(21113)))), App.ManifestDataHolder.GetString2(330669), App.ManifestDataHolder.GetString2(12799))
                                            ' The weight comes from a column of the sub-item row,
                                            ' rounded to an integer.
                                            iCount = CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_tmp, App.ManifestDataHolder.GetString2(219702)))))))
                                            ' Example: two sub-items with weights 1 and -1 whose
                                            ' BuildNodeValue results are 30 and 20 give a net of
                                            ' 10 here. The other two totals follow the same rule
                                            ' with their own settings.
                                            value_amt = App.DoubleFormatter.ToText(App.NumberConverter.Format(value_amt) + App.NumberConverter.Format(BuildNodeValue(st1_tmp2, App.AppSettings.DefaultDateFormat)) * iCount)
                                            value_der = App.DoubleFormatter.ToText(App.NumberConverter.Format(value_der) + App.NumberConverter.Format(BuildNodeValue(st1_tmp2, App.AppSettings.DefaultNumberFormat)) * iCount)
                                            value_cre = App.DoubleFormatter.ToText(App.NumberConverter.Format(value_cre) + App.NumberConverter.Format(BuildNodeValue(st1_tmp2, App.AppSettings.DefaultCurrencyFormat)) * iCount)

                                        End If
                                    Next

                                    Dim st1_tmp_kj As String = st1_tmp1
                                    ' st1_tmp is overwritten: the prefix is now joined with a cell
                                    ' of node_min, so the saved rows are keyed for the target node
                                    ' rather than a sub-item.
                                    st1_tmp = App.StringReplacer.Replace(App.KeyConverter.ToKey(App.StringJoiner.Join(st1_tmp_kj, App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(node_min), New Object() {App.ManifestKeyHolder.GetInt(231156)}, Nothing))), App.ManifestDataHolder.GetString2(330669), App.ManifestDataHolder.GetString2(12799))
                                    ' One _sourceTable row per setting, all sharing the new key.
                                    AddReportRow(st1_tmp, App.AppSettings.DefaultDateFormat)
                                    AddReportRow(st1_tmp, App.AppSettings.DefaultNumberFormat)
                                    AddReportRow(st1_tmp, App.AppSettings.DefaultCurrencyFormat)

                                    '数据更新
                                    Dim new_ele As DataRow = App.DataRowFactory.NewRow(dt_SaveData)
                                    ' The three row blocks differ only in the total, the setting
                                    ' and the node_min cell index. Each also copies the second
                                    ' kept column from the key row and stamps the form's sheet and
                                    ' period, which LoadNodeCells filters on.
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(21383), value_amt)
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(135666), st1_tmp)
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(53881), App.AppSettings.DefaultDateFormat)
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(219197), "")
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(362086), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_tmp1, App.ManifestDataHolder.GetString2(362086))))
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(351251), Me._activeSheetName)
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(362101), Me._periodCode)
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(362122), App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node_min.Cells, App.ManifestKeyHolder.GetInt(231160)))))
                                    ' These rows must be in dt_SaveData before
                                    ' LoadNodeCells(node_min) runs after the loop, since its
                                    ' dt_SaveData passes read this table.
                                    Call App.DataRowAdder.AddRow(App.RowCollectionProvider.GetRows(dt_SaveData), new_ele)


                                    ' Second row for the same key, carrying value_der under
                                    ' DefaultNumberFormat.
                                    new_ele = App.DataRowFactory.NewRow(dt_SaveData)
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(21383), value_der)
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(135666), st1_tmp)
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(53881), App.AppSettings.DefaultNumberFormat)
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(219197), "")
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(362086), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_tmp1, App.ManifestDataHolder.GetString2(362086))))
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(351251), Me._activeSheetName)
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(362101), Me._periodCode)
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(362122), App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node_min.Cells, App.ManifestKeyHolder.GetInt(231164)))))
                                    Call App.DataRowAdder.AddRow(App.RowCollectionProvider.GetRows(dt_SaveData), new_ele)


                                    ' Third row for the same key, carrying value_cre under
                                    ' DefaultCurrencyFormat.
                                    new_ele = App.DataRowFactory.NewRow(dt_SaveData)
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(21383), value_cre)
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(135666), st1_tmp)
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(53881), App.AppSettings.DefaultCurrencyFormat)
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(219197), "")
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(362086), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_tmp1, App.ManifestDataHolder.GetString2(362086))))
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(351251), Me._activeSheetName)
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(362101), Me._periodCode)
                                    App.RowValueWriter.SetRowValue(new_ele, App.ManifestDataHolder.GetString2(362122), App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node_min.Cells, App.ManifestKeyHolder.GetInt(231168)))))
                                    Call App.DataRowAdder.AddRow(App.RowCollectionProvider.GetRows(dt_SaveData), new_ele)
                                Next
                            Catch ex As Exception
                                App.SessionState.ShowError(ex.Message)
                                Return
                            End Try
                            ' Recomputes node_min's cells only after every key row has been added,
                            ' so its totals include them.
                            Call LoadNodeCells(node_min) '计算小计行
                            ' Repeats the whole walk starting from node_min's own element. The
                            ' chain stops when a lookup comes back empty, the value equals the
                            ' constant, no node is found, or an exception is caught.
                            Call SaveNodeValues2(node_min) '检验所属小科目下的小计行

                        End If
                    End If
                End If
            End If
        End If
    End Sub
#End Region

End Class
