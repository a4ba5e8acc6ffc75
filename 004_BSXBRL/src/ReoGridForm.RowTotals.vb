' Recomputes total cells on the ReoGrid worksheet after one cell is edited. The edited cell's text
' is first rewritten, either as a scaled, formatted number or as cleaned text. Then one of three
' paths runs: an early hand-off to SumChildValues, a row-based path driven by _viewMode, or a
' group path. Each search path queries ImportData tables and uses chained scope objects
' (RowContext, DetailContext, GroupContext and their inner contexts), whose Matches methods filter
' the worksheet cells in a range. The matched cells' amounts are folded into a total and written
' to the first matched cell. The form fields _isDirty, _autoHighlight, _viewMode, _anchorCell,
' _activeCell and OperatorId are shared with the rest of the form, and the static delegate slots
' on CellSelectorCache are shared across calls.
Imports System.Runtime.InteropServices
Imports Ionic.Zip
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Data.SqlClient
Imports unvell.ReoGrid

Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Returns nothing; all of its results are writes to worksheet cells. selVal becomes g.Text,
    ''' and its default is "^^". The branches run in a fixed order: the edited cell is rewritten
    ''' first, then the highlight shortcut is tried, and then the _viewMode split decides which
    ''' lookup path runs.
    ''' </summary>
    Private Sub UpdateRowTotals(e As unvell.ReoGrid.Cell, Optional selVal As String = "^^")
        ' The scope locals start as Nothing. Each loop creates a new instance from the previous
        ' one, so each iteration has its own object behind the Matches delegate that filters
        ' cells.
        Dim g As CellContext = Nothing
        ' The amount locals are filled through AppHelpers.DecimalSetter.SetValue rather than by
        ' direct assignment, and each loop body reuses the same local for each row.
        Dim fmtAmount As Decimal
        Dim ar As RowContext = Nothing
        Dim ff As RowChainScope = Nothing
        Dim rowAmt As Decimal
        Dim lv As DetailContext = Nothing
        Dim yr As DetailRowContext = Nothing
        Dim detailAmt As Decimal
        Dim byt As GroupContext = Nothing
        Dim cmb As GroupItemContext = Nothing
        Dim dtp As GroupRowContext = Nothing
        Dim groupAmt As Decimal
        Dim itemCtx As RowItemScope = Nothing
        Dim itemAmt As Decimal
        Dim setCtx As RowSetScope = Nothing
        Dim setAmt As Decimal
        ' g is the root scope. Every nested context reaches the edited cell and selVal through it,
        ' as ar.OwnerScope, lv.LinkScope and byt.ArrayOwner.
        g = New CellContext(g)
        g.Owner = Me
        g.Cell = e
        g.Text = selVal
        ' allowTotal is read once and gates every total write below. When it is False, each target
        ' cell receives "" even if amounts were found.
        Dim allowTotal As Boolean = AppHelpers.EnumLookup.GetInt(405640) <> 0
        ' _isDirty is assigned from a looked-up flag before the edited cell is rewritten. It is
        ' assigned again after the rewrite and around each later block of cell writes.
        _isDirty = AppHelpers.EnumLookup.GetInt(405644) <> 0
        ' elg is resolved from the edited cell. In the test below, only its DataType is used.
        Dim elg As ElementNode = ResolveElementNode(g.Cell)
        ' AndAlso short-circuits, so elg.DataType is read only when the cell content is non-empty.
        ' The content must also contain the ManifestDataHolder marker string for the numeric path
        ' to run.
        If AppHelpers.StringComparer.CompareString(AppHelpers.CellDataReader.ReadContent(g.Cell), "", AppHelpers.EnumLookup.GetInt(405648) <> 0) <> 0 AndAlso
           AppHelpers.StringComparer.CompareString(elg.DataType, AppHelpers.ManifestDataHolder.GetString2(135336), AppHelpers.EnumLookup.GetInt(405652) <> 0) = 0 AndAlso
           AppHelpers.StringMatcher.Contains(AppHelpers.CellDataReader.ReadContent(g.Cell), AppHelpers.ManifestDataHolder.GetString2(44521)) Then
            ' The cleaned content has the marker removed, one string removed, one string replaced
            ' by another and a last string removed. The result is parsed by
            ' NumberConverter.Format, wrapped in a Decimal and normalized, then multiplied by the
            ' looked-up constant. The multiplication comes after Normalize, so a parsed value v
            ' gives v times that constant in fmtAmount.
            AppHelpers.DecimalSetter.SetValue(fmtAmount, AppHelpers.DecimalAccessor.Normalize(New Decimal(AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.SessionState.Clean(AppHelpers.CellDataReader.ReadContent(g.Cell)), AppHelpers.ManifestDataHolder.GetString2(44521), ""), AppHelpers.ManifestDataHolder.GetString2(4555), ""), AppHelpers.ManifestDataHolder.GetString2(80682), AppHelpers.ManifestDataHolder.GetString2(6934)), AppHelpers.ManifestDataHolder.GetString2(43345), ""))))) * AppHelpers.EnumLookup.GetConstant(405656))
            ' The edited cell's typed text is replaced by fmtAmount as formatted by
            ' CellValueFormatter.FormatNumber.
            AppHelpers.CellDataWriter.SetData(g.Cell, AppHelpers.CellValueFormatter.FormatNumber(fmtAmount))
        Else
            ' The text path applies the same three inner replacements as the numeric path, without
            ' removing the marker and without any numeric conversion. A change to either
            ' replacement chain should be mirrored in the other, or the two paths will clean text
            ' differently.
            AppHelpers.CellDataWriter.SetData(g.Cell, AppHelpers.StringConverter2.AsString(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.SessionState.Clean(AppHelpers.CellDataReader.ReadContent(g.Cell)), AppHelpers.ManifestDataHolder.GetString2(4555), ""), AppHelpers.ManifestDataHolder.GetString2(80682), AppHelpers.ManifestDataHolder.GetString2(6934)), AppHelpers.ManifestDataHolder.GetString2(43345), "")))
        End If
        ' _isDirty is assigned again once the rewrite of the edited cell is finished.
        _isDirty = AppHelpers.EnumLookup.GetInt(405664) <> 0
        ' The shortcut is tried before any table lookup. It uses non-short-circuit And, so
        ' CompareString is evaluated even when _autoHighlight is False. When both sides hold, the
        ' method hands the cell's two tag nodes to SumChildValues and returns.
        If _autoHighlight And (AppHelpers.StringComparer.CompareString(g.Text, AppHelpers.ManifestDataHolder.GetString2(12799), AppHelpers.EnumLookup.GetInt(405668) <> 0) = AppHelpers.EnumLookup.GetInt(405672)) Then
            _isDirty = AppHelpers.EnumLookup.GetInt(405676) <> 0
            ' The cell Tag is indexed late-bound with a one-argument array whose value comes from
            ' EnumLookup. The result is then indexed again to reach an ElementNode.
            Dim tagFirst As Object = AppHelpers.CellDataAccessor.GetTag(g.Cell)
            ' New Object(n - 1) {} gives an array of n elements, because VB takes the upper bound
            ' rather than the length.
            Dim argsFirst As Object() = New Object(AppHelpers.EnumLookup.GetInt(405680) - 1) {}
            argsFirst(AppHelpers.EnumLookup.GetInt(405684)) = AppHelpers.EnumLookup.GetInt(405688)
            Dim innerFirst As Object = AppHelpers.LateIndexReader.InvokeGet(tagFirst, argsFirst, Nothing)
            Dim argsFirstNode As Object() = New Object(AppHelpers.EnumLookup.GetInt(405692) - 1) {}
            argsFirstNode(AppHelpers.EnumLookup.GetInt(405696)) = AppHelpers.EnumLookup.GetInt(405700)
            Dim firstNode As ElementNode = CType(AppHelpers.LateIndexReader.InvokeGet(innerFirst, argsFirstNode, Nothing), ElementNode)
            ' The Tag is read afresh for the second node. The two lookups differ only in their
            ' looked-up index values, so they can resolve to different ElementNodes.
            Dim tagSecond As Object = AppHelpers.CellDataAccessor.GetTag(g.Cell)
            Dim argsSecond As Object() = New Object(AppHelpers.EnumLookup.GetInt(405704) - 1) {}
            argsSecond(AppHelpers.EnumLookup.GetInt(405708)) = AppHelpers.EnumLookup.GetInt(405712)
            Dim innerSecond As Object = AppHelpers.LateIndexReader.InvokeGet(tagSecond, argsSecond, Nothing)
            Dim argsSecondNode As Object() = New Object(AppHelpers.EnumLookup.GetInt(405716) - 1) {}
            argsSecondNode(AppHelpers.EnumLookup.GetInt(405720)) = AppHelpers.EnumLookup.GetInt(405724)
            ' The first node and the second node are passed in that order. The row and group
            ' branches end with the same helper, but with their own node pair.
            SumChildValues(firstNode, CType(AppHelpers.LateIndexReader.InvokeGet(innerSecond, argsSecondNode, Nothing), ElementNode))
            ' _isDirty is reset before the early Return, so none of the table-driven totals below
            ' run on this path.
            _isDirty = AppHelpers.EnumLookup.GetInt(405728) <> 0
            Return
        End If
        ' When _viewMode equals the looked-up value, the totals are found on the edited cell's row
        ' from label rows or FullPath rows. Otherwise the group branch runs and checks _viewMode
        ' again to choose the orientation of its range.
        If _viewMode = AppHelpers.EnumLookup.GetInt(405732) Then
            ' w is resolved from the cell again. Its LabelName feeds the first lookup and its
            ' FullPath feeds the fallback.
            Dim w As ElementNode = ResolveElementNode(g.Cell)
            ' The table is fetched by name from the DataSet's Tables on AppSettings.ImportData.
            ' The same name is used for the child lookup inside the loop.
            Dim labelTable As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ImportData), AppHelpers.ManifestDataHolder.GetString2(28284))
            ' The filter has seven pieces: fixed strings alternating with w.LabelName and
            ' OperatorId, which appears twice. ArrayJoiner.JoinValues concatenates them into the
            ' expression passed to RowSelector2.Select.
            Dim labelParts As String() = New String(AppHelpers.EnumLookup.GetInt(405736) - 1) {}
            labelParts(AppHelpers.EnumLookup.GetInt(405740)) = AppHelpers.ManifestDataHolder.GetString2(491816)
            labelParts(AppHelpers.EnumLookup.GetInt(405744)) = AppHelpers.SessionState.ToStr(w.LabelName)
            labelParts(AppHelpers.EnumLookup.GetInt(405748)) = AppHelpers.ManifestDataHolder.GetString2(491839)
            labelParts(AppHelpers.EnumLookup.GetInt(405752)) = AppHelpers.SessionState.ToStr(OperatorId)
            labelParts(AppHelpers.EnumLookup.GetInt(405756)) = AppHelpers.ManifestDataHolder.GetString2(491872)
            labelParts(AppHelpers.EnumLookup.GetInt(405760)) = AppHelpers.SessionState.ToStr(OperatorId)
            labelParts(AppHelpers.EnumLookup.GetInt(405764)) = AppHelpers.ManifestDataHolder.GetString2(12688)
            Dim x As DataRow() = AppHelpers.RowSelector2.Select(labelTable, AppHelpers.ArrayJoiner.JoinValues(labelParts))
            ' When more label rows are found than the looked-up threshold, each one is processed
            ' and the method returns at the end of the loop. The FullPath lookup below runs only
            ' when this check fails.
            If x.Length > AppHelpers.EnumLookup.GetInt(405768) Then
                ' y keeps the first result array. The loop therefore keeps iterating the label
                ' rows even though x is reassigned to child rows inside it.
                Dim y As DataRow() = x
                For aa As Integer = AppHelpers.EnumLookup.GetInt(405772) To y.Length - 1 Step AppHelpers.EnumLookup.GetInt(405864)
                    ' Each label row gets its own RowContext, chained to the previous one and
                    ' pointing back to g, so that ar.Matches can test cells against this row.
                    ar = New RowContext(ar)
                    ar.OwnerScope = g
                    ar.Row = y(aa)
                    ' The range spans the edited cell's row, from a looked-up start column to the
                    ' column of _activeCell. If _activeCell moves, the range moves with it.
                    Dim startCell As unvell.ReoGrid.Cell = AppHelpers.IndexedCellReader.GetCell(AppHelpers.SheetAccessor2.GetCells(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.RowIndexer2.GetRow(ar.OwnerScope.Cell), AppHelpers.EnumLookup.GetInt(405776))
                    Dim endCell As unvell.ReoGrid.Cell = AppHelpers.IndexedCellReader.GetCell(AppHelpers.SheetAccessor2.GetCells(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.RowIndexer2.GetRow(ar.OwnerScope.Cell), AppHelpers.CellColumnIndexReader.GetColumn(_activeCell))
                    ' The range is resolved from the worksheet's Ranges by the two cell addresses,
                    ' so the start and end order follows startCell and endCell.
                    Dim rowRange As ReferenceRange = AppHelpers.SpanRangeResolver.GetRange(AppHelpers.SheetRangesReader.GetRanges(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.CellAddressor.GetAddress(startCell), AppHelpers.CellAddressor.GetAddress(endCell))
                    ' The cells in the range are filtered by ar.Matches. Only cells that this
                    ' row's context accepts are candidates for its total cell.
                    Dim rowCandidates As IEnumerable(Of unvell.ReoGrid.Cell) = Enumerable.Where(CType(AppHelpers.CellCollector.GetCells(rowRange), IEnumerable(Of unvell.ReoGrid.Cell)), New Func(Of unvell.ReoGrid.Cell, Boolean)(AddressOf ar.Matches))
                    Dim rowSelector As Func(Of unvell.ReoGrid.Cell, unvell.ReoGrid.Cell)
                    ' The pass-through delegate is created once and stored in a shared static slot
                    ' on CellSelectorCache. Later calls reuse it. The Select therefore leaves each
                    ' cell unchanged and only feeds ToList.
                    If CellSelectorCache.CellTransform30 IsNot Nothing Then
                        rowSelector = CellSelectorCache.CellTransform30
                    Else
                        rowSelector = New Func(Of unvell.ReoGrid.Cell, unvell.ReoGrid.Cell)(AddressOf DirectCast(CellSelectorCache.Instance, CellSelectorCache).PassThroughCell)
                        CellSelectorCache.CellTransform30 = rowSelector
                    End If
                    ' ToList materializes the filtered cells once, so Count and ItemAt work on the
                    ' same snapshot instead of re-running ar.Matches.
                    Dim totalCells As List(Of unvell.ReoGrid.Cell) = Enumerable.ToList(Enumerable.Select(rowCandidates, rowSelector))
                    ' Work is done only when the match list is larger than the looked-up
                    ' threshold. The cell at a looked-up index is the target that receives the row
                    ' total.
                    If AppHelpers.ListCounter3.Count(totalCells) > AppHelpers.EnumLookup.GetInt(405780) Then
                        ' The child filter is keyed on a field of the current label row plus
                        ' OperatorId, and it searches the same table used for the label rows.
                        Dim childTable As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ImportData), AppHelpers.ManifestDataHolder.GetString2(28284))
                        Dim childParts As String() = New String(AppHelpers.EnumLookup.GetInt(405784) - 1) {}
                        childParts(AppHelpers.EnumLookup.GetInt(405788)) = AppHelpers.ManifestDataHolder.GetString2(360050)
                        childParts(AppHelpers.EnumLookup.GetInt(405792)) = AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(ar.Row, AppHelpers.ManifestDataHolder.GetString2(128399))))
                        childParts(AppHelpers.EnumLookup.GetInt(405796)) = AppHelpers.ManifestDataHolder.GetString2(491839)
                        childParts(AppHelpers.EnumLookup.GetInt(405800)) = AppHelpers.SessionState.ToStr(OperatorId)
                        childParts(AppHelpers.EnumLookup.GetInt(405804)) = AppHelpers.ManifestDataHolder.GetString2(12688)
                        ' Reassigning x here changes only the name x. The outer loop still walks
                        ' y.
                        x = AppHelpers.RowSelector2.Select(childTable, AppHelpers.ArrayJoiner.JoinValues(childParts))
                        _isDirty = AppHelpers.EnumLookup.GetInt(405808) <> 0
                        ' The target is cleared before the child loop. If a child filter also
                        ' picks the target cell from rowRange, that cell then contributes empty
                        ' text instead of its previous total.
                        AppHelpers.CellDataWriter.SetData(AppHelpers.CellListReader.ItemAt(totalCells, AppHelpers.EnumLookup.GetInt(405812)), "")
                        ' The total starts at zero. rowHasValue starts from a looked-up flag and
                        ' is assigned again only when a child cell has non-empty text.
                        Dim rowTotal As Decimal = 0D
                        Dim rowHasValue As Boolean = AppHelpers.EnumLookup.GetInt(405816) <> 0
                        Dim childRows As DataRow() = x
                        For dt As Integer = AppHelpers.EnumLookup.GetInt(405820) To childRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(405848)
                            ' Each child row gets a RowChainScope linked to the current RowContext
                            ' through DetailScope, and ff.Matches uses that link to filter the
                            ' shared rowRange.
                            ff = New RowChainScope(ff)
                            ff.DetailScope = ar
                            ff.Row = childRows(dt)
                            ' Child cells come from the same rowRange as the target, so totals and
                            ' their inputs must lie on one row between the start column and the
                            ' _activeCell column.
                            Dim childCandidates As IEnumerable(Of unvell.ReoGrid.Cell) = Enumerable.Where(CType(AppHelpers.CellCollector.GetCells(rowRange), IEnumerable(Of unvell.ReoGrid.Cell)), New Func(Of unvell.ReoGrid.Cell, Boolean)(AddressOf ff.Matches))
                            Dim childSelector As Func(Of unvell.ReoGrid.Cell, unvell.ReoGrid.Cell)
                            If CellSelectorCache.CellTransform31 IsNot Nothing Then
                                childSelector = CellSelectorCache.CellTransform31
                            Else
                                childSelector = New Func(Of unvell.ReoGrid.Cell, unvell.ReoGrid.Cell)(AddressOf DirectCast(CellSelectorCache.Instance, CellSelectorCache).PassThroughCell)
                                CellSelectorCache.CellTransform31 = childSelector
                            End If
                            Dim childCells As List(Of unvell.ReoGrid.Cell) = Enumerable.ToList(Enumerable.Select(childCandidates, childSelector))
                            ' Only the matched cell at a looked-up index is read. Any further
                            ' cells matched for the same child row are ignored.
                            If AppHelpers.ListCounter3.Count(childCells) > AppHelpers.EnumLookup.GetInt(405824) Then
                                Dim childText As String = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellDataReader.ReadContent(AppHelpers.CellListReader.ItemAt(childCells, AppHelpers.EnumLookup.GetInt(405828)))))
                                ' CompareString against "" sets the flag only for non-empty text.
                                ' A child row whose cell is blank still passes through the parse
                                ' below.
                                If AppHelpers.StringComparer.CompareString(childText, "", AppHelpers.EnumLookup.GetInt(405832) <> 0) <> 0 Then
                                    rowHasValue = AppHelpers.EnumLookup.GetInt(405836) <> 0
                                End If
                                AppHelpers.DecimalSetter.SetValue(rowAmt, AppHelpers.NumberConverter.Format(childText))
                                ' A field of the child row is cleaned, parsed and compared with a
                                ' looked-up constant to choose the combiner. For amounts 100 and
                                ' 40, where only the first row matches the constant, the total is
                                ' ValueAdder.Combine(TotalAccumulator.Combine(0, 100), 40).
                                If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(ff.Row, AppHelpers.ManifestDataHolder.GetString2(219702))))) = AppHelpers.EnumLookup.GetConstant(405840) Then
                                    rowTotal = AppHelpers.TotalAccumulator.Combine(rowTotal, rowAmt)
                                Else
                                    rowTotal = AppHelpers.ValueAdder.Combine(rowTotal, rowAmt)
                                End If
                            End If
                        Next
                        ' _isDirty is assigned before the target write that follows the child
                        ' loop.
                        _isDirty = AppHelpers.EnumLookup.GetInt(405852) <> 0
                        ' The non-short-circuit And needs both flags. If every child cell was
                        ' empty, or totals are disabled, the target is blanked instead of showing
                        ' a computed zero.
                        If rowHasValue And allowTotal Then
                            AppHelpers.CellDataWriter.SetData(AppHelpers.CellListReader.ItemAt(totalCells, AppHelpers.EnumLookup.GetInt(405856)), rowTotal)
                        Else
                            AppHelpers.CellDataWriter.SetData(AppHelpers.CellListReader.ItemAt(totalCells, AppHelpers.EnumLookup.GetInt(405860)), "")
                        End If
                    End If
                Next
                ' Returning here skips the FullPath lookup, even when no label row produced any
                ' matched cells.
                Return
            End If
            ' This fallback runs only when no label rows were found. It selects rows from a second
            ' table, filtered by w.FullPath through FilterBuilder3 between two fixed strings.
            x = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ImportData), AppHelpers.ManifestDataHolder.GetString2(307736)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(359714), AppHelpers.SessionState.ToStr(w.FullPath), AppHelpers.ManifestDataHolder.GetString2(12688)))
            ' If this lookup is also empty, control reaches the end of the method without any
            ' total write.
            If x.Length > AppHelpers.EnumLookup.GetInt(405868) Then
                Dim detailRows As DataRow() = x
                ' The loop follows the same pattern as the label loop. detailRows keeps the first
                ' result while x is reassigned inside the loop.
                For detailIdx As Integer = AppHelpers.EnumLookup.GetInt(405872) To detailRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(405940)
                    ' Each FullPath row gets a DetailContext linked to g through LinkScope, and
                    ' lv.Matches filters the cells of this row's range.
                    lv = New DetailContext(lv)
                    lv.LinkScope = g
                    lv.Row = detailRows(detailIdx)
                    ' The range again runs along the edited cell's row, from a looked-up column to
                    ' the _activeCell column.
                    Dim detailStart As unvell.ReoGrid.Cell = AppHelpers.IndexedCellReader.GetCell(AppHelpers.SheetAccessor2.GetCells(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.RowIndexer2.GetRow(lv.LinkScope.Cell), AppHelpers.EnumLookup.GetInt(405876))
                    Dim detailEnd As unvell.ReoGrid.Cell = AppHelpers.IndexedCellReader.GetCell(AppHelpers.SheetAccessor2.GetCells(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.RowIndexer2.GetRow(lv.LinkScope.Cell), AppHelpers.CellColumnIndexReader.GetColumn(_activeCell))
                    Dim detailRange As ReferenceRange = AppHelpers.SpanRangeResolver.GetRange(AppHelpers.SheetRangesReader.GetRanges(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.CellAddressor.GetAddress(detailStart), AppHelpers.CellAddressor.GetAddress(detailEnd))
                    Dim detailCandidates As IEnumerable(Of unvell.ReoGrid.Cell) = Enumerable.Where(CType(AppHelpers.CellCollector.GetCells(detailRange), IEnumerable(Of unvell.ReoGrid.Cell)), New Func(Of unvell.ReoGrid.Cell, Boolean)(AddressOf lv.Matches))
                    Dim detailSelector As Func(Of unvell.ReoGrid.Cell, unvell.ReoGrid.Cell)
                    ' This uses its own cached delegate slot, filled once with the same
                    ' pass-through method as the other slots.
                    If CellSelectorCache.CellTransform32 IsNot Nothing Then
                        detailSelector = CellSelectorCache.CellTransform32
                    Else
                        detailSelector = New Func(Of unvell.ReoGrid.Cell, unvell.ReoGrid.Cell)(AddressOf DirectCast(CellSelectorCache.Instance, CellSelectorCache).PassThroughCell)
                        CellSelectorCache.CellTransform32 = detailSelector
                    End If
                    Dim detailTotalCells As List(Of unvell.ReoGrid.Cell) = Enumerable.ToList(Enumerable.Select(detailCandidates, detailSelector))
                    ' Only when this row's filter matches enough cells is the linked lookup run
                    ' and the target touched.
                    If AppHelpers.ListCounter3.Count(detailTotalCells) > AppHelpers.EnumLookup.GetInt(405880) Then
                        ' Linked rows are selected from the same second table, keyed on a field of
                        ' the current detail row.
                        x = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ImportData), AppHelpers.ManifestDataHolder.GetString2(307736)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12669), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(lv.Row, AppHelpers.ManifestDataHolder.GetString2(157765)))), AppHelpers.ManifestDataHolder.GetString2(12688)))
                        _isDirty = AppHelpers.EnumLookup.GetInt(405884) <> 0
                        ' The target is cleared before summing, for the same reason as in the
                        ' label path.
                        AppHelpers.CellDataWriter.SetData(AppHelpers.CellListReader.ItemAt(detailTotalCells, AppHelpers.EnumLookup.GetInt(405888)), "")
                        Dim detailTotal As Decimal = 0D
                        Dim detailHasValue As Boolean = AppHelpers.EnumLookup.GetInt(405892) <> 0
                        Dim linkedRows As DataRow() = x
                        ' Each linked row is handled like a child row: first matched cell read,
                        ' flag set on non-empty text, and the combiner chosen by the row field.
                        For linkedIdx As Integer = AppHelpers.EnumLookup.GetInt(405896) To linkedRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(405924)
                            ' DetailRowContext links back to the current DetailContext through
                            ' BackScope, so its Matches can see both the linked row and the detail
                            ' row.
                            yr = New DetailRowContext(yr)
                            yr.BackScope = lv
                            yr.Row = linkedRows(linkedIdx)
                            Dim linkedCandidates As IEnumerable(Of unvell.ReoGrid.Cell) = Enumerable.Where(CType(AppHelpers.CellCollector.GetCells(detailRange), IEnumerable(Of unvell.ReoGrid.Cell)), New Func(Of unvell.ReoGrid.Cell, Boolean)(AddressOf yr.Matches))
                            Dim linkedSelector As Func(Of unvell.ReoGrid.Cell, unvell.ReoGrid.Cell)
                            If CellSelectorCache.CellTransform33 IsNot Nothing Then
                                linkedSelector = CellSelectorCache.CellTransform33
                            Else
                                linkedSelector = New Func(Of unvell.ReoGrid.Cell, unvell.ReoGrid.Cell)(AddressOf DirectCast(CellSelectorCache.Instance, CellSelectorCache).PassThroughCell)
                                CellSelectorCache.CellTransform33 = linkedSelector
                            End If
                            Dim linkedCells As List(Of unvell.ReoGrid.Cell) = Enumerable.ToList(Enumerable.Select(linkedCandidates, linkedSelector))
                            If AppHelpers.ListCounter3.Count(linkedCells) > AppHelpers.EnumLookup.GetInt(405900) Then
                                Dim linkedText As String = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellDataReader.ReadContent(AppHelpers.CellListReader.ItemAt(linkedCells, AppHelpers.EnumLookup.GetInt(405904)))))
                                If AppHelpers.StringComparer.CompareString(linkedText, "", AppHelpers.EnumLookup.GetInt(405908) <> 0) <> 0 Then
                                    detailHasValue = AppHelpers.EnumLookup.GetInt(405912) <> 0
                                End If
                                AppHelpers.DecimalSetter.SetValue(detailAmt, AppHelpers.NumberConverter.Format(linkedText))
                                ' The combiner choice uses the same field name and the same
                                ' comparison pattern as the label path, so both paths combine
                                ' values alike.
                                If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(yr.Row, AppHelpers.ManifestDataHolder.GetString2(219702))))) = AppHelpers.EnumLookup.GetConstant(405916) Then
                                    detailTotal = AppHelpers.TotalAccumulator.Combine(detailTotal, detailAmt)
                                Else
                                    detailTotal = AppHelpers.ValueAdder.Combine(detailTotal, detailAmt)
                                End If
                            End If
                        Next
                        _isDirty = AppHelpers.EnumLookup.GetInt(405928) <> 0
                        ' The detail target gets the total only when some linked cell had text and
                        ' totals are allowed. Otherwise it gets "".
                        If detailHasValue And allowTotal Then
                            AppHelpers.CellDataWriter.SetData(AppHelpers.CellListReader.ItemAt(detailTotalCells, AppHelpers.EnumLookup.GetInt(405932)), detailTotal)
                        Else
                            AppHelpers.CellDataWriter.SetData(AppHelpers.CellListReader.ItemAt(detailTotalCells, AppHelpers.EnumLookup.GetInt(405936)), "")
                        End If
                    End If
                Next
                ' The Return closes the _viewMode branch. The group code below never runs in this
                ' view mode.
                Return
            End If
        Else
            ' byt is the group scope. Its Rows property holds the current row set and is replaced
            ' several times below, and the nested contexts reach it through HoldScope, ItemOwner
            ' and SetOwner.
            byt = New GroupContext(byt)
            byt.ArrayOwner = g
            ' The Tag node is read twice late-bound to check its ChildNodes count, in the same way
            ' as the shortcut above.
            Dim tagCheck As Object = AppHelpers.CellDataAccessor.GetTag(byt.ArrayOwner.Cell)
            Dim argsCheck As Object() = New Object(AppHelpers.EnumLookup.GetInt(405944) - 1) {}
            argsCheck(AppHelpers.EnumLookup.GetInt(405948)) = AppHelpers.EnumLookup.GetInt(405952)
            Dim innerCheck As Object = AppHelpers.LateIndexReader.InvokeGet(tagCheck, argsCheck, Nothing)
            Dim argsCheckNode As Object() = New Object(AppHelpers.EnumLookup.GetInt(405956) - 1) {}
            argsCheckNode(AppHelpers.EnumLookup.GetInt(405960)) = AppHelpers.EnumLookup.GetInt(405964)
            ' A node with more child nodes than the threshold is totalled only by SumChildValues,
            ' followed by a return, and no table lookups run for it.
            If AppHelpers.NodeCollectionCounter.Count(CType(AppHelpers.LateIndexReader.InvokeGet(innerCheck, argsCheckNode, Nothing), ElementNode).ChildNodes) > AppHelpers.EnumLookup.GetInt(405968) Then
                _isDirty = AppHelpers.EnumLookup.GetInt(405972) <> 0
                Dim tagParent As Object = AppHelpers.CellDataAccessor.GetTag(byt.ArrayOwner.Cell)
                Dim argsParent As Object() = New Object(AppHelpers.EnumLookup.GetInt(405976) - 1) {}
                argsParent(AppHelpers.EnumLookup.GetInt(405980)) = AppHelpers.EnumLookup.GetInt(405984)
                Dim innerParent As Object = AppHelpers.LateIndexReader.InvokeGet(tagParent, argsParent, Nothing)
                Dim argsParentNode As Object() = New Object(AppHelpers.EnumLookup.GetInt(405988) - 1) {}
                argsParentNode(AppHelpers.EnumLookup.GetInt(405992)) = AppHelpers.EnumLookup.GetInt(405996)
                ' The parent and child nodes are fetched through separate Tag reads. Their index
                ' values come from EnumLookup, in the same way as the shortcut.
                Dim parentNode As ElementNode = CType(AppHelpers.LateIndexReader.InvokeGet(innerParent, argsParentNode, Nothing), ElementNode)
                Dim tagChild As Object = AppHelpers.CellDataAccessor.GetTag(byt.ArrayOwner.Cell)
                Dim argsChild As Object() = New Object(AppHelpers.EnumLookup.GetInt(406000) - 1) {}
                argsChild(AppHelpers.EnumLookup.GetInt(406004)) = AppHelpers.EnumLookup.GetInt(406008)
                Dim innerChild As Object = AppHelpers.LateIndexReader.InvokeGet(tagChild, argsChild, Nothing)
                Dim argsChildNode As Object() = New Object(AppHelpers.EnumLookup.GetInt(406012) - 1) {}
                argsChildNode(AppHelpers.EnumLookup.GetInt(406016)) = AppHelpers.EnumLookup.GetInt(406020)
                SumChildValues(parentNode, CType(AppHelpers.LateIndexReader.InvokeGet(innerChild, argsChildNode, Nothing), ElementNode))
                _isDirty = AppHelpers.EnumLookup.GetInt(406024) <> 0
                Return
            End If
            ' groupScope is the same object as byt, so assigning groupScope.Rows at the end of
            ' this block also sets byt.Rows.
            Dim groupScope As GroupContext = byt
            Dim groupTable As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ImportData), AppHelpers.ManifestDataHolder.GetString2(28284))
            ' This filter has five pieces: the fixed strings, the Tag node's LabelName and
            ' OperatorId once. The Tag node takes the place of w.LabelName used by the row view.
            Dim groupParts As String() = New String(AppHelpers.EnumLookup.GetInt(406028) - 1) {}
            groupParts(AppHelpers.EnumLookup.GetInt(406032)) = AppHelpers.ManifestDataHolder.GetString2(491816)
            ' labelTarget and labelIndex are aliases, so the LabelName lands in groupParts at the
            ' looked-up slot.
            Dim labelTarget As String() = groupParts
            Dim labelIndex As Integer = AppHelpers.EnumLookup.GetInt(406036)
            Dim tagLabel As Object = AppHelpers.CellDataAccessor.GetTag(byt.ArrayOwner.Cell)
            Dim argsLabel As Object() = New Object(AppHelpers.EnumLookup.GetInt(406040) - 1) {}
            argsLabel(AppHelpers.EnumLookup.GetInt(406044)) = AppHelpers.EnumLookup.GetInt(406048)
            Dim innerLabel As Object = AppHelpers.LateIndexReader.InvokeGet(tagLabel, argsLabel, Nothing)
            Dim argsLabelNode As Object() = New Object(AppHelpers.EnumLookup.GetInt(406052) - 1) {}
            argsLabelNode(AppHelpers.EnumLookup.GetInt(406056)) = AppHelpers.EnumLookup.GetInt(406060)
            labelTarget(labelIndex) = AppHelpers.SessionState.ToStr(CType(AppHelpers.LateIndexReader.InvokeGet(innerLabel, argsLabelNode, Nothing), ElementNode).LabelName)
            groupParts(AppHelpers.EnumLookup.GetInt(406064)) = AppHelpers.ManifestDataHolder.GetString2(491839)
            groupParts(AppHelpers.EnumLookup.GetInt(406068)) = AppHelpers.SessionState.ToStr(OperatorId)
            groupParts(AppHelpers.EnumLookup.GetInt(406072)) = AppHelpers.ManifestDataHolder.GetString2(12688)
            groupScope.Rows = AppHelpers.RowSelector2.Select(groupTable, AppHelpers.ArrayJoiner.JoinValues(groupParts))
            ' When label rows exist, each gets its own range and total. The Else further down
            ' handles the case with no label rows by using FullPath instead.
            If byt.Rows.Length > AppHelpers.EnumLookup.GetInt(406076) Then
                ' hasGroupTotals starts from the low byte of a looked-up value. It is assigned
                ' again only inside a group row whose filter matched cells.
                Dim hasGroupTotals As Boolean = (AppHelpers.EnumLookup.GetInt(406080) And &HFF) <> 0
                Dim groupRows As DataRow() = byt.Rows
                For groupIdx As Integer = AppHelpers.EnumLookup.GetInt(406084) To groupRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(406188)
                    ' Each group row gets a GroupItemContext linked to byt through HoldScope,
                    ' which cmb.Matches uses to filter this row's range.
                    cmb = New GroupItemContext(cmb)
                    cmb.HoldScope = byt
                    cmb.Row = groupRows(groupIdx)
                    Dim groupStart As unvell.ReoGrid.Cell
                    Dim groupEnd As unvell.ReoGrid.Cell
                    ' The orientation depends on the view mode. One mode scans down the edited
                    ' cell's column, from the _anchorCell row plus an offset to the _activeCell
                    ' row. The other scans along the edited cell's row, from the _anchorCell
                    ' column plus an offset to the _activeCell column.
                    If _viewMode = AppHelpers.EnumLookup.GetInt(406088) Then
                        groupStart = AppHelpers.IndexedCellReader.GetCell(AppHelpers.SheetAccessor2.GetCells(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.RowIndexer2.GetRow(_anchorCell) + AppHelpers.EnumLookup.GetInt(406092), AppHelpers.CellColumnIndexReader.GetColumn(cmb.HoldScope.ArrayOwner.Cell))
                        groupEnd = AppHelpers.IndexedCellReader.GetCell(AppHelpers.SheetAccessor2.GetCells(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.RowIndexer2.GetRow(_activeCell), AppHelpers.CellColumnIndexReader.GetColumn(cmb.HoldScope.ArrayOwner.Cell))
                    Else
                        groupStart = AppHelpers.IndexedCellReader.GetCell(AppHelpers.SheetAccessor2.GetCells(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.RowIndexer2.GetRow(cmb.HoldScope.ArrayOwner.Cell), AppHelpers.CellColumnIndexReader.GetColumn(_anchorCell) + AppHelpers.EnumLookup.GetInt(406096))
                        groupEnd = AppHelpers.IndexedCellReader.GetCell(AppHelpers.SheetAccessor2.GetCells(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.RowIndexer2.GetRow(cmb.HoldScope.ArrayOwner.Cell), AppHelpers.CellColumnIndexReader.GetColumn(_activeCell))
                    End If
                    Dim groupRange As ReferenceRange = AppHelpers.SpanRangeResolver.GetRange(AppHelpers.SheetRangesReader.GetRanges(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.CellAddressor.GetAddress(groupStart), AppHelpers.CellAddressor.GetAddress(groupEnd))
                    Dim groupCandidates As IEnumerable(Of unvell.ReoGrid.Cell) = Enumerable.Where(CType(AppHelpers.CellCollector.GetCells(groupRange), IEnumerable(Of unvell.ReoGrid.Cell)), New Func(Of unvell.ReoGrid.Cell, Boolean)(AddressOf cmb.Matches))
                    Dim groupSelector As Func(Of unvell.ReoGrid.Cell, unvell.ReoGrid.Cell)
                    If CellSelectorCache.CellTransform34 IsNot Nothing Then
                        groupSelector = CellSelectorCache.CellTransform34
                    Else
                        groupSelector = New Func(Of unvell.ReoGrid.Cell, unvell.ReoGrid.Cell)(AddressOf DirectCast(CellSelectorCache.Instance, CellSelectorCache).PassThroughCell)
                        CellSelectorCache.CellTransform34 = groupSelector
                    End If
                    ' The filtered cells are materialized once, so the count check and the target
                    ' index use the same list.
                    Dim groupTotalCells As List(Of unvell.ReoGrid.Cell) = Enumerable.ToList(Enumerable.Select(groupCandidates, groupSelector))
                    If AppHelpers.ListCounter3.Count(groupTotalCells) > AppHelpers.EnumLookup.GetInt(406100) Then
                        ' This reassignment decides whether the FullPath section after the loop
                        ' runs. It happens only when some group row found cells, so if no row
                        ' matches, the starting value stands.
                        hasGroupTotals = (AppHelpers.EnumLookup.GetInt(406104) And &HFF) <> 0
                        Dim memberTable As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ImportData), AppHelpers.ManifestDataHolder.GetString2(28284))
                        Dim memberParts As String() = New String(AppHelpers.EnumLookup.GetInt(406108) - 1) {}
                        memberParts(AppHelpers.EnumLookup.GetInt(406112)) = AppHelpers.ManifestDataHolder.GetString2(360050)
                        ' Member rows are keyed on the same field of the group row that the row
                        ' view uses for child rows, plus OperatorId.
                        memberParts(AppHelpers.EnumLookup.GetInt(406116)) = AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(cmb.Row, AppHelpers.ManifestDataHolder.GetString2(128399))))
                        memberParts(AppHelpers.EnumLookup.GetInt(406120)) = AppHelpers.ManifestDataHolder.GetString2(491839)
                        memberParts(AppHelpers.EnumLookup.GetInt(406124)) = AppHelpers.SessionState.ToStr(OperatorId)
                        memberParts(AppHelpers.EnumLookup.GetInt(406128)) = AppHelpers.ManifestDataHolder.GetString2(12688)
                        Dim memberRowsFound As DataRow() = AppHelpers.RowSelector2.Select(memberTable, AppHelpers.ArrayJoiner.JoinValues(memberParts))
                        _isDirty = AppHelpers.EnumLookup.GetInt(406132) <> 0
                        ' The target is cleared before its members are summed, so a target inside
                        ' the range is read as empty by the member filters.
                        AppHelpers.CellDataWriter.SetData(AppHelpers.CellListReader.ItemAt(groupTotalCells, AppHelpers.EnumLookup.GetInt(406136)), "")
                        Dim groupTotal As Decimal = 0D
                        Dim groupHasValue As Boolean = AppHelpers.EnumLookup.GetInt(406140) <> 0
                        Dim memberRows As DataRow() = memberRowsFound
                        ' Member rows are summed exactly like child rows: one cell each, the flag
                        ' set on non-empty text, and the combiner chosen by the row field.
                        For memberIdx As Integer = AppHelpers.EnumLookup.GetInt(406144) To memberRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(406172)
                            ' GroupRowContext links to the current GroupItemContext through
                            ' RefScope, and dtp.Matches filters the same groupRange.
                            dtp = New GroupRowContext(dtp)
                            dtp.RefScope = cmb
                            dtp.Row = memberRows(memberIdx)
                            Dim memberCandidates As IEnumerable(Of unvell.ReoGrid.Cell) = Enumerable.Where(CType(AppHelpers.CellCollector.GetCells(groupRange), IEnumerable(Of unvell.ReoGrid.Cell)), New Func(Of unvell.ReoGrid.Cell, Boolean)(AddressOf dtp.Matches))
                            Dim memberSelector As Func(Of unvell.ReoGrid.Cell, unvell.ReoGrid.Cell)
                            If CellSelectorCache.CellTransform35 IsNot Nothing Then
                                memberSelector = CellSelectorCache.CellTransform35
                            Else
                                memberSelector = New Func(Of unvell.ReoGrid.Cell, unvell.ReoGrid.Cell)(AddressOf DirectCast(CellSelectorCache.Instance, CellSelectorCache).PassThroughCell)
                                CellSelectorCache.CellTransform35 = memberSelector
                            End If
                            Dim memberCells As List(Of unvell.ReoGrid.Cell) = Enumerable.ToList(Enumerable.Select(memberCandidates, memberSelector))
                            If AppHelpers.ListCounter3.Count(memberCells) > AppHelpers.EnumLookup.GetInt(406148) Then
                                Dim memberText As String = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellDataReader.ReadContent(AppHelpers.CellListReader.ItemAt(memberCells, AppHelpers.EnumLookup.GetInt(406152)))))
                                If AppHelpers.StringComparer.CompareString(memberText, "", AppHelpers.EnumLookup.GetInt(406156) <> 0) <> 0 Then
                                    groupHasValue = AppHelpers.EnumLookup.GetInt(406160) <> 0
                                End If
                                AppHelpers.DecimalSetter.SetValue(groupAmt, AppHelpers.NumberConverter.Format(memberText))
                                If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(dtp.Row, AppHelpers.ManifestDataHolder.GetString2(219702))))) = AppHelpers.EnumLookup.GetConstant(406164) Then
                                    groupTotal = AppHelpers.TotalAccumulator.Combine(groupTotal, groupAmt)
                                Else
                                    groupTotal = AppHelpers.ValueAdder.Combine(groupTotal, groupAmt)
                                End If
                            End If
                        Next
                        _isDirty = AppHelpers.EnumLookup.GetInt(406176) <> 0
                        ' If both flags hold, the group total is written to the target cell.
                        ' Otherwise the target is blanked.
                        If groupHasValue And allowTotal Then
                            AppHelpers.CellDataWriter.SetData(AppHelpers.CellListReader.ItemAt(groupTotalCells, AppHelpers.EnumLookup.GetInt(406180)), groupTotal)
                        Else
                            AppHelpers.CellDataWriter.SetData(AppHelpers.CellListReader.ItemAt(groupTotalCells, AppHelpers.EnumLookup.GetInt(406184)), "")
                        End If
                    End If
                Next
                ' After all group rows, a second total is built from FullPath rows, but only when
                ' the hasGroupTotals flag ended True.
                If hasGroupTotals Then
                    Dim tagPath As Object = AppHelpers.CellDataAccessor.GetTag(byt.ArrayOwner.Cell)
                    Dim argsPath As Object() = New Object(AppHelpers.EnumLookup.GetInt(406192) - 1) {}
                    argsPath(AppHelpers.EnumLookup.GetInt(406196)) = AppHelpers.EnumLookup.GetInt(406200)
                    Dim innerPath As Object = AppHelpers.LateIndexReader.InvokeGet(tagPath, argsPath, Nothing)
                    Dim argsPathNode As Object() = New Object(AppHelpers.EnumLookup.GetInt(406204) - 1) {}
                    argsPathNode(AppHelpers.EnumLookup.GetInt(406208)) = AppHelpers.EnumLookup.GetInt(406212)
                    Dim fmt As String = AppHelpers.StringReplacer.Replace(CType(AppHelpers.LateIndexReader.InvokeGet(innerPath, argsPathNode, Nothing), ElementNode).FullPath, byt.ArrayOwner.Text, AppHelpers.ManifestDataHolder.GetString2(12799))
                    ' byt.Rows is replaced by the FullPath rows from the second table, and this
                    ' result set drives the checks that follow.
                    byt.Rows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ImportData), AppHelpers.ManifestDataHolder.GetString2(307736)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(359714), AppHelpers.SessionState.ToStr(fmt), AppHelpers.ManifestDataHolder.GetString2(12688)))
                    If byt.Rows.Length > AppHelpers.EnumLookup.GetInt(406216) Then
                        Dim pathStart As unvell.ReoGrid.Cell
                        Dim pathEnd As unvell.ReoGrid.Cell
                        ' The range follows the same two orientations as the group loop, anchored
                        ' on the edited cell's column or row.
                        If _viewMode = AppHelpers.EnumLookup.GetInt(406220) Then
                            pathStart = AppHelpers.IndexedCellReader.GetCell(AppHelpers.SheetAccessor2.GetCells(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.RowIndexer2.GetRow(_anchorCell) + AppHelpers.EnumLookup.GetInt(406224), AppHelpers.CellColumnIndexReader.GetColumn(byt.ArrayOwner.Cell))
                            pathEnd = AppHelpers.IndexedCellReader.GetCell(AppHelpers.SheetAccessor2.GetCells(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.RowIndexer2.GetRow(_activeCell), AppHelpers.CellColumnIndexReader.GetColumn(byt.ArrayOwner.Cell))
                        Else
                            pathStart = AppHelpers.IndexedCellReader.GetCell(AppHelpers.SheetAccessor2.GetCells(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.RowIndexer2.GetRow(byt.ArrayOwner.Cell), AppHelpers.CellColumnIndexReader.GetColumn(_anchorCell) + AppHelpers.EnumLookup.GetInt(406228))
                            pathEnd = AppHelpers.IndexedCellReader.GetCell(AppHelpers.SheetAccessor2.GetCells(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.RowIndexer2.GetRow(byt.ArrayOwner.Cell), AppHelpers.CellColumnIndexReader.GetColumn(_activeCell))
                        End If
                        Dim pathRange As ReferenceRange = AppHelpers.SpanRangeResolver.GetRange(AppHelpers.SheetRangesReader.GetRanges(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.CellAddressor.GetAddress(pathStart), AppHelpers.CellAddressor.GetAddress(pathEnd))
                        ' Cells are filtered by byt.MatchesFormatCell, so this match depends on
                        ' the group scope itself rather than on a per-row context.
                        Dim pathCandidates As IEnumerable(Of unvell.ReoGrid.Cell) = Enumerable.Where(CType(AppHelpers.CellCollector.GetCells(pathRange), IEnumerable(Of unvell.ReoGrid.Cell)), New Func(Of unvell.ReoGrid.Cell, Boolean)(AddressOf byt.MatchesFormatCell))
                        Dim pathSelector As Func(Of unvell.ReoGrid.Cell, unvell.ReoGrid.Cell)
                        If CellSelectorCache.CellTransform36 IsNot Nothing Then
                            pathSelector = CellSelectorCache.CellTransform36
                        Else
                            pathSelector = New Func(Of unvell.ReoGrid.Cell, unvell.ReoGrid.Cell)(AddressOf DirectCast(CellSelectorCache.Instance, CellSelectorCache).PassThroughCell)
                            CellSelectorCache.CellTransform36 = pathSelector
                        End If
                        Dim pathTotalCells As List(Of unvell.ReoGrid.Cell) = Enumerable.ToList(Enumerable.Select(pathCandidates, pathSelector))
                        If AppHelpers.ListCounter3.Count(pathTotalCells) > AppHelpers.EnumLookup.GetInt(406232) Then
                            ' byt.Rows is replaced again, this time by linked rows keyed on a
                            ' field of the first FullPath row. Only that first row feeds the key.
                            byt.Rows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ImportData), AppHelpers.ManifestDataHolder.GetString2(307736)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12669), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(byt.Rows(AppHelpers.EnumLookup.GetInt(406236)), AppHelpers.ManifestDataHolder.GetString2(157765)))), AppHelpers.ManifestDataHolder.GetString2(12688)))
                            If byt.Rows.Length > AppHelpers.EnumLookup.GetInt(406240) Then
                                _isDirty = AppHelpers.EnumLookup.GetInt(406244) <> 0
                                ' The single FullPath target is cleared before the item loop, so a
                                ' target that items also match contributes empty text.
                                AppHelpers.CellDataWriter.SetData(AppHelpers.CellListReader.ItemAt(pathTotalCells, AppHelpers.EnumLookup.GetInt(406248)), "")
                                Dim pathTotal As Decimal = 0D
                                Dim pathHasValue As Boolean = AppHelpers.EnumLookup.GetInt(406252) <> 0
                                Dim itemRows As DataRow() = byt.Rows
                                For itemIdx As Integer = AppHelpers.EnumLookup.GetInt(406256) To itemRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(406284)
                                    ' Each linked row gets a RowItemScope tied to byt through
                                    ' ItemOwner, and itemCtx.Matches filters pathRange.
                                    itemCtx = New RowItemScope(itemCtx)
                                    itemCtx.ItemOwner = byt
                                    itemCtx.Row = itemRows(itemIdx)
                                    Dim itemCandidates As IEnumerable(Of unvell.ReoGrid.Cell) = Enumerable.Where(CType(AppHelpers.CellCollector.GetCells(pathRange), IEnumerable(Of unvell.ReoGrid.Cell)), New Func(Of unvell.ReoGrid.Cell, Boolean)(AddressOf itemCtx.Matches))
                                    Dim itemSelector As Func(Of unvell.ReoGrid.Cell, unvell.ReoGrid.Cell)
                                    If CellSelectorCache.CellTransform37 IsNot Nothing Then
                                        itemSelector = CellSelectorCache.CellTransform37
                                    Else
                                        itemSelector = New Func(Of unvell.ReoGrid.Cell, unvell.ReoGrid.Cell)(AddressOf DirectCast(CellSelectorCache.Instance, CellSelectorCache).PassThroughCell)
                                        CellSelectorCache.CellTransform37 = itemSelector
                                    End If
                                    Dim itemCells As List(Of unvell.ReoGrid.Cell) = Enumerable.ToList(Enumerable.Select(itemCandidates, itemSelector))
                                    If AppHelpers.ListCounter3.Count(itemCells) > AppHelpers.EnumLookup.GetInt(406260) Then
                                        Dim itemText As String = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellDataReader.ReadContent(AppHelpers.CellListReader.ItemAt(itemCells, AppHelpers.EnumLookup.GetInt(406264)))))
                                        If AppHelpers.StringComparer.CompareString(itemText, "", AppHelpers.EnumLookup.GetInt(406268) <> 0) <> 0 Then
                                            pathHasValue = AppHelpers.EnumLookup.GetInt(406272) <> 0
                                        End If
                                        AppHelpers.DecimalSetter.SetValue(itemAmt, AppHelpers.NumberConverter.Format(itemText))
                                        ' The same row field and constant choose between
                                        ' TotalAccumulator and ValueAdder, keeping this total
                                        ' consistent with the other paths.
                                        If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(itemCtx.Row, AppHelpers.ManifestDataHolder.GetString2(219702))))) = AppHelpers.EnumLookup.GetConstant(406276) Then
                                            pathTotal = AppHelpers.TotalAccumulator.Combine(pathTotal, itemAmt)
                                        Else
                                            pathTotal = AppHelpers.ValueAdder.Combine(pathTotal, itemAmt)
                                        End If
                                    End If
                                Next
                                _isDirty = AppHelpers.EnumLookup.GetInt(406288) <> 0
                                ' The FullPath total is written only when some item cell had text
                                ' and totals are allowed.
                                If pathHasValue And allowTotal Then
                                    AppHelpers.CellDataWriter.SetData(AppHelpers.CellListReader.ItemAt(pathTotalCells, AppHelpers.EnumLookup.GetInt(406292)), pathTotal)
                                Else
                                    AppHelpers.CellDataWriter.SetData(AppHelpers.CellListReader.ItemAt(pathTotalCells, AppHelpers.EnumLookup.GetInt(406296)), "")
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                ' This runs when the label lookup found no rows. It reads the Tag node's FullPath
                ' and swaps selVal the same way as the path section above.
                Dim tagList As Object = AppHelpers.CellDataAccessor.GetTag(byt.ArrayOwner.Cell)
                Dim argsList As Object() = New Object(AppHelpers.EnumLookup.GetInt(406300) - 1) {}
                argsList(AppHelpers.EnumLookup.GetInt(406304)) = AppHelpers.EnumLookup.GetInt(406308)
                Dim innerList As Object = AppHelpers.LateIndexReader.InvokeGet(tagList, argsList, Nothing)
                Dim argsListNode As Object() = New Object(AppHelpers.EnumLookup.GetInt(406312) - 1) {}
                argsListNode(AppHelpers.EnumLookup.GetInt(406316)) = AppHelpers.EnumLookup.GetInt(406320)
                Dim lst As String = AppHelpers.StringReplacer.Replace(CType(AppHelpers.LateIndexReader.InvokeGet(innerList, argsListNode, Nothing), ElementNode).FullPath, byt.ArrayOwner.Text, AppHelpers.ManifestDataHolder.GetString2(12799))
                ' byt.Rows becomes the FullPath rows. This branch reuses the same table and filter
                ' shape as the path section.
                byt.Rows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ImportData), AppHelpers.ManifestDataHolder.GetString2(307736)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(359714), AppHelpers.SessionState.ToStr(lst), AppHelpers.ManifestDataHolder.GetString2(12688)))
                If byt.Rows.Length > AppHelpers.EnumLookup.GetInt(406324) Then
                    Dim listStart As unvell.ReoGrid.Cell
                    Dim listEnd As unvell.ReoGrid.Cell
                    ' The same orientation rule applies: a column span or a row span chosen by
                    ' _viewMode.
                    If _viewMode = AppHelpers.EnumLookup.GetInt(406328) Then
                        listStart = AppHelpers.IndexedCellReader.GetCell(AppHelpers.SheetAccessor2.GetCells(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.RowIndexer2.GetRow(_anchorCell) + AppHelpers.EnumLookup.GetInt(406332), AppHelpers.CellColumnIndexReader.GetColumn(byt.ArrayOwner.Cell))
                        listEnd = AppHelpers.IndexedCellReader.GetCell(AppHelpers.SheetAccessor2.GetCells(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.RowIndexer2.GetRow(_activeCell), AppHelpers.CellColumnIndexReader.GetColumn(byt.ArrayOwner.Cell))
                    Else
                        listStart = AppHelpers.IndexedCellReader.GetCell(AppHelpers.SheetAccessor2.GetCells(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.RowIndexer2.GetRow(byt.ArrayOwner.Cell), AppHelpers.CellColumnIndexReader.GetColumn(_anchorCell) + AppHelpers.EnumLookup.GetInt(406336))
                        listEnd = AppHelpers.IndexedCellReader.GetCell(AppHelpers.SheetAccessor2.GetCells(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.RowIndexer2.GetRow(byt.ArrayOwner.Cell), AppHelpers.CellColumnIndexReader.GetColumn(_activeCell))
                    End If
                    Dim listRange As ReferenceRange = AppHelpers.SpanRangeResolver.GetRange(AppHelpers.SheetRangesReader.GetRanges(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.CellAddressor.GetAddress(listStart), AppHelpers.CellAddressor.GetAddress(listEnd))
                    ' byt.MatchesListCell is the filter here, so this path and the path section
                    ' can select different cells from similar ranges.
                    Dim listCandidates As IEnumerable(Of unvell.ReoGrid.Cell) = Enumerable.Where(CType(AppHelpers.CellCollector.GetCells(listRange), IEnumerable(Of unvell.ReoGrid.Cell)), New Func(Of unvell.ReoGrid.Cell, Boolean)(AddressOf byt.MatchesListCell))
                    Dim listSelector As Func(Of unvell.ReoGrid.Cell, unvell.ReoGrid.Cell)
                    If CellSelectorCache.CellTransform38 IsNot Nothing Then
                        listSelector = CellSelectorCache.CellTransform38
                    Else
                        listSelector = New Func(Of unvell.ReoGrid.Cell, unvell.ReoGrid.Cell)(AddressOf DirectCast(CellSelectorCache.Instance, CellSelectorCache).PassThroughCell)
                        CellSelectorCache.CellTransform38 = listSelector
                    End If
                    Dim listTotalCells As List(Of unvell.ReoGrid.Cell) = Enumerable.ToList(Enumerable.Select(listCandidates, listSelector))
                    If AppHelpers.ListCounter3.Count(listTotalCells) > AppHelpers.EnumLookup.GetInt(406340) Then
                        ' As in the path section, the linked rows are keyed on a field of the
                        ' first FullPath row only.
                        byt.Rows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ImportData), AppHelpers.ManifestDataHolder.GetString2(307736)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12669), AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(byt.Rows(AppHelpers.EnumLookup.GetInt(406344)), AppHelpers.ManifestDataHolder.GetString2(157765)))), AppHelpers.ManifestDataHolder.GetString2(12688)))
                        If byt.Rows.Length > AppHelpers.EnumLookup.GetInt(406348) Then
                            _isDirty = AppHelpers.EnumLookup.GetInt(406352) <> 0
                            ' The list target is cleared before the set rows are summed.
                            AppHelpers.CellDataWriter.SetData(AppHelpers.CellListReader.ItemAt(listTotalCells, AppHelpers.EnumLookup.GetInt(406356)), "")
                            Dim listTotal As Decimal = 0D
                            Dim listHasValue As Boolean = AppHelpers.EnumLookup.GetInt(406360) <> 0
                            Dim setRows As DataRow() = byt.Rows
                            For setIdx As Integer = AppHelpers.EnumLookup.GetInt(406364) To setRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(406392)
                                ' Each set row gets a RowSetScope tied to byt through SetOwner,
                                ' and setCtx.Matches filters listRange.
                                setCtx = New RowSetScope(setCtx)
                                setCtx.SetOwner = byt
                                setCtx.Row = setRows(setIdx)
                                Dim setCandidates As IEnumerable(Of unvell.ReoGrid.Cell) = Enumerable.Where(CType(AppHelpers.CellCollector.GetCells(listRange), IEnumerable(Of unvell.ReoGrid.Cell)), New Func(Of unvell.ReoGrid.Cell, Boolean)(AddressOf setCtx.Matches))
                                Dim setSelector As Func(Of unvell.ReoGrid.Cell, unvell.ReoGrid.Cell)
                                If CellSelectorCache.CellTransform39 IsNot Nothing Then
                                    setSelector = CellSelectorCache.CellTransform39
                                Else
                                    setSelector = New Func(Of unvell.ReoGrid.Cell, unvell.ReoGrid.Cell)(AddressOf DirectCast(CellSelectorCache.Instance, CellSelectorCache).PassThroughCell)
                                    CellSelectorCache.CellTransform39 = setSelector
                                End If
                                Dim setCells As List(Of unvell.ReoGrid.Cell) = Enumerable.ToList(Enumerable.Select(setCandidates, setSelector))
                                If AppHelpers.ListCounter3.Count(setCells) > AppHelpers.EnumLookup.GetInt(406368) Then
                                    Dim setText As String = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellDataReader.ReadContent(AppHelpers.CellListReader.ItemAt(setCells, AppHelpers.EnumLookup.GetInt(406372)))))
                                    If AppHelpers.StringComparer.CompareString(setText, "", AppHelpers.EnumLookup.GetInt(406376) <> 0) <> 0 Then
                                        listHasValue = AppHelpers.EnumLookup.GetInt(406380) <> 0
                                    End If
                                    AppHelpers.DecimalSetter.SetValue(setAmt, AppHelpers.NumberConverter.Format(setText))
                                    ' The combiner choice matches the other paths: the row field
                                    ' parsed and compared with a looked-up constant.
                                    If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(setCtx.Row, AppHelpers.ManifestDataHolder.GetString2(219702))))) = AppHelpers.EnumLookup.GetConstant(406384) Then
                                        listTotal = AppHelpers.TotalAccumulator.Combine(listTotal, setAmt)
                                    Else
                                        listTotal = AppHelpers.ValueAdder.Combine(listTotal, setAmt)
                                    End If
                                End If
                            Next
                            _isDirty = AppHelpers.EnumLookup.GetInt(406396) <> 0
                            ' If both flags hold, the list target receives listTotal. Otherwise it
                            ' is blanked.
                            If listHasValue And allowTotal Then
                                AppHelpers.CellDataWriter.SetData(AppHelpers.CellListReader.ItemAt(listTotalCells, AppHelpers.EnumLookup.GetInt(406400)), listTotal)
                            Else
                                AppHelpers.CellDataWriter.SetData(AppHelpers.CellListReader.ItemAt(listTotalCells, AppHelpers.EnumLookup.GetInt(406404)), "")
                            End If
                        End If
                    End If
                End If
            End If
            ' Every group-branch run that did not return early ends here. Whether or not any
            ' totals were written, the Tag's parent and child nodes are passed to SumChildValues.
            _isDirty = AppHelpers.EnumLookup.GetInt(406408) <> 0
            Dim tagRollParent As Object = AppHelpers.CellDataAccessor.GetTag(byt.ArrayOwner.Cell)
            Dim argsRollParent As Object() = New Object(AppHelpers.EnumLookup.GetInt(406412) - 1) {}
            argsRollParent(AppHelpers.EnumLookup.GetInt(406416)) = AppHelpers.EnumLookup.GetInt(406420)
            Dim innerRollParent As Object = AppHelpers.LateIndexReader.InvokeGet(tagRollParent, argsRollParent, Nothing)
            Dim argsRollParentNode As Object() = New Object(AppHelpers.EnumLookup.GetInt(406424) - 1) {}
            argsRollParentNode(AppHelpers.EnumLookup.GetInt(406428)) = AppHelpers.EnumLookup.GetInt(406432)
            ' The parent node is fetched through the same double late-bound index as the other
            ' node reads, using its own looked-up index values.
            Dim rollParent As ElementNode = CType(AppHelpers.LateIndexReader.InvokeGet(innerRollParent, argsRollParentNode, Nothing), ElementNode)
            Dim tagRollChild As Object = AppHelpers.CellDataAccessor.GetTag(byt.ArrayOwner.Cell)
            Dim argsRollChild As Object() = New Object(AppHelpers.EnumLookup.GetInt(406436) - 1) {}
            argsRollChild(AppHelpers.EnumLookup.GetInt(406440)) = AppHelpers.EnumLookup.GetInt(406444)
            Dim innerRollChild As Object = AppHelpers.LateIndexReader.InvokeGet(tagRollChild, argsRollChild, Nothing)
            Dim argsRollChildNode As Object() = New Object(AppHelpers.EnumLookup.GetInt(406448) - 1) {}
            argsRollChildNode(AppHelpers.EnumLookup.GetInt(406452)) = AppHelpers.EnumLookup.GetInt(406456)
            ' SumChildValues runs after the table-driven totals, so any cells it reads already
            ' hold the totals written above.
            SumChildValues(rollParent, CType(AppHelpers.LateIndexReader.InvokeGet(innerRollChild, argsRollChildNode, Nothing), ElementNode))
            ' _isDirty is given its final value for the group branch after the roll-up.
            _isDirty = AppHelpers.EnumLookup.GetInt(406460) <> 0
        End If
    End Sub
End Class
