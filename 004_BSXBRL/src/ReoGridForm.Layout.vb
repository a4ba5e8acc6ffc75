' Resizes the worksheet's headers and sets row header visibility or height over the block spanned
' by _anchorCell and _activeCell, and fills a cell style with _highlightColor2. ApplyLayout and
' ApplyCompactLayout both branch on _viewMode. For each column index up to the active cell's
' column, they build a text address, collect the cells it covers, test them with a predicate, and
' resize the header at that index when the test fails. ApplyLayout's later branches add a
' row-by-row pass that adjusts row headers. A local state value links an initial text check on
' btn_Shw to a possible second ToggleShowButton call. The worksheet is read again from
' ReoGridControl1 at every step.
Imports App
Imports unvell.ReoGrid
Imports unvell.ReoGrid.Graphics

Partial Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Sets _highlightColor2 as the background of the style of a cell in range e, then redraws
    ''' ReoGridControl1. The Return inside the loop ends the method after the first cell yielded by
    ''' CellCollector, so later cells are not visited. An empty range changes nothing and skips the
    ''' refresh.
    ''' </summary>
    Private Sub ApplyRangeFill(e As ReferenceRange)
        ' Any exception thrown while collecting, styling or refreshing is caught and discarded, so
        ' callers get no signal when the fill did not happen.
        Try
            For Each cell As Cell In CellCollector.GetCells(e)
                StyleBackColorSetter.SetBackColor(CellStyleReader.GetStyle(cell), _highlightColor2)
                GridRefresher.Refresh(ReoGridControl1)
                Return
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adjusts header sizes and row headers over the anchor-to-active block according to _viewMode.
    ''' All three branches share one shape: for each index, build an address string, collect the
    ''' cells it covers, and filter them with a mode-specific predicate. The header is changed only
    ''' when the filter leaves nothing. The branches differ in the predicates used and in whether a
    ''' row pass follows the column pass.
    ''' </summary>
    Private Sub ApplyLayout()
        ' state runs through the whole method. It starts from a ManifestKeyHolder value and may
        ' change after the btn_Shw text check. It may also change inside the loops when a
        ' zero-size header is met. Its final value is compared after the loops.
        Dim state As Integer = ManifestKeyHolder.GetInt(415384)
        ' Compares the button's current text with a ManifestDataHolder string, taking the
        ' comparison option from a ManifestKeyHolder flag. On a match, ToggleShowButton runs with
        ' Nothing for both arguments before any sizing, so the loops below see the grid as it is
        ' after that call.
        If App.StringComparer.CompareString(ButtonHelper.GetText(btn_Shw), ManifestDataHolder.GetString2(27176), ManifestKeyHolder.GetInt(415388) <> 0) = 0 Then
            state = ManifestKeyHolder.GetInt(415392)
            ToggleShowButton(Nothing, Nothing)
        End If
        If _viewMode = ManifestKeyHolder.GetInt(415396) Then
            Dim lastColumn As Integer = CellColumnIndexReader.GetColumn(_activeCell)
            ' The loop limit, the active cell's column, is evaluated once when the loop starts.
            ' Start and step are ManifestKeyHolder values.
            For col As Integer = ManifestKeyHolder.GetInt(415400) To lastColumn Step ManifestKeyHolder.GetInt(415452)
                ' ToColumnName turns col plus an offset into a column name. The same name is used
                ' at both ends of the address, so the range covers a single column.
                Dim columnName As String = ToColumnName(col + ManifestKeyHolder.GetInt(415404))
                ' The range collection is fetched inside the loop, from whichever worksheet
                ' ReoGridControl1 reports as current at that moment.
                Dim ranges As Worksheet.ReoGridRangeCollection = SheetRangesReader.GetRanges(GridAccessor.GetCurrentWorksheet(ReoGridControl1))
                ' parts collects the column name twice, two row texts and a ManifestDataHolder
                ' string. ArrayJoiner joins them into the address that AddressRangeResolver looks
                ' up. The row texts are the rows of _anchorCell and _activeCell, each shifted by
                ' its own ManifestKeyHolder offset.
                Dim parts As String() = New String(ManifestKeyHolder.GetInt(415408) - 1) {}
                parts(ManifestKeyHolder.GetInt(415412)) = columnName
                parts(ManifestKeyHolder.GetInt(415416)) = IndexBoxer.ToText(RowIndexer2.GetRow(_anchorCell) + ManifestKeyHolder.GetInt(415420))
                parts(ManifestKeyHolder.GetInt(415424)) = ManifestDataHolder.GetString2(80676)
                parts(ManifestKeyHolder.GetInt(415428)) = columnName
                parts(ManifestKeyHolder.GetInt(415432)) = IndexBoxer.ToText(RowIndexer2.GetRow(_activeCell) + ManifestKeyHolder.GetInt(415436))
                ' HasFlagOrLargeValue decides which cells count. The query is lazy and is run
                ' once, by ToList in the test below.
                Dim matches As IEnumerable(Of Cell) = From cell In CellCollector.GetCells(AddressRangeResolver.GetRange(ranges, ArrayJoiner.JoinValues(parts)))
                                                      Where HasFlagOrLargeValue(cell)
                                                      Select cell
                ' Only when no cell of the column range passes the test is the header at index col
                ' touched. Columns holding a matching cell keep their size.
                If ListCounter3.Count(matches.ToList()) = 0 Then
                    ' A header whose size is 0 is given _rowHeight. If state holds the
                    ' ManifestKeyHolder trigger value at that point, it moves on to the next
                    ' value.
                    If HeaderSizeReader.GetSize(RowAccessor.GetItem(RowHeaderProvider.GetHeaders(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), col)) = 0 Then
                        If state = ManifestKeyHolder.GetInt(415440) Then
                            state = ManifestKeyHolder.GetInt(415444)
                        End If
                        ' CUShort throws OverflowException when _rowHeight falls outside 0 to
                        ' 65535, and nothing in this method catches it.
                        RowSizer.SetSize(RowAccessor.GetItem(RowHeaderProvider.GetHeaders(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), col), CUShort(_rowHeight))
                    Else
                        ' A header that already has a nonzero size is set to a fixed
                        ' ManifestKeyHolder size rather than _rowHeight.
                        RowSizer.SetSize(RowAccessor.GetItem(RowHeaderProvider.GetHeaders(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), col), CUShort(ManifestKeyHolder.GetInt(415448)))
                    End If
                End If
            Next
        ElseIf _viewMode = ManifestKeyHolder.GetInt(415456) Then
            ' Second mode runs the same column pass with HasNonEmptyValueC2 as the test, then a
            ' row pass over the same block.
            Dim lastColumn As Integer = CellColumnIndexReader.GetColumn(_activeCell)
            For col As Integer = ManifestKeyHolder.GetInt(415460) To lastColumn Step ManifestKeyHolder.GetInt(415512)
                Dim columnName As String = ToColumnName(col + ManifestKeyHolder.GetInt(415464))
                Dim ranges As Worksheet.ReoGridRangeCollection = SheetRangesReader.GetRanges(GridAccessor.GetCurrentWorksheet(ReoGridControl1))
                Dim parts As String() = New String(ManifestKeyHolder.GetInt(415468) - 1) {}
                parts(ManifestKeyHolder.GetInt(415472)) = columnName
                parts(ManifestKeyHolder.GetInt(415476)) = IndexBoxer.ToText(RowIndexer2.GetRow(_anchorCell) + ManifestKeyHolder.GetInt(415480))
                parts(ManifestKeyHolder.GetInt(415484)) = ManifestDataHolder.GetString2(80676)
                parts(ManifestKeyHolder.GetInt(415488)) = columnName
                parts(ManifestKeyHolder.GetInt(415492)) = IndexBoxer.ToText(RowIndexer2.GetRow(_activeCell) + ManifestKeyHolder.GetInt(415496))
                Dim cells As Worksheet.CellCollection = CellCollector.GetCells(AddressRangeResolver.GetRange(ranges, ArrayJoiner.JoinValues(parts)))
                Dim matches As IEnumerable(Of Cell) = From cell In cells
                                                      Where CellSelectorCache.Instance.HasNonEmptyValueC2(cell)
                                                      Select cell
                If ListCounter3.Count(matches.ToList()) = 0 Then
                    If HeaderSizeReader.GetSize(RowAccessor.GetItem(RowHeaderProvider.GetHeaders(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), col)) = 0 Then
                        If state = ManifestKeyHolder.GetInt(415500) Then
                            state = ManifestKeyHolder.GetInt(415504)
                        End If
                        RowSizer.SetSize(RowAccessor.GetItem(RowHeaderProvider.GetHeaders(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), col), CUShort(_rowHeight))
                    Else
                        RowSizer.SetSize(RowAccessor.GetItem(RowHeaderProvider.GetHeaders(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), col), CUShort(ManifestKeyHolder.GetInt(415508)))
                    End If
                End If
            Next
            ' The row pass addresses each row from a fixed ManifestDataHolder column string to
            ' lastColumnName, which is the active cell's column shifted by an offset. firstRow is
            ' the anchor row plus an offset, while lastRow is the active row with no offset.
            Dim lastColumnName As String = ToColumnName(CellColumnIndexReader.GetColumn(_activeCell) + ManifestKeyHolder.GetInt(415516))
            Dim firstRow As Integer = RowIndexer2.GetRow(_anchorCell) + ManifestKeyHolder.GetInt(415520)
            Dim lastRow As Integer = RowIndexer2.GetRow(_activeCell)
            ' Each row gets a one-row range, with the same row text at both ends.
            ' HasNonEmptyValueOrFlag is the test here.
            For row As Integer = firstRow To lastRow Step ManifestKeyHolder.GetInt(415576)
                Dim ranges As Worksheet.ReoGridRangeCollection = SheetRangesReader.GetRanges(GridAccessor.GetCurrentWorksheet(ReoGridControl1))
                Dim parts As String() = New String(ManifestKeyHolder.GetInt(415524) - 1) {}
                parts(ManifestKeyHolder.GetInt(415528)) = ManifestDataHolder.GetString2(43489)
                parts(ManifestKeyHolder.GetInt(415532)) = IndexBoxer.ToText(row)
                parts(ManifestKeyHolder.GetInt(415536)) = ManifestDataHolder.GetString2(80676)
                parts(ManifestKeyHolder.GetInt(415540)) = lastColumnName
                parts(ManifestKeyHolder.GetInt(415544)) = IndexBoxer.ToText(row)
                Dim cells As Worksheet.CellCollection = CellCollector.GetCells(AddressRangeResolver.GetRange(ranges, ArrayJoiner.JoinValues(parts)))
                Dim matches As IEnumerable(Of Cell) = From cell In cells
                                                      Where CellSelectorCache.Instance.HasNonEmptyValueOrFlag(cell)
                                                      Select cell
                If ListCounter3.Count(matches.ToList()) = 0 Then
                    ' Row headers are looked up at row minus a ManifestKeyHolder offset, so the
                    ' row number written into the address and the header index can differ by that
                    ' amount. Each of the three lookups below reads its own offset.
                    If RowHeaderHeightReader.GetSize(HeaderItemReader.GetItem(SheetRowHeadersReader.GetHeaders(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), row - ManifestKeyHolder.GetInt(415548))) = 0 Then
                        If state = ManifestKeyHolder.GetInt(415552) Then
                            state = ManifestKeyHolder.GetInt(415556)
                        End If
                        ' When that header's size is 0, its visibility is set from a
                        ' ManifestKeyHolder flag, and state may advance as in the column pass.
                        RowVisibilitySetter.SetVisible(HeaderItemReader.GetItem(SheetRowHeadersReader.GetHeaders(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), row - ManifestKeyHolder.GetInt(415560)), ManifestKeyHolder.GetInt(415564) <> 0)
                    Else
                        ' A row header with nonzero size gets a fixed ManifestKeyHolder height
                        ' instead.
                        RowHeaderHeightSetter.SetSize(HeaderItemReader.GetItem(SheetRowHeadersReader.GetHeaders(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), row - ManifestKeyHolder.GetInt(415568)), CUShort(ManifestKeyHolder.GetInt(415572)))
                    End If
                End If
            Next
        Else
            ' Any other _viewMode runs the same two passes, with HasNonEmptyValueOrFlagAlt for
            ' columns and HasNonEmptyValueF2 for rows.
            Dim lastColumn As Integer = CellColumnIndexReader.GetColumn(_activeCell)
            For col As Integer = ManifestKeyHolder.GetInt(415580) To lastColumn Step ManifestKeyHolder.GetInt(415632)
                Dim columnName As String = ToColumnName(col + ManifestKeyHolder.GetInt(415584))
                Dim ranges As Worksheet.ReoGridRangeCollection = SheetRangesReader.GetRanges(GridAccessor.GetCurrentWorksheet(ReoGridControl1))
                Dim parts As String() = New String(ManifestKeyHolder.GetInt(415588) - 1) {}
                parts(ManifestKeyHolder.GetInt(415592)) = columnName
                parts(ManifestKeyHolder.GetInt(415596)) = IndexBoxer.ToText(RowIndexer2.GetRow(_anchorCell) + ManifestKeyHolder.GetInt(415600))
                parts(ManifestKeyHolder.GetInt(415604)) = ManifestDataHolder.GetString2(80676)
                parts(ManifestKeyHolder.GetInt(415608)) = columnName
                parts(ManifestKeyHolder.GetInt(415612)) = IndexBoxer.ToText(RowIndexer2.GetRow(_activeCell) + ManifestKeyHolder.GetInt(415616))
                Dim cells As Worksheet.CellCollection = CellCollector.GetCells(AddressRangeResolver.GetRange(ranges, ArrayJoiner.JoinValues(parts)))
                Dim matches As IEnumerable(Of Cell) = From cell In cells
                                                      Where CellSelectorCache.Instance.HasNonEmptyValueOrFlagAlt(cell)
                                                      Select cell
                If ListCounter3.Count(matches.ToList()) = 0 Then
                    If HeaderSizeReader.GetSize(RowAccessor.GetItem(RowHeaderProvider.GetHeaders(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), col)) = 0 Then
                        If state = ManifestKeyHolder.GetInt(415620) Then
                            state = ManifestKeyHolder.GetInt(415624)
                        End If
                        RowSizer.SetSize(RowAccessor.GetItem(RowHeaderProvider.GetHeaders(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), col), CUShort(_rowHeight))
                    Else
                        RowSizer.SetSize(RowAccessor.GetItem(RowHeaderProvider.GetHeaders(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), col), CUShort(ManifestKeyHolder.GetInt(415628)))
                    End If
                End If
            Next
            Dim lastColumnName As String = ToColumnName(CellColumnIndexReader.GetColumn(_activeCell) + ManifestKeyHolder.GetInt(415636))
            Dim firstRow As Integer = RowIndexer2.GetRow(_anchorCell) + ManifestKeyHolder.GetInt(415640)
            Dim lastRow As Integer = RowIndexer2.GetRow(_activeCell)
            For row As Integer = firstRow To lastRow Step ManifestKeyHolder.GetInt(415696)
                Dim ranges As Worksheet.ReoGridRangeCollection = SheetRangesReader.GetRanges(GridAccessor.GetCurrentWorksheet(ReoGridControl1))
                Dim parts As String() = New String(ManifestKeyHolder.GetInt(415644) - 1) {}
                parts(ManifestKeyHolder.GetInt(415648)) = ManifestDataHolder.GetString2(43489)
                parts(ManifestKeyHolder.GetInt(415652)) = IndexBoxer.ToText(row)
                parts(ManifestKeyHolder.GetInt(415656)) = ManifestDataHolder.GetString2(80676)
                parts(ManifestKeyHolder.GetInt(415660)) = lastColumnName
                parts(ManifestKeyHolder.GetInt(415664)) = IndexBoxer.ToText(row)
                Dim cells As Worksheet.CellCollection = CellCollector.GetCells(AddressRangeResolver.GetRange(ranges, ArrayJoiner.JoinValues(parts)))
                Dim matches As IEnumerable(Of Cell) = From cell In cells
                                                      Where CellSelectorCache.Instance.HasNonEmptyValueF2(cell)
                                                      Select cell
                If ListCounter3.Count(matches.ToList()) = 0 Then
                    If RowHeaderHeightReader.GetSize(HeaderItemReader.GetItem(SheetRowHeadersReader.GetHeaders(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), row - ManifestKeyHolder.GetInt(415668))) = 0 Then
                        If state = ManifestKeyHolder.GetInt(415672) Then
                            state = ManifestKeyHolder.GetInt(415676)
                        End If
                        RowVisibilitySetter.SetVisible(HeaderItemReader.GetItem(SheetRowHeadersReader.GetHeaders(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), row - ManifestKeyHolder.GetInt(415680)), ManifestKeyHolder.GetInt(415684) <> 0)
                    Else
                        RowHeaderHeightSetter.SetSize(HeaderItemReader.GetItem(SheetRowHeadersReader.GetHeaders(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), row - ManifestKeyHolder.GetInt(415688)), CUShort(ManifestKeyHolder.GetInt(415692)))
                    End If
                End If
            Next
        End If
        ' The final state value decides whether ToggleShowButton runs a second time, after all
        ' sizing is done.
        If state = ManifestKeyHolder.GetInt(415700) Then
            ToggleShowButton(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Column-only counterpart of ApplyLayout, with no state tracking and no btn_Shw handling. A
    ''' _viewMode that matches neither ManifestKeyHolder value leaves the grid unchanged.
    ''' </summary>
    Private Sub ApplyCompactLayout()
        If _viewMode = ManifestKeyHolder.GetInt(415704) Then
            Dim lastColumn As Integer = CellColumnIndexReader.GetColumn(_activeCell)
            For col As Integer = ManifestKeyHolder.GetInt(415708) To lastColumn Step ManifestKeyHolder.GetInt(415752)
                Dim columnName As String = ToColumnName(col + ManifestKeyHolder.GetInt(415712))
                Dim ranges As Worksheet.ReoGridRangeCollection = SheetRangesReader.GetRanges(GridAccessor.GetCurrentWorksheet(ReoGridControl1))
                Dim parts As String() = New String(ManifestKeyHolder.GetInt(415716) - 1) {}
                parts(ManifestKeyHolder.GetInt(415720)) = columnName
                parts(ManifestKeyHolder.GetInt(415724)) = IndexBoxer.ToText(RowIndexer2.GetRow(_anchorCell) + ManifestKeyHolder.GetInt(415728))
                parts(ManifestKeyHolder.GetInt(415732)) = ManifestDataHolder.GetString2(80676)
                parts(ManifestKeyHolder.GetInt(415736)) = columnName
                parts(ManifestKeyHolder.GetInt(415740)) = IndexBoxer.ToText(RowIndexer2.GetRow(_activeCell) + ManifestKeyHolder.GetInt(415744))
                ' HasFlagOrLargeAmount replaces the test of ApplyLayout's first mode; the sizing
                ' that follows is the same.
                Dim matches As IEnumerable(Of Cell) = From cell In CellCollector.GetCells(AddressRangeResolver.GetRange(ranges, ArrayJoiner.JoinValues(parts)))
                                                      Where HasFlagOrLargeAmount(cell)
                                                      Select cell
                If ListCounter3.Count(matches.ToList()) = 0 Then
                    If HeaderSizeReader.GetSize(RowAccessor.GetItem(RowHeaderProvider.GetHeaders(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), col)) = 0 Then
                        RowSizer.SetSize(RowAccessor.GetItem(RowHeaderProvider.GetHeaders(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), col), CUShort(_rowHeight))
                    Else
                        RowSizer.SetSize(RowAccessor.GetItem(RowHeaderProvider.GetHeaders(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), col), CUShort(ManifestKeyHolder.GetInt(415748)))
                    End If
                End If
            Next
            ' Returning here skips the second mode check below, even when both mode values read
            ' from ManifestKeyHolder are equal.
            Return
        End If
        ' Second compact mode tests one cell per column instead of a range.
        If _viewMode = ManifestKeyHolder.GetInt(415756) Then
            Dim lastColumn As Integer = CellColumnIndexReader.GetColumn(_activeCell)
            For col As Integer = ManifestKeyHolder.GetInt(415760) To lastColumn Step ManifestKeyHolder.GetInt(415804)
                Dim columnName As String = ToColumnName(col + ManifestKeyHolder.GetInt(415764))
                ' Cells are taken from the whole current worksheet and then addressed by a
                ' FilterBuilder string made from the column name and the anchor row plus an
                ' offset.
                Dim cells As Worksheet.CellCollection = SheetAccessor2.GetCells(GridAccessor.GetCurrentWorksheet(ReoGridControl1))
                Dim cellData As Object = CellDataAccessor.GetData(AddressedCellReader.GetCell(cells, FilterBuilder.BuildFilter(columnName, IndexBoxer.ToText(RowIndexer2.GetRow(_anchorCell) + ManifestKeyHolder.GetInt(415768)))))
                ' cellData and item are indexed late-bound as Object. Nothing here catches
                ' exceptions, so data that cannot be indexed, or an element that is not an
                ' ElementNode, makes this method throw.
                Dim item As Object = cellData(ManifestKeyHolder.GetInt(415780))
                ' The header at index col is resized only when the ElementNode's child count
                ' exceeds a ManifestKeyHolder threshold t. For example, a node with t children
                ' leaves the header alone, while one with t+1 triggers the resize.
                If NodeCollectionCounter.Count(CType(item(ManifestKeyHolder.GetInt(415792)), ElementNode).ChildNodes) > ManifestKeyHolder.GetInt(415796) Then
                    ' Sizing matches ApplyLayout: a zero-size header gets _rowHeight, and any
                    ' other header gets a fixed ManifestKeyHolder size.
                    If HeaderSizeReader.GetSize(RowAccessor.GetItem(RowHeaderProvider.GetHeaders(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), col)) = 0 Then
                        RowSizer.SetSize(RowAccessor.GetItem(RowHeaderProvider.GetHeaders(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), col), CUShort(_rowHeight))
                    Else
                        RowSizer.SetSize(RowAccessor.GetItem(RowHeaderProvider.GetHeaders(GridAccessor.GetCurrentWorksheet(ReoGridControl1)), col), CUShort(ManifestKeyHolder.GetInt(415800)))
                    End If
                End If
            Next
        End If
    End Sub
End Class
