' Loads report data from a remote server into ModelDataSet and copies it onto the nodes of a
' taxonomy tree grid. Helper loaders also fill key lists and add columns to a report table.
' SyncData drives the flow: it shows progress, calls GetData to rebuild ModelDataSet, then calls
' BuildTreeNodes. GetData must finish first because every lookup in BuildTreeNodes reads the
' tables it loads. BuildTreeNodes makes three passes that share one list of handled codes, so a
' code filled earlier is skipped later. Each filled node also writes a 0 or 1 flag onto a row of
' dt_taxonomy saying whether any data was found for it.
Partial Public Class frm_GenerateXml2015
    Inherits System.Windows.Forms.Form

    Public WithEvents YearOfOperationCheckBox As System.Windows.Forms.CheckBox
    Public WithEvents txt_Prec As Microsoft.Web.WebUtil.WebTextBox
    Private WithEvents XlApp As Microsoft.Office.Interop.Excel.Application

    ''' <summary>
    ''' Rebuilds _errorNodes with four keys, each a manifest string passed through NormalizeKey. Any
    ''' exception is swallowed. A failure part-way leaves _errorNodes holding only the keys added
    ''' before it. A failure in CreateStyle leaves the previous list in place, because the field is
    ''' reassigned only when that call returns.
    ''' </summary>
    Private Sub LoadColumnIndexes()
        Try
            _errorNodes = App.ListFactory.CreateStyle()
            Dim tupleCommentsHC = App.ListIndexer.Add(_errorNodes, App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(152564)))
            Dim tuplememberHC = App.ListIndexer.Add(_errorNodes, App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(152794)))
            Dim beforetuplecommentsHC = App.ListIndexer.Add(_errorNodes, App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(152887)))
            Dim aftertuplecommentsHC = App.ListIndexer.Add(_errorNodes, App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(153089)))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds five columns to the column collection of ReportPublicTable, each named and typed from
    ''' manifest strings. Four of them share one type name and the fourth column uses a different
    ''' one. The columns are added in call order, so they appear in that order after any existing
    ''' columns.
    ''' </summary>
    Private Function CheckRequiredColumns() As Boolean
        Dim dc_wfe_element As DataColumn
        dc_wfe_element = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(App.ReportStateOne.ReportPublicTable), App.ManifestDataHolder.GetString2(12515), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(12530)))

        Dim dc_wfe_abstract As DataColumn
        dc_wfe_abstract = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(App.ReportStateOne.ReportPublicTable), App.ManifestDataHolder.GetString2(12557), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(12530)))

        Dim dc_wfe_role As DataColumn
        dc_wfe_role = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(App.ReportStateOne.ReportPublicTable), App.ManifestDataHolder.GetString2(12574), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(12530)))

        Dim dc_wfe_column4 As DataColumn
        dc_wfe_column4 = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(App.ReportStateOne.ReportPublicTable), App.ManifestDataHolder.GetString2(12589), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(12600)))

        Dim dc_wfe_column5 As DataColumn
        dc_wfe_column5 = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(App.ReportStateOne.ReportPublicTable), App.ManifestDataHolder.GetString2(12625), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(12530)))

    End Function

    ''' <summary>
    ''' Does the refresh only while ShowHeaders is set. The progress maximum is the dt_taxonomy row
    ''' count plus a configured extra, counted before loading starts. Any failure in GetData or
    ''' BuildTreeNodes ends up in a critical message box instead of propagating to the caller.
    ''' </summary>
    Public Sub SyncData()

        If App.AppSettings.ShowHeaders Then
            Try
                App.SessionState.ShowProgress(App.ManifestKeyHolder.GetInt(572512), App.RowCounter.Count(App.RowCollectionProvider.GetRows(dt_taxonomy)) + App.ManifestKeyHolder.GetInt(572516))
                App.SessionState.ToStr(App.ManifestDataHolder.GetString2(321362), App.ManifestKeyHolder.GetInt(572520), App.ManifestKeyHolder.GetInt(572524))
                GetData()
                BuildTreeNodes(Nothing)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        End If
        ' HideProgress and the reset of ShowHeaders run whether the refresh ran, succeeded or
        ' failed. ShowHeaders is set from a configured value, which decides whether the next call
        ' does the work again.
        App.SessionState.HideProgress()
        App.AppSettings.ShowHeaders = App.ManifestKeyHolder.GetInt(572528) <> 0
    End Sub

    ''' <summary>
    ''' Writes value and amount cells onto tree nodes found by code. Pass one walks selected
    ''' taxonomy rows. Pass two walks the distinct codes of the value table, and pass three those of
    ''' the amounts table. Passes two and three skip codes already in processedCodes and record each
    ''' code they fill, so they fill a given code at most once. Pass one never checks the list, so a
    ''' code appearing in two selected taxonomy rows is handled twice.
    ''' </summary>
    Private Sub BuildTreeNodes(Optional ByVal node As AdvancedDataGridView.TreeGridNode = Nothing)
        ' Any exception that reaches this outer Try ends the whole build and is passed on to the
        ' caller. Nodes already filled stay filled, and the remaining passes are skipped.
        Try
            ' Codes are stored after Clean and Normalize, and the checks in passes two and three
            ' apply the same two steps. This keeps the stored form and the looked-up form
            ' comparable.
            Dim processedCodes As ArrayList = App.ListFactory.CreateStyle()
            ' Taxonomy rows come from a manifest filter, and the loop start and step come from
            ' configuration. When FindTaxonomyNode returns Nothing, the row is skipped, its code
            ' is not recorded and its flag field is left untouched.
            Dim taxonomyRows As DataRow() = App.RowSelector2.Select(dt_taxonomy, App.ManifestDataHolder.GetString2(613416))
            For i As Integer = App.ManifestKeyHolder.GetInt(572532) To taxonomyRows.Length - 1 Step App.ManifestKeyHolder.GetInt(572684)
                Dim taxonomyRow As DataRow = taxonomyRows(i)
                Dim taxonomyNode As AdvancedDataGridView.TreeGridNode = FindTaxonomyNode(App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(taxonomyRow, App.ManifestDataHolder.GetString2(21113))), "", "")
                If taxonomyNode IsNot Nothing Then
                    App.ListIndexer.Add(processedCodes, App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(taxonomyRow, App.ManifestDataHolder.GetString2(21113))))))
                    App.SessionState.ToStr(App.StringConverter.ToText(App.StringJoiner.Concat(App.StringJoiner.Concat(App.ManifestDataHolder.GetString2(343146), App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(taxonomyNode.Cells, App.ManifestKeyHolder.GetInt(572536)))), App.ManifestDataHolder.GetString2(26516))), App.ManifestKeyHolder.GetInt(572540), App.ManifestKeyHolder.GetInt(572544))
                    ' rowValue becomes 1 as soon as any lookup or amount row below supplies data,
                    ' and stays 0 otherwise. For example, a node with no matching value rows and
                    ' no amount rows writes 0, while a single matching amount row of 0 still
                    ' writes 1.
                    Dim rowValue As Decimal = 0
                    ' The lookup blanks its target cell before querying. Because of the Try, a
                    ' failed lookup leaves that cell blank without stopping the second lookup or
                    ' the amount sums.
                    Try
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(taxonomyNode.Cells, App.ManifestKeyHolder.GetInt(572548)), "")
                        ' The filter combines the node's key cell with DefaultDateFormat. The same
                        ' query runs once to compare its match count with a configured threshold
                        ' and again to take the row at a configured index, so both runs depend on
                        ' the table not changing in between.
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.NodeAccessor.GetCells(taxonomyNode)(App.ManifestKeyHolder.GetInt(572560))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultDateFormat)).Length > App.ManifestKeyHolder.GetInt(572564) Then
                            Dim valueRow As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.NodeAccessor.GetCells(taxonomyNode)(App.ManifestKeyHolder.GetInt(572576))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultDateFormat))(App.ManifestKeyHolder.GetInt(572580))
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(taxonomyNode.Cells, App.ManifestKeyHolder.GetInt(572584)), App.StringConverter2.AsString(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(valueRow, App.ManifestDataHolder.GetString2(19943)))))
                            rowValue = 1
                        End If
                    Catch ex As Exception
                    End Try
                    ' Same pattern as the lookup above, but filtered with DefaultNumberFormat and
                    ' written to its own configured cells.
                    Try
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(taxonomyNode.Cells, App.ManifestKeyHolder.GetInt(572588)), "")
                        If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.NodeAccessor.GetCells(taxonomyNode)(App.ManifestKeyHolder.GetInt(572600))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultNumberFormat)).Length > App.ManifestKeyHolder.GetInt(572604) Then
                            Dim valueRow As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.NodeAccessor.GetCells(taxonomyNode)(App.ManifestKeyHolder.GetInt(572616))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultNumberFormat))(App.ManifestKeyHolder.GetInt(572620))
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(taxonomyNode.Cells, App.ManifestKeyHolder.GetInt(572624)), App.StringConverter2.AsString(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(valueRow, App.ManifestDataHolder.GetString2(19943)))))
                            rowValue = 1
                        End If
                    Catch ex As Exception
                    End Try
                    ' Amount rows for the node's key filtered with DefaultDateFormat; the loop
                    ' further down repeats this with DefaultNumberFormat. Unlike the lookups, the
                    ' sums are not inside an inner Try, so an exception here ends the whole build.
                    Dim amountRows As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.NodeAccessor.GetCells(taxonomyNode)(App.ManifestKeyHolder.GetInt(572636))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultDateFormat))
                    For j As Integer = App.ManifestKeyHolder.GetInt(572640) To amountRows.Length - 1 Step App.ManifestKeyHolder.GetInt(572652)
                        Dim amountRow As DataRow = amountRows(j)
                        ' Amounts add up instead of overwriting. Two rows of 100 and 250 for the
                        ' same code and period leave 350 in the cell. A non-numeric cell or field
                        ' is left to ToDouble to handle.
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(taxonomyNode.Cells, App.ManifestKeyHolder.GetInt(572644)), App.DoubleConverter.ToDouble(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(taxonomyNode.Cells, App.ManifestKeyHolder.GetInt(572648)))) + App.DoubleConverter.ToDouble(App.RowFieldReader.GetColumnValue(amountRow, App.ManifestDataHolder.GetString2(21383))))
                        rowValue = 1
                    Next
                    ' As in the loop above, the running total starts from the cell's current
                    ' content, so the result depends on what that cell held before this pass
                    ' reached it.
                    Dim priorAmountRows As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.NodeAccessor.GetCells(taxonomyNode)(App.ManifestKeyHolder.GetInt(572664))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultNumberFormat))
                    For j As Integer = App.ManifestKeyHolder.GetInt(572668) To priorAmountRows.Length - 1 Step App.ManifestKeyHolder.GetInt(572680)
                        Dim amountRow As DataRow = priorAmountRows(j)
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(taxonomyNode.Cells, App.ManifestKeyHolder.GetInt(572672)), App.DoubleConverter.ToDouble(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(taxonomyNode.Cells, App.ManifestKeyHolder.GetInt(572676)))) + App.DoubleConverter.ToDouble(App.RowFieldReader.GetColumnValue(amountRow, App.ManifestDataHolder.GetString2(21383))))
                        rowValue = 1
                    Next
                    ' Stores the flag as a Decimal 0 or 1 in the taxonomy row's field, which has
                    ' the same name as the amount field read from the amounts table.
                    App.RowValueWriter.SetRowValue(taxonomyRow, App.ManifestDataHolder.GetString2(21383), rowValue)
                End If
            Next

            ' The candidate codes are a view of the value table reduced to its code column, with
            ' the distinct flag taken from configuration. For example, if code A was filled in
            ' pass one it is already in processedCodes and is skipped here. A code B with no tree
            ' node is never recorded, so pass three tries it again.
            Dim notesTable As DataTable = App.ViewTableBuilder.ToTable(App.TableViewFactory.CreateView(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827))), App.ManifestKeyHolder.GetInt(572688) <> 0, New String() {App.ManifestDataHolder.GetString2(135666)})
            For Each noteRow As DataRow In App.RowCollectionProvider.GetRows(notesTable)
                If Not App.ListContainsChecker.Contains(processedCodes, App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(noteRow, App.ManifestDataHolder.GetString2(135666)))))) Then
                    Dim noteNode As AdvancedDataGridView.TreeGridNode = FindTaxonomyNode(App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(noteRow, App.ManifestDataHolder.GetString2(135666))), "", "")
                    If noteNode IsNot Nothing Then
                        App.ListIndexer.Add(processedCodes, App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(noteRow, App.ManifestDataHolder.GetString2(135666))))))
                        App.SessionState.ToStr(App.StringConverter.ToText(App.StringJoiner.Concat(App.StringJoiner.Concat(App.ManifestDataHolder.GetString2(343146), App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(noteNode.Cells, App.ManifestKeyHolder.GetInt(572700)))), App.ManifestDataHolder.GetString2(26516))), App.ManifestKeyHolder.GetInt(572704), App.ManifestKeyHolder.GetInt(572708))
                        ' noteValue follows the same rule as rowValue, but only the two value
                        ' lookups can set it, because this pass sums no amounts.
                        Dim noteValue As Decimal = 0
                        ' Two configured cells are cleared up front, in addition to the cells that
                        ' each lookup clears inside its own Try.
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(noteNode.Cells, App.ManifestKeyHolder.GetInt(572712)), "")
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(noteNode.Cells, App.ManifestKeyHolder.GetInt(572716)), "")
                        Try
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(noteNode.Cells, App.ManifestKeyHolder.GetInt(572720)), "")
                            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.NodeAccessor.GetCells(noteNode)(App.ManifestKeyHolder.GetInt(572732))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultDateFormat)).Length > App.ManifestKeyHolder.GetInt(572736) Then
                                Dim valueRow As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.NodeAccessor.GetCells(noteNode)(App.ManifestKeyHolder.GetInt(572748))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultDateFormat))(App.ManifestKeyHolder.GetInt(572752))
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(noteNode.Cells, App.ManifestKeyHolder.GetInt(572756)), App.StringConverter2.AsString(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(valueRow, App.ManifestDataHolder.GetString2(19943)))))
                                noteValue = 1
                            End If
                        Catch ex As Exception
                        End Try
                        Try
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(noteNode.Cells, App.ManifestKeyHolder.GetInt(572760)), "")
                            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.NodeAccessor.GetCells(noteNode)(App.ManifestKeyHolder.GetInt(572772))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultNumberFormat)).Length > App.ManifestKeyHolder.GetInt(572776) Then
                                Dim valueRow As DataRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.NodeAccessor.GetCells(noteNode)(App.ManifestKeyHolder.GetInt(572788))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultNumberFormat))(App.ManifestKeyHolder.GetInt(572792))
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(noteNode.Cells, App.ManifestKeyHolder.GetInt(572796)), App.StringConverter2.AsString(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(valueRow, App.ManifestDataHolder.GetString2(19943)))))
                                noteValue = 1
                            End If
                        Catch ex As Exception
                        End Try
                        ' This pass has no taxonomy row in hand, so the flag goes to the first
                        ' dt_taxonomy row found by a filter on the node's cell. If the match count
                        ' does not exceed the configured threshold, the node keeps its filled
                        ' cells but no flag is written.
                        Dim matches As DataRow() = App.RowSelector2.Select(dt_taxonomy, App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(359714), App.SessionState.ToStr(App.NodeAccessor.GetCells(noteNode)(App.ManifestKeyHolder.GetInt(572808))), App.ManifestDataHolder.GetString2(12688)))
                        If matches.Length > App.ManifestKeyHolder.GetInt(572812) Then
                            App.RowValueWriter.SetRowValue(matches(App.ManifestKeyHolder.GetInt(572816)), App.ManifestDataHolder.GetString2(21383), noteValue)
                        End If
                    End If
                End If
            Next

            ' Codes from the amounts table that neither earlier pass recorded. Nodes reached only
            ' here get amount sums but no value lookups.
            Dim amountsTable As DataTable = App.ViewTableBuilder.ToTable(App.TableViewFactory.CreateView(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130))), App.ManifestKeyHolder.GetInt(572820) <> 0, New String() {App.ManifestDataHolder.GetString2(135666)})
            For Each amountTableRow As DataRow In App.RowCollectionProvider.GetRows(amountsTable)
                If Not App.ListContainsChecker.Contains(processedCodes, App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(amountTableRow, App.ManifestDataHolder.GetString2(135666)))))) Then
                    Dim amountNode As AdvancedDataGridView.TreeGridNode = FindTaxonomyNode(App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(amountTableRow, App.ManifestDataHolder.GetString2(135666))), "", "")
                    If amountNode IsNot Nothing Then
                        App.ListIndexer.Add(processedCodes, App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(amountTableRow, App.ManifestDataHolder.GetString2(135666))))))
                        App.SessionState.ToStr(App.StringConverter.ToText(App.StringJoiner.Concat(App.StringJoiner.Concat(App.ManifestDataHolder.GetString2(343146), App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(amountNode.Cells, App.ManifestKeyHolder.GetInt(572832)))), App.ManifestDataHolder.GetString2(26516))), App.ManifestKeyHolder.GetInt(572836), App.ManifestKeyHolder.GetInt(572840))
                        Dim amountValue As Decimal = 0
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(amountNode.Cells, App.ManifestKeyHolder.GetInt(572844)), "")
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(amountNode.Cells, App.ManifestKeyHolder.GetInt(572848)), "")
                        ' matches is assigned only after both sums, using the same kind of
                        ' dt_taxonomy filter as pass two. An exception in either sum therefore
                        ' leaves the flag unwritten.
                        Dim matches As DataRow()
                        ' The sums follow the pass-one pattern: first with DefaultDateFormat, then
                        ' with DefaultNumberFormat. Each sum adds onto the current content of its
                        ' configured cell.
                        Dim currentRows As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.NodeAccessor.GetCells(amountNode)(App.ManifestKeyHolder.GetInt(572860))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultDateFormat))
                        For k As Integer = App.ManifestKeyHolder.GetInt(572864) To currentRows.Length - 1 Step App.ManifestKeyHolder.GetInt(572876)
                            Dim currentRow As DataRow = currentRows(k)
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(amountNode.Cells, App.ManifestKeyHolder.GetInt(572868)), App.DoubleConverter.ToDouble(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(amountNode.Cells, App.ManifestKeyHolder.GetInt(572872)))) + App.DoubleConverter.ToDouble(App.RowFieldReader.GetColumnValue(currentRow, App.ManifestDataHolder.GetString2(21383))))
                            amountValue = 1
                        Next
                        Dim priorRows As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.NodeAccessor.GetCells(amountNode)(App.ManifestKeyHolder.GetInt(572888))), App.ManifestDataHolder.GetString2(21329), App.AppSettings.DefaultNumberFormat))
                        For k As Integer = App.ManifestKeyHolder.GetInt(572892) To priorRows.Length - 1 Step App.ManifestKeyHolder.GetInt(572904)
                            Dim priorRow As DataRow = priorRows(k)
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(amountNode.Cells, App.ManifestKeyHolder.GetInt(572896)), App.DoubleConverter.ToDouble(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(amountNode.Cells, App.ManifestKeyHolder.GetInt(572900)))) + App.DoubleConverter.ToDouble(App.RowFieldReader.GetColumnValue(priorRow, App.ManifestDataHolder.GetString2(21383))))
                            amountValue = 1
                        Next
                        matches = App.RowSelector2.Select(dt_taxonomy, App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(359714), App.SessionState.ToStr(App.NodeAccessor.GetCells(amountNode)(App.ManifestKeyHolder.GetInt(572916))), App.ManifestDataHolder.GetString2(12688)))
                        If matches.Length > App.ManifestKeyHolder.GetInt(572920) Then
                            App.RowValueWriter.SetRowValue(matches(App.ManifestKeyHolder.GetInt(572924)), App.ManifestDataHolder.GetString2(21383), amountValue)
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' Rethrows with a bare Throw, which keeps the original stack trace, so the message box
            ' in SyncData reports the original error.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds ModelDataSet from the remote server, then swaps in a separately fetched table under
    ''' the name that BuildTreeNodes sums amounts from. ModelDataSet is replaced first, so after a
    ''' failure it may be a new empty dataset or one missing that table.
    ''' </summary>
    Public Sub GetData()
        Try
            ModelDataSet = App.DataSetFactory.Create()
            ' The connection is opened with the report subtitle, a filter built from
            ' ReportFileName and InputFile, a path and a configured value. Every server call below
            ' passes the same subtitle.
            _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.FilterBuilder.BuildFilter(App.AppSettings.ReportFileName, App.AppSettings.InputFile), App.AppPaths2.GetPath(), App.ManifestKeyHolder.GetInt(572928))
            Dim table As DataTable
            Dim flag As Integer
            ' When XBRL.Type equals a configured value, the server returns a DataSet directly.
            ' Otherwise it returns bytes that DataSetCodec decompresses, with flag set from
            ' configuration just before the call.
            If CInt(XBRL.Type) = App.ManifestKeyHolder.GetInt(572932) Then
                ModelDataSet = _remoteServer.GetGenerateDataSet(App.AppSettings.ReportSubtitle, App.AppSettings.LastMessage)
            Else
                Dim data As Byte() = _remoteServer.GetGenerateData(App.AppSettings.ReportSubtitle, App.AppSettings.LastMessage)
                flag = App.ManifestKeyHolder.GetInt(572936)
                Me.ModelDataSet = WebControlCS.DataSetCodec.DecompressDataSet(data, flag)
            End If
            ' LastMessage is passed into the server calls and is shown here only when it compares
            ' unequal to empty text. The comparison's third argument comes from configuration.
            ' Showing the message does not stop the load.
            If App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.LastMessage), "", App.ManifestKeyHolder.GetInt(572940) <> 0) <> 0 Then
                App.MessageBoxHelper.Show(App.AppSettings.LastMessage, CType(App.ManifestKeyHolder.GetInt(572944), MsgBoxStyle), Nothing)
            End If
            ' The extra table is fetched and decompressed separately, then renamed so that lookups
            ' by that name in BuildTreeNodes find it.
            Dim tableData As Byte() = _remoteServer.GetDataTableNew(App.AppSettings.ReportSubtitle, App.ManifestDataHolder.GetString2(11584), App.AppSettings.LastMessage)
            flag = App.ManifestKeyHolder.GetInt(572948)
            table = WebControlCS.DataSetCodec.DecompressDataTable(tableData, flag)
            App.DataTableNameSetter.SetTableName(table, App.ManifestDataHolder.GetString2(12130))
            ' Any table already under that name is removed and TableCleaner runs before the add,
            ' so the dataset ends up holding the new table under that name.
            If App.TableExistenceChecker.Contains(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130)) Then
                App.DataTableRemover.Remove(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130))
                App.TableCleaner.Clean(ModelDataSet)
            End If
            App.TableAdder.Add(App.DataSetAccessor.GetTables(ModelDataSet), table)
            ' Prepare runs last, on the complete dataset with the replacement table already added.
            App.SessionState.Prepare(ModelDataSet, "")
        Catch ex As Exception
            Throw
        End Try
        ' Runs outside the Try, and only after loading succeeded, since a failure is passed on to
        ' the caller.
        LoadRowColumnSettings()
    End Sub

    ''' <summary>
    ''' Rebuilds _columnList from scratch with 23 manifest strings in a fixed order. Each call
    ''' replaces the list, so entries never accumulate across calls, and any reader indexing by
    ''' position depends on this order.
    ''' </summary>
    Private Sub LoadColumnOrdinals()
        _columnList = App.ListFactory.CreateStyle()
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(368948))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(369027))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(369148))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(369251))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(369330))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(369389))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(369474))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(369610))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(369721))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(369956))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(370029))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(370124))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(370308))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(157965))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(370425))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(370631))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(370823))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(371991))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(371890))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(371480))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(371515))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(153755))
        App.ListIndexer.Add(_columnList, App.ManifestDataHolder.GetString2(371763))
    End Sub

End Class
