' Fills a tree grid of taxonomy items with mapped descriptions and period amounts, and loads the
' tables those figures come from. GetData connects through _remoteServer and loads the shared
' AppSettings.ExportData data set only while it is Nothing. On each call it replaces the value,
' mapping and two further tables, using the same names ProcessNode later selects by, so GetData
' has to run before ProcessNode. ProcessNode makes three passes: taxonomy rows from dt_taxonomy,
' then codes found only in the mapping table, then codes found only in the value table. Each pass
' writes descriptions and amounts into the matching node's cells and a 0 or 1 flag into the
' matching taxonomy row. Three local collections carry state from one pass to the next: the codes
' already handled, the code-and-period keys whose single amount has been written, and the taxonomy
' rows that received a description.
Imports AdvancedDataGridView

Partial Public Class frm_GenerateXml2017
    Inherits System.Windows.Forms.Form

#Region "Function to populate 26-04"

    ''' <summary>
    ''' Reads the value and mapping tables from AppSettings.ExportData and the taxonomy rows from
    ''' dt_taxonomy, so both must be filled before the call. Nothing is returned. All results land
    ''' in grid node cells and in the flag field of the taxonomy rows, and the passes must run in
    ''' this order because the later passes consult collections built by the earlier ones.
    ''' </summary>
    Private Sub ProcessNode(Optional ByVal e As TreeGridNode = Nothing)

        ' The outer Try guards everything outside the description lookups. An exception while
        ' summing values or selecting taxonomy rows ends all remaining passes and goes to the
        ' handler at the end, but cells and flags written up to that point remain.
        Try
            ' Keys are built from a node code, a looked-up text and a period. When a key is
            ' present, the single amount taken from a marked value row has already been written
            ' for that code and period in this run, so a later occurrence cannot overwrite it. The
            ' stored values are empty strings; only the presence of a key matters.
            Dim addedKeys As Hashtable = AppHelpers.HashtableFactory.Create()
            ' Holds the normalized codes of taxonomy rows that found a grid node in the first
            ' pass. The mapping pass and the value pass skip any code listed here, so the first
            ' pass is the only place these items are filled.
            Dim categories As ArrayList = AppHelpers.ListFactory.CreateStyle()
            ' Maps a taxonomy DataRow to True when the mapping pass found a description for it.
            ' The value pass reads it before it writes its own flag to the same row.
            Dim describedRows As Hashtable = AppHelpers.HashtableFactory.Create()
            ' This is the input of the first pass: the taxonomy rows picked from dt_taxonomy by a
            ' fixed filter.
            Dim taxonomyRows As DataRow() = AppHelpers.RowSelector2.Select(dt_taxonomy, AppHelpers.ManifestDataHolder.GetString2(613416))

            For Each taxonomyRow As DataRow In taxonomyRows
                ' FindTaxonomyNode returns Nothing when no grid node carries the code. Such
                ' taxonomy rows are skipped completely and their flag field keeps whatever it held
                ' before.
                Dim node As TreeGridNode = FindTaxonomyNode(AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(taxonomyRow, AppHelpers.ManifestDataHolder.GetString2(21113))), "", "")

                If node IsNot Nothing Then
                    Dim categoryIndex As Integer = AppHelpers.ListIndexer.IndexOf(categories, AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(taxonomyRow, AppHelpers.ManifestDataHolder.GetString2(21113)))))))
                    ' The code is recorded before any lookup runs. It therefore counts as handled
                    ' even when every lookup below fails or finds nothing, and the later passes
                    ' will not retry it.
                    categories.Add(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(taxonomyRow, AppHelpers.ManifestDataHolder.GetString2(21113)))))))
                    AppHelpers.SessionState.ToStr(AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner.Concat(AppHelpers.StringJoiner.Concat(AppHelpers.ManifestDataHolder.GetString2(343146), AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.EnumLookup.GetInt(544304)))), AppHelpers.ManifestDataHolder.GetString2(26516))), AppHelpers.EnumLookup.GetInt(544308), AppHelpers.EnumLookup.GetInt(544312))
                    ' This 0/1 flag stays 0 unless a description or at least one value row is
                    ' found for either period. It is written into the taxonomy row once both
                    ' periods have been processed.
                    Dim hasValue As Decimal = 0D

                    '//Mapped description for the original period
                    Try
                        Dim cellsObject As Object = AppHelpers.NodeAccessor.GetCells(node)
                        Dim isMatch As Boolean = AppHelpers.StringMatcher.Contains(AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(cellsObject, New Object() {AppHelpers.EnumLookup.GetInt(544324)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(613433))
                        ' The description cell is blanked first, so text left over from an earlier
                        ' run disappears when no mapping row exists for this period.
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.EnumLookup.GetInt(544328)), "")
                        ' Mapping rows are matched on the node's code and the period in
                        ' AppSettings.Original. The same select runs once here to count matches
                        ' and again below to take a row, so both filters must stay identical or
                        ' the index below can fall outside the array.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(node), New Object() {AppHelpers.EnumLookup.GetInt(544340)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original)).Length > AppHelpers.EnumLookup.GetInt(544344) Then
                            ' When several mapping rows match, only the row at the looked-up
                            ' position supplies the description; the others are ignored.
                            Dim mappedRow As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(node), New Object() {AppHelpers.EnumLookup.GetInt(544356)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original))(AppHelpers.EnumLookup.GetInt(544360))
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.EnumLookup.GetInt(544364)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(mappedRow, AppHelpers.ManifestDataHolder.GetString2(19943))))))
                            ' A description alone is enough to mark the taxonomy row as having
                            ' data, even when no value rows exist.
                            hasValue = 1D
                        End If
                    Catch ex As Exception
                        ' The failure is logged and recovered here, so the current-period lookup
                        ' and the value sums for this node still run.
                        AppHelpers.ErrorLogger.LogException(ex)
                        AppHelpers.ErrorHandler.Recover()
                    End Try

                    '//Mapped description for the current period
                    Try
                        ' Repeats the original-period steps, filtered on AppSettings.Current and
                        ' writing to its own cell. Either block can raise the flag independently,
                        ' and a failure in one does not undo the other.
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.EnumLookup.GetInt(544368)), "")
                        ' Counted with the same filter as the select on the next line, as in the
                        ' original-period block.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(node), New Object() {AppHelpers.EnumLookup.GetInt(544380)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current)).Length > AppHelpers.EnumLookup.GetInt(544384) Then
                            Dim mappedRow As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(node), New Object() {AppHelpers.EnumLookup.GetInt(544396)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current))(AppHelpers.EnumLookup.GetInt(544400))
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.EnumLookup.GetInt(544404)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(mappedRow, AppHelpers.ManifestDataHolder.GetString2(19943))))))
                            ' This is set only after the description has been written, so an
                            ' exception thrown by the write leaves the flag unchanged.
                            hasValue = 1D
                        End If
                    Catch ex As Exception
                        AppHelpers.ErrorLogger.LogException(ex)
                        AppHelpers.ErrorHandler.Recover()
                    End Try

                    '//Values of the original period
                    Dim originalRows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(node), New Object() {AppHelpers.EnumLookup.GetInt(544416)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original))
                    ' Value rows for this code in the original period are read here. Rows whose
                    ' marker field is empty after cleaning are added into a running cell. Rows
                    ' that carry a marker are not summed; only the last of them, in array order,
                    ' is kept for the single write below.
                    If originalRows.Length > AppHelpers.EnumLookup.GetInt(544420) Then
                        Dim lastOriginalRow As DataRow = Nothing
                        For Each valueRow As DataRow In originalRows
                            If AppHelpers.EmptyChecker.IsEmpty(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(valueRow, AppHelpers.ManifestDataHolder.GetString2(351251))))) Then
                                ' The sum starts from whatever the cell already holds, which is
                                ' read back as a Double for every row. Example: the cell holds 0
                                ' and two unmarked rows carry 120 and 30, so the cell becomes 120
                                ' and then 150.
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.EnumLookup.GetInt(544428)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.EnumLookup.GetInt(544432))))) + AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(valueRow, AppHelpers.ManifestDataHolder.GetString2(21383)))))
                            Else
                                ' A later marked row replaces an earlier one, so only the final
                                ' marked row in the selected order survives the loop.
                                lastOriginalRow = valueRow
                            End If
                            ' Every selected row sets the flag, whether or not it is marked and
                            ' whatever its amount, including zero.
                            hasValue = 1D
                        Next
                        ' The marked row's amount replaces the cell content instead of being added
                        ' to it. Example: marked rows of 10 and then 25 leave 25 in the cell.
                        If lastOriginalRow IsNot Nothing Then
                            ' The key joins the node code, a looked-up text and the period, so the
                            ' original and current periods of one code get separate keys. After
                            ' the key is stored, no later row for the same code and period in this
                            ' run can write the amount again.
                            If AppHelpers.HashLookup.GetValue(addedKeys, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(node), New Object() {AppHelpers.EnumLookup.GetInt(544448)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(59025), AppHelpers.AppSettings.Original)) Is Nothing Then
                                AppHelpers.HashAdder.AddEntry(addedKeys, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(node), New Object() {AppHelpers.EnumLookup.GetInt(544460)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(59025), AppHelpers.AppSettings.Original), "")
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.EnumLookup.GetInt(544464)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(lastOriginalRow, AppHelpers.ManifestDataHolder.GetString2(21383)))))
                            End If
                        End If
                    End If

                    '//Values of the current period
                    Dim currentRows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(node), New Object() {AppHelpers.EnumLookup.GetInt(544476)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current))
                    ' Current-period rows follow the same sum and last-marked rules as the
                    ' original period, with one extra rule that lets some unmarked rows be
                    ' skipped.
                    If currentRows.Length > AppHelpers.EnumLookup.GetInt(544480) Then
                        Dim lastCurrentRow As DataRow = Nothing
                        For Each valueRow As DataRow In currentRows
                            If AppHelpers.EmptyChecker.IsEmpty(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(valueRow, AppHelpers.ManifestDataHolder.GetString2(351251))))) Then
                                ' An unmarked row is skipped when both the running cell and the
                                ' row's amount equal the looked-up constants. Continue For jumps
                                ' past the flag assignment, so such a row changes neither the sum
                                ' nor hasValue.
                                If AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.EnumLookup.GetInt(544488))))) = AppHelpers.EnumLookup.GetConstant(544492) Then
                                    If AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(valueRow, AppHelpers.ManifestDataHolder.GetString2(21383)))) = AppHelpers.EnumLookup.GetConstant(544500) Then
                                        Continue For
                                    End If
                                End If
                                ' In every other case the amount is added to the running cell.
                                ' Example: the cell holds 40 and the row carries 60, so the cell
                                ' becomes 100.
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.EnumLookup.GetInt(544508)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.EnumLookup.GetInt(544512))))) + AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(valueRow, AppHelpers.ManifestDataHolder.GetString2(21383)))))
                            Else
                                ' As in the original period, array order decides which marked row
                                ' is written below.
                                lastCurrentRow = valueRow
                            End If
                            hasValue = 1D
                        Next
                        If lastCurrentRow IsNot Nothing Then
                            ' The current-period key is separate from the original-period key, so
                            ' each period of a code receives its own single marked amount.
                            If AppHelpers.HashLookup.GetValue(addedKeys, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(node), New Object() {AppHelpers.EnumLookup.GetInt(544528)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(59025), AppHelpers.AppSettings.Current)) Is Nothing Then
                                AppHelpers.HashAdder.AddEntry(addedKeys, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(node), New Object() {AppHelpers.EnumLookup.GetInt(544540)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(59025), AppHelpers.AppSettings.Current), "")
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.EnumLookup.GetInt(544544)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(lastCurrentRow, AppHelpers.ManifestDataHolder.GetString2(21383)))))
                            End If
                        End If
                    End If

                    ' The flag is written for every taxonomy row whose node was found. A 0 is
                    ' written when nothing matched, which resets a 1 left from an earlier run.
                    AppHelpers.RowValueWriter.SetRowValue(taxonomyRow, AppHelpers.ManifestDataHolder.GetString2(21383), hasValue)
                End If
            Next

            '//Items found only in the mapping table
            Dim mappedCodes As DataTable = AppHelpers.ViewTableBuilder.ToTable(AppHelpers.TableViewFactory.CreateView(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827))), AppHelpers.EnumLookup.GetInt(544552) <> 0, New String() {AppHelpers.ManifestDataHolder.GetString2(135666)})
            ' mappedCodes is built from a view of the mapping table that keeps only the code
            ' column. Each code here is looked up again against the full mapping table below.
            For Each codeRow As DataRow In AppHelpers.RowCollectionProvider.GetRows(mappedCodes)
                ' Only codes absent from categories continue. This pass adds nothing to
                ' categories, so the value pass can process the same code again.
                If Not AppHelpers.ListContainsChecker.Contains(categories, AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(codeRow, AppHelpers.ManifestDataHolder.GetString2(135666))))))) Then
                    ' A code with no grid node is dropped, and its taxonomy row is left untouched
                    ' by this pass.
                    Dim codeNode As TreeGridNode = FindTaxonomyNode(AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(codeRow, AppHelpers.ManifestDataHolder.GetString2(135666))), "", "")
                    If codeNode IsNot Nothing Then
                        Dim codeIndex As Integer = AppHelpers.ListIndexer.IndexOf(categories, AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(codeRow, AppHelpers.ManifestDataHolder.GetString2(135666)))))))
                        AppHelpers.SessionState.ToStr(AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner.Concat(AppHelpers.StringJoiner.Concat(AppHelpers.ManifestDataHolder.GetString2(343146), AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(codeNode.Cells, AppHelpers.EnumLookup.GetInt(544564)))), AppHelpers.ManifestDataHolder.GetString2(26516))), AppHelpers.EnumLookup.GetInt(544568), AppHelpers.EnumLookup.GetInt(544572))
                        ' Only a description found for either period sets this flag, because this
                        ' pass reads no value rows.
                        Dim codeHasValue As Decimal = 0D
                        ' These two cells are blanked before anything else for this node, so
                        ' values left from an earlier run do not survive when the value pass does
                        ' not fill them.
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(codeNode.Cells, AppHelpers.EnumLookup.GetInt(544576)), "")
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(codeNode.Cells, AppHelpers.EnumLookup.GetInt(544580)), "")
                        Try
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(codeNode.Cells, AppHelpers.EnumLookup.GetInt(544584)), "")
                            ' This is the same description lookup as the first pass, filtered on
                            ' AppSettings.Original.
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(codeNode), New Object() {AppHelpers.EnumLookup.GetInt(544596)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original)).Length > AppHelpers.EnumLookup.GetInt(544600) Then
                                Dim mappedRow As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(codeNode), New Object() {AppHelpers.EnumLookup.GetInt(544612)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original))(AppHelpers.EnumLookup.GetInt(544616))
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(codeNode.Cells, AppHelpers.EnumLookup.GetInt(544620)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(mappedRow, AppHelpers.ManifestDataHolder.GetString2(19943))))))
                                codeHasValue = 1D
                            End If
                        Catch ex As Exception
                            ' A failed lookup leaves the description cell blank and codeHasValue
                            ' unchanged, and the current-period lookup still runs.
                            AppHelpers.ErrorLogger.LogException(ex)
                            AppHelpers.ErrorHandler.Recover()
                        End Try
                        Try
                            AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(codeNode.Cells, AppHelpers.EnumLookup.GetInt(544624)), "")
                            ' This is the same description lookup, filtered on
                            ' AppSettings.Current.
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(codeNode), New Object() {AppHelpers.EnumLookup.GetInt(544636)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current)).Length > AppHelpers.EnumLookup.GetInt(544640) Then
                                Dim mappedRow As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(codeNode), New Object() {AppHelpers.EnumLookup.GetInt(544652)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current))(AppHelpers.EnumLookup.GetInt(544656))
                                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(codeNode.Cells, AppHelpers.EnumLookup.GetInt(544660)), AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(mappedRow, AppHelpers.ManifestDataHolder.GetString2(19943))))))
                                codeHasValue = 1D
                            End If
                        Catch ex As Exception
                            ' The failure is logged and recovered, so the taxonomy row below still
                            ' receives the flag gathered so far.
                            AppHelpers.ErrorLogger.LogException(ex)
                            AppHelpers.ErrorHandler.Recover()
                        End Try
                        ' This pass starts from the mapping table, so the taxonomy row is found
                        ' with a filter built from the node's code.
                        Dim taxonomyMatches As DataRow() = AppHelpers.RowSelector2.Select(dt_taxonomy, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(359714), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(codeNode), New Object() {AppHelpers.EnumLookup.GetInt(544672)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(12688)))
                        ' Only the first matching taxonomy row receives the flag. When none match,
                        ' nothing is written and describedRows is not updated.
                        If taxonomyMatches.Length > AppHelpers.EnumLookup.GetInt(544676) Then
                            AppHelpers.RowValueWriter.SetRowValue(taxonomyMatches(AppHelpers.EnumLookup.GetInt(544680)), AppHelpers.ManifestDataHolder.GetString2(21383), codeHasValue)
                            If codeHasValue = 1D Then
                                ' The DataRow object itself is the key. The value pass finds the
                                ' same row instance through an identical select, which makes this
                                ' lookup hit there.
                                describedRows(taxonomyMatches(AppHelpers.EnumLookup.GetInt(544680))) = True
                            End If
                        End If
                    End If
                End If
            Next

            '//Items found only in the value table
            Dim valueCodes As DataTable = AppHelpers.ViewTableBuilder.ToTable(AppHelpers.TableViewFactory.CreateView(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130))), AppHelpers.EnumLookup.GetInt(544684) <> 0, New String() {AppHelpers.ManifestDataHolder.GetString2(135666)})
            ' This third pass covers distinct codes from the value table. It fills only the
            ' amounts, and valueHasValue counts value rows and descriptions found by the mapping pass.
            For Each valueCodeRow As DataRow In AppHelpers.RowCollectionProvider.GetRows(valueCodes)
                ' The same skip rule as in the mapping pass applies: codes handled by the first
                ' pass are ignored, but codes already filled by the mapping pass are processed
                ' again.
                If Not AppHelpers.ListContainsChecker.Contains(categories, AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(valueCodeRow, AppHelpers.ManifestDataHolder.GetString2(135666))))))) Then
                    ' Codes without a grid node are dropped here as well.
                    Dim valueNode As TreeGridNode = FindTaxonomyNode(AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(valueCodeRow, AppHelpers.ManifestDataHolder.GetString2(135666))), "", "")
                    If valueNode IsNot Nothing Then
                        Dim valueIndex As Integer = AppHelpers.ListIndexer.IndexOf(categories, AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(valueCodeRow, AppHelpers.ManifestDataHolder.GetString2(135666)))))))
                        AppHelpers.SessionState.ToStr(AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner.Concat(AppHelpers.StringJoiner.Concat(AppHelpers.ManifestDataHolder.GetString2(343146), AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(valueNode.Cells, AppHelpers.EnumLookup.GetInt(544696)))), AppHelpers.ManifestDataHolder.GetString2(26516))), AppHelpers.EnumLookup.GetInt(544700), AppHelpers.EnumLookup.GetInt(544704))
                        ' This flag starts at 0. Any value row found in either period raises it,
                        ' and so does a description recorded in describedRows.
                        Dim valueHasValue As Decimal = 0D
                        ' These two cells are blanked before the sums, as in the mapping pass.
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(valueNode.Cells, AppHelpers.EnumLookup.GetInt(544708)), "")
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(valueNode.Cells, AppHelpers.EnumLookup.GetInt(544712)), "")

                        ' Original-period rows are handled with the first pass's sum and
                        ' last-marked rules, written to this node's cells.
                        Dim originalValueRows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(valueNode), New Object() {AppHelpers.EnumLookup.GetInt(544724)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original))
                        If originalValueRows.Length > AppHelpers.EnumLookup.GetInt(544728) Then
                            Dim lastOriginalRow As DataRow = Nothing
                            ' Unmarked rows add into the running cell; marked rows only replace
                            ' the remembered last row.
                            For Each valueRow As DataRow In originalValueRows
                                If AppHelpers.EmptyChecker.IsEmpty(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(valueRow, AppHelpers.ManifestDataHolder.GetString2(351251))))) Then
                                    ' Example: the cell holds 0 and unmarked rows carry 5 and 7,
                                    ' so the cell ends at 12.
                                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(valueNode.Cells, AppHelpers.EnumLookup.GetInt(544736)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(valueNode.Cells, AppHelpers.EnumLookup.GetInt(544740))))) + AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(valueRow, AppHelpers.ManifestDataHolder.GetString2(21383)))))
                                Else
                                    lastOriginalRow = valueRow
                                End If
                                ' Every selected row sets the flag, as in the first pass.
                                valueHasValue = 1D
                            Next
                            If lastOriginalRow IsNot Nothing Then
                                ' addedKeys is shared with the first pass, so any key stored
                                ' earlier in the run blocks this write.
                                If AppHelpers.HashLookup.GetValue(addedKeys, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(valueNode), New Object() {AppHelpers.EnumLookup.GetInt(544756)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(59025), AppHelpers.AppSettings.Original)) Is Nothing Then
                                    AppHelpers.HashAdder.AddEntry(addedKeys, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(valueNode), New Object() {AppHelpers.EnumLookup.GetInt(544768)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(59025), AppHelpers.AppSettings.Original), "")
                                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(valueNode.Cells, AppHelpers.EnumLookup.GetInt(544772)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(lastOriginalRow, AppHelpers.ManifestDataHolder.GetString2(21383)))))
                                End If
                            End If
                        End If

                        Dim currentValueRows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(valueNode), New Object() {AppHelpers.EnumLookup.GetInt(544784)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current))
                        ' Current-period rows use the same rules, including the skip of unmarked
                        ' rows that match both constants.
                        If currentValueRows.Length > AppHelpers.EnumLookup.GetInt(544788) Then
                            Dim lastCurrentRow As DataRow = Nothing
                            For Each valueRow As DataRow In currentValueRows
                                If AppHelpers.EmptyChecker.IsEmpty(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(valueRow, AppHelpers.ManifestDataHolder.GetString2(351251))))) Then
                                    If AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(valueNode.Cells, AppHelpers.EnumLookup.GetInt(544796))))) = AppHelpers.EnumLookup.GetConstant(544800) Then
                                        ' A skipped row leaves the sum and valueHasValue unchanged
                                        ' because Continue For jumps past both.
                                        If AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(valueRow, AppHelpers.ManifestDataHolder.GetString2(21383)))) = AppHelpers.EnumLookup.GetConstant(544808) Then
                                            Continue For
                                        End If
                                    End If
                                    ' Otherwise the amount is added onto the cell's current Double
                                    ' value.
                                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(valueNode.Cells, AppHelpers.EnumLookup.GetInt(544816)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(valueNode.Cells, AppHelpers.EnumLookup.GetInt(544820))))) + AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(valueRow, AppHelpers.ManifestDataHolder.GetString2(21383)))))
                                Else
                                    ' The last marked row in array order wins.
                                    lastCurrentRow = valueRow
                                End If
                                valueHasValue = 1D
                            Next
                            If lastCurrentRow IsNot Nothing Then
                                ' Written at most once per code and current period in this run.
                                If AppHelpers.HashLookup.GetValue(addedKeys, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(valueNode), New Object() {AppHelpers.EnumLookup.GetInt(544836)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(59025), AppHelpers.AppSettings.Current)) Is Nothing Then
                                    AppHelpers.HashAdder.AddEntry(addedKeys, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(valueNode), New Object() {AppHelpers.EnumLookup.GetInt(544848)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(59025), AppHelpers.AppSettings.Current), "")
                                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(valueNode.Cells, AppHelpers.EnumLookup.GetInt(544852)), AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(lastCurrentRow, AppHelpers.ManifestDataHolder.GetString2(21383)))))
                                End If
                            End If
                        End If

                        ' This select is identical to the mapping pass's taxonomy select, so its
                        ' first row is the same DataRow instance stored in describedRows.
                        Dim valueTaxonomyMatches As DataRow() = AppHelpers.RowSelector2.Select(dt_taxonomy, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(359714), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(valueNode), New Object() {AppHelpers.EnumLookup.GetInt(544864)}, Nothing))), AppHelpers.ManifestDataHolder.GetString2(12688)))
                        If valueTaxonomyMatches.Length > AppHelpers.EnumLookup.GetInt(544868) Then
                            ' This write runs last. When a code reaches both later passes, a
                            ' description found by the mapping pass still counts toward the flag.
                            If describedRows.ContainsKey(valueTaxonomyMatches(AppHelpers.EnumLookup.GetInt(544872))) Then
                                valueHasValue = 1D
                            End If
                            ' Example: the mapping pass found a description and wrote 1, and this
                            ' pass finds no value rows, so the check above raises the flag and 1
                            ' is written again. With no description and no value rows, 0 is
                            ' written.
                            AppHelpers.RowValueWriter.SetRowValue(valueTaxonomyMatches(AppHelpers.EnumLookup.GetInt(544872)), AppHelpers.ManifestDataHolder.GetString2(21383), valueHasValue)
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            ' The error is logged, then shown with a looked-up prefix and the formatted exception
            ' text. The remaining passes do not run.
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.SessionState.ShowError(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(613536), AppHelpers.ExceptionFormatter.FormatMessage(ex)))
            AppHelpers.ErrorHandler.Recover()
        End Try

    End Sub

#End Region

#Region "Get Data from VN GAAP taxonomy"
    ''' <summary>
    ''' Loads or refreshes the tables that ProcessNode reads and ends by loading the layout
    ''' settings. Errors are shown to the user instead of being thrown to the caller.
    ''' </summary>
    Public Sub GetData()
        Try
            ' The remote connection is initialised on every call, from the connection setting, the
            ' connection string combined with the source path, a path and a looked-up number.
            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.SourcePath), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(544876))
            ' The data set is fetched only while AppSettings.ExportData is Nothing. Later calls
            ' reuse it and only replace the per-call tables below.
            If AppHelpers.AppSettings.ExportData Is Nothing Then
                ' XBRL.Type chooses between receiving the data set directly and receiving it as a
                ' compressed byte array.
                If CInt(XBRL.Type) = AppHelpers.EnumLookup.GetInt(544880) Then
                    AppHelpers.AppSettings.ExportData = _remoteServer.GetExcelWordDataSetIndas_Global(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionStatus, "")
                Else
                    Dim bytesDs As Byte() = _remoteServer.GetExcelWordDataSetIndas_Compress_Global(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionStatus, "")
                    Dim iLenZip As Integer = AppHelpers.EnumLookup.GetInt(544884)
                    ' The compressed bytes are decompressed together with the looked-up length
                    ' into the shared data set.
                    AppHelpers.AppSettings.ExportData = WebControlCS.DataSetCodec.DecompressDataSet(bytesDs, iLenZip)
                End If
            End If
            ' A non-empty ConnectionStatus is shown in a message box, and loading carries on
            ' afterwards.
            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(544888) <> 0) <> 0 Then
                Dim id As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(544892), MsgBoxStyle), Nothing)
            End If

            ' This inner handler reports table errors separately, so a failed fetch still lets the
            ' outer block finish and the layout settings load.
            Try
                '//Taxonomy
                If Not AppHelpers.TableExistenceChecker.Contains(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), "dt_chitieuDe_detailNew") Then

                    ' The four taxonomy tables are fetched only when the first of them is missing.
                    ' Once present, they are not refreshed by later calls. Each table is named
                    ' before it is added so that lookups by name can find it.
                    Dim dtChitieuDe_detailNew As DataTable = _remoteServer.GetDataTableDefault(AppHelpers.AppSettings.Connection, "Select * From dt_chitieuDe_detailNew", AppHelpers.AppSettings.ConnectionStatus)
                    AppHelpers.DataTableNameSetter.SetName(dtChitieuDe_detailNew, "dt_chitieuDe_detailNew")
                    AppHelpers.TableAdder.Add(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), dtChitieuDe_detailNew)
                    ' Pending changes on the whole data set are committed after each add, so the
                    ' fetched rows do not carry an added state.
                    AppHelpers.TableCleaner.AcceptChanges(AppHelpers.AppSettings.ExportData)

                    Dim dtChitieu_detail As DataTable = _remoteServer.GetDataTableDefault(AppHelpers.AppSettings.Connection, "Select * From dt_chitieu_detail", AppHelpers.AppSettings.ConnectionStatus)
                    AppHelpers.DataTableNameSetter.SetName(dtChitieu_detail, "dt_chitieu_detail")
                    AppHelpers.TableAdder.Add(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), dtChitieu_detail)
                    AppHelpers.TableCleaner.AcceptChanges(AppHelpers.AppSettings.ExportData)

                    ' Only rows with Rowid up to 2 are loaded from this table.
                    Dim dtChitieu As DataTable = _remoteServer.GetDataTableDefault(AppHelpers.AppSettings.Connection, "Select * From dt_chitieu Where Rowid <=2 ", AppHelpers.AppSettings.ConnectionStatus)
                    AppHelpers.DataTableNameSetter.SetName(dtChitieu, "dt_chitieu")
                    AppHelpers.TableAdder.Add(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), dtChitieu)
                    AppHelpers.TableCleaner.AcceptChanges(AppHelpers.AppSettings.ExportData)

                    ' This is the last of the four taxonomy tables; the block's existence check
                    ' tests only the first one.
                    Dim dtchitieuListNew As DataTable = _remoteServer.GetDataTableDefault(AppHelpers.AppSettings.Connection, "Select * From dtchitieuListNew", AppHelpers.AppSettings.ConnectionStatus)
                    AppHelpers.DataTableNameSetter.SetName(dtchitieuListNew, "dtchitieuListNew")
                    AppHelpers.TableAdder.Add(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), dtchitieuListNew)
                    AppHelpers.TableCleaner.AcceptChanges(AppHelpers.AppSettings.ExportData)
                End If

                ' The value table is fetched on every call and given the name ProcessNode selects
                ' its value rows by.
                Dim dtValues As DataTable = _remoteServer.GetDataTableNew1(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(11584), AppHelpers.AppSettings.ConnectionStatus)
                AppHelpers.DataTableNameSetter.SetName(dtValues, AppHelpers.ManifestDataHolder.GetString2(12130))
                ' Any existing table with that name is removed first, so the data set holds
                ' exactly one copy and ProcessNode reads the fresh rows.
                If AppHelpers.TableExistenceChecker.Contains(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130)) Then
                    AppHelpers.DataTableRemover.Remove(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130))
                    AppHelpers.TableCleaner.AcceptChanges(AppHelpers.AppSettings.ExportData)
                End If
                AppHelpers.TableAdder.Add(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), dtValues)

                Dim dtMapping As DataTable = _remoteServer.GetDataTableNew1(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(613658), AppHelpers.AppSettings.ConnectionStatus)
                ' dt_mapping refers to the same DataTable object that is placed in the data set
                ' under the mapping name ProcessNode uses.
                dt_mapping = dtMapping
                AppHelpers.DataTableNameSetter.SetName(dtMapping, AppHelpers.ManifestDataHolder.GetString2(19827))
                ' The mapping table is replaced in the same remove-then-add way, so each call
                ' swaps in the newly fetched mapping rows.
                If AppHelpers.TableExistenceChecker.Contains(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)) Then
                    AppHelpers.DataTableRemover.Remove(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827))
                    AppHelpers.TableCleaner.AcceptChanges(AppHelpers.AppSettings.ExportData)
                End If
                AppHelpers.TableAdder.Add(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), dtMapping)

                ' The remaining two tables are replaced in the same way. A failure on any fetch
                ' skips the tables after it, while those already added stay in the data set.
                Dim dtReference As DataTable = _remoteServer.GetDataTableNew1(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(42161), AppHelpers.AppSettings.ConnectionStatus)
                AppHelpers.DataTableNameSetter.SetName(dtReference, AppHelpers.ManifestDataHolder.GetString2(151646))
                If AppHelpers.TableExistenceChecker.Contains(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(151646)) Then
                    AppHelpers.DataTableRemover.Remove(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(151646))
                    AppHelpers.TableCleaner.AcceptChanges(AppHelpers.AppSettings.ExportData)
                End If
                AppHelpers.TableAdder.Add(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), dtReference)

                Dim dtExtra As DataTable = _remoteServer.GetDataTableNew1(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(613717), AppHelpers.AppSettings.ConnectionStatus)
                AppHelpers.DataTableNameSetter.SetName(dtExtra, AppHelpers.ManifestDataHolder.GetString2(13055))
                If AppHelpers.TableExistenceChecker.Contains(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(13055)) Then
                    AppHelpers.DataTableRemover.Remove(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(13055))
                    AppHelpers.TableCleaner.AcceptChanges(AppHelpers.AppSettings.ExportData)
                End If
                AppHelpers.TableAdder.Add(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), dtExtra)

            Catch ex As Exception
                ' The error is logged, shown with its own looked-up prefix, and recovered, and
                ' control continues after the inner block.
                AppHelpers.ErrorLogger.LogException(ex)
                AppHelpers.SessionState.ShowError(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(613764), AppHelpers.ExceptionFormatter.FormatMessage(ex)))
                AppHelpers.ErrorHandler.Recover()
            End Try

            AppHelpers.SessionState.ToStr(AppHelpers.AppSettings.ExportData, "")
        Catch ex As Exception
            ' This catches failures in connection setup or in the initial data set load, which
            ' skip all table loading.
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.SessionState.ShowError(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(613801), AppHelpers.ExceptionFormatter.FormatMessage(ex)))
            AppHelpers.ErrorHandler.Recover()
        End Try
        ' This runs after both handlers, so the layout settings load even when the data load
        ' failed.
        LoadLayoutSettings()

    End Sub

#End Region

End Class
