' Keeps a side panel of detail rows in step with cells of a ReoGrid worksheet, and drives an
' embedded web browser. Selecting or activating a cell either shows that cell's detail list in the
' _dataGrid DataGridView (PushDetailsToGrid) or rebuilds the list from the grid rows, summing
' their amounts into the cell (FillCellDetails with CalculateAmount). OnSaveClick then either
' appends a joined text entry to the cell's list or writes through _remoteServer with a positional
' OleDb command, and fills the cell's range. Most methods branch on _viewMode, and FillCellDetails
' rebuilds _loginToken, which OnSaveClick reads next, so that call order matters. The browser
' helpers pump Windows messages until AxWebBrowser1 reports idle before reading or writing page
' elements.
Imports System.Data.OleDb
Imports unvell.ReoGrid
Imports unvell.ReoGrid.Graphics

Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Turns amount text into a Double through two tests. The first test asks whether normalized
    ''' itemType contains either of two configured strings. The second asks whether
    ''' AppSettings.ItemCount equals one of two configured values. When ItemCount matches, the text
    ''' is parsed as given; otherwise it is first multiplied by a constant, turned back into text,
    ''' and the result is divided at the end. The nesting inside the first test's two branches
    ''' repeats the same pattern as the outer ElseIf and Else branches, so a change to one copy
    ''' usually has to be made in the matching copy too.
    ''' </summary>
    Private Function CalculateAmount(ByVal amount As String, Optional ByVal itemType As String = "") As Double
        ' Every path below assigns result, so it never returns the Double default of 0 just
        ' because a branch was missed.
        Dim result As Double
        If App.StringMatcher.Contains(App.TextNormalizer.Normalize(itemType), App.ManifestDataHolder.GetString2(130834)) Or App.StringMatcher.Contains(App.TextNormalizer.Normalize(itemType), App.ManifestDataHolder.GetString2(129799)) Then
            ' In this branch ItemCount matched one of the two configured values, so the amount is
            ' used unscaled.
            If App.AppSettings.ItemCount = App.ManifestKeyHolder.GetInt(419664) Or App.AppSettings.ItemCount = App.ManifestKeyHolder.GetInt(419668) Then
                ' Whether the configured marker string occurs in the text decides whether the
                ' value is split at it. Inside the Contains branches, IndexOf always finds the
                ' marker, so the slicing never gets a missing index.
                If App.StringMatcher.Contains(amount, App.ManifestDataHolder.GetString2(3022)) Then
                    ' The whole parsed value, compared with a threshold, picks between the branch
                    ' that can add a constant and the branch that can subtract one.
                    If App.NumberConverter.Format(amount) >= App.ManifestKeyHolder.GetConstant(419672) Then
                        ' StringSlicer.Substring with only a start index takes the text from the
                        ' marker to the end. That tail is parsed and compared with a second
                        ' threshold to decide whether an adjustment is applied.
                        If App.NumberConverter.Format(App.StringSlicer.Substring(amount, App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(419680) Then
                            ' Extract takes the text before the marker (from a configured start up
                            ' to the marker index) and parses it. The adjustment constant is then
                            ' added.
                            result = App.NumberConverter.Format(App.SubstringExtractor.Extract(amount, App.ManifestKeyHolder.GetInt(419688), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(419692)
                        Else
                            ' When the tail is under its threshold, only the part before the
                            ' marker is kept, with no adjustment.
                            result = App.NumberConverter.Format(App.SubstringExtractor.Extract(amount, App.ManifestKeyHolder.GetInt(419700), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022))))
                        End If
                    ElseIf App.NumberConverter.Format(App.StringSlicer.Substring(amount, App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(419704) Then
                        ' This mirrors the adding case but subtracts its constant, and is used
                        ' when the whole value failed the first threshold.
                        result = App.NumberConverter.Format(App.SubstringExtractor.Extract(amount, App.ManifestKeyHolder.GetInt(419712), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(419716)
                    Else
                        result = App.NumberConverter.Format(App.SubstringExtractor.Extract(amount, App.ManifestKeyHolder.GetInt(419724), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022))))
                    End If
                Else
                    ' Without the marker, the text is parsed as is, with no split or adjustment.
                    result = App.NumberConverter.Format(amount)
                End If
            Else
                ' amount is passed ByVal, so reassigning it here changes only the local copy. The
                ' marker search below then runs on the scaled text, not on the caller's text.
                amount = App.DoubleFormatter.ToText(App.NumberConverter.Format(amount) * App.ManifestKeyHolder.GetConstant(419728))
                ' From here the logic matches the unscaled branch, but each result is divided by a
                ' constant to undo the earlier multiplication.
                If App.StringMatcher.Contains(amount, App.ManifestDataHolder.GetString2(3022)) Then
                    If App.NumberConverter.Format(amount) >= App.ManifestKeyHolder.GetConstant(419736) Then
                        If App.NumberConverter.Format(App.StringSlicer.Substring(amount, App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(419744) Then
                            ' The adjusted part before the marker is divided back down. Because
                            ' the division comes after the addition, the added constant is scaled
                            ' down as well.
                            result = (App.NumberConverter.Format(App.SubstringExtractor.Extract(amount, App.ManifestKeyHolder.GetInt(419752), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(419756)) / App.ManifestKeyHolder.GetConstant(419764)
                        Else
                            result = App.NumberConverter.Format(App.SubstringExtractor.Extract(amount, App.ManifestKeyHolder.GetInt(419772), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(419776)
                        End If
                    ElseIf App.NumberConverter.Format(App.StringSlicer.Substring(amount, App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(419784) Then
                        result = (App.NumberConverter.Format(App.SubstringExtractor.Extract(amount, App.ManifestKeyHolder.GetInt(419792), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(419796)) / App.ManifestKeyHolder.GetConstant(419804)
                    Else
                        result = App.NumberConverter.Format(App.SubstringExtractor.Extract(amount, App.ManifestKeyHolder.GetInt(419812), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(419816)
                    End If
                Else
                    ' Without the marker, the scaled value is divided straight back, so only the
                    ' round trip through DoubleFormatter text affects it.
                    result = App.NumberConverter.Format(amount) / App.ManifestKeyHolder.GetConstant(419824)
                End If
            End If
        ElseIf App.AppSettings.ItemCount = App.ManifestKeyHolder.GetInt(419832) Or App.AppSettings.ItemCount = App.ManifestKeyHolder.GetInt(419836) Then
            ' This is the same split-and-adjust logic as the unscaled nested branch, reached when
            ' itemType matched neither string but ItemCount matched one of the two values.
            If App.StringMatcher.Contains(amount, App.ManifestDataHolder.GetString2(3022)) Then
                If App.NumberConverter.Format(amount) >= App.ManifestKeyHolder.GetConstant(419840) Then
                    If App.NumberConverter.Format(App.StringSlicer.Substring(amount, App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(419848) Then
                        result = App.NumberConverter.Format(App.SubstringExtractor.Extract(amount, App.ManifestKeyHolder.GetInt(419856), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(419860)
                    Else
                        result = App.NumberConverter.Format(App.SubstringExtractor.Extract(amount, App.ManifestKeyHolder.GetInt(419868), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022))))
                    End If
                ElseIf App.NumberConverter.Format(App.StringSlicer.Substring(amount, App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(419872) Then
                    result = App.NumberConverter.Format(App.SubstringExtractor.Extract(amount, App.ManifestKeyHolder.GetInt(419880), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(419884)
                Else
                    result = App.NumberConverter.Format(App.SubstringExtractor.Extract(amount, App.ManifestKeyHolder.GetInt(419892), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022))))
                End If
            Else
                result = App.NumberConverter.Format(amount)
            End If
        Else
            ' This is the fallback when neither test matched. It scales, splits at the marker,
            ' adjusts and divides back, in the same way as the scaled nested branch.
            amount = App.DoubleFormatter.ToText(App.NumberConverter.Format(amount) * App.ManifestKeyHolder.GetConstant(419896))
            If App.StringMatcher.Contains(amount, App.ManifestDataHolder.GetString2(3022)) Then
                If App.NumberConverter.Format(amount) >= App.ManifestKeyHolder.GetConstant(419904) Then
                    If App.NumberConverter.Format(App.StringSlicer.Substring(amount, App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(419912) Then
                        result = (App.NumberConverter.Format(App.SubstringExtractor.Extract(amount, App.ManifestKeyHolder.GetInt(419920), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(419924)) / App.ManifestKeyHolder.GetConstant(419932)
                    Else
                        result = App.NumberConverter.Format(App.SubstringExtractor.Extract(amount, App.ManifestKeyHolder.GetInt(419940), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(419944)
                    End If
                ElseIf App.NumberConverter.Format(App.StringSlicer.Substring(amount, App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(419952) Then
                    result = (App.NumberConverter.Format(App.SubstringExtractor.Extract(amount, App.ManifestKeyHolder.GetInt(419960), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(419964)) / App.ManifestKeyHolder.GetConstant(419972)
                Else
                    result = App.NumberConverter.Format(App.SubstringExtractor.Extract(amount, App.ManifestKeyHolder.GetInt(419980), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(419984)
                End If
            Else
                result = App.NumberConverter.Format(amount) / App.ManifestKeyHolder.GetConstant(419992)
            End If
        End If
        ' FillCellDetails calls this with an empty itemType, so for those calls the outcome of the
        ' first test depends only on what the normalized empty text contains.
        Return result
    End Function

    ''' <summary>
    ''' Clears the cell's value and then purges the entries in its detail list whose key text
    ''' contains a configured marker. For entries that carry a CellRef, it also removes the colour
    ''' from DocForm. It then calls WriteCellValue to write cellData back. _viewMode chooses the
    ''' start index, and so whether the whole list is replaced or only marked entries from that
    ''' index on are removed.
    ''' </summary>
    Private Sub RefreshCellRow(ByVal cell As Cell, ByVal cellData As String, Optional ByVal cellRef As String = "")
        Try
            App.CellDataWriter.SetCellValue(cell, "")
            ' The initial value is always overwritten by one of the two branches that follow.
            Dim startIndex As Integer = App.ManifestKeyHolder.GetInt(420000)
            If _viewMode <> App.ManifestKeyHolder.GetInt(420004) Then
                startIndex = App.ManifestKeyHolder.GetInt(420008)
            Else
                startIndex = App.ManifestKeyHolder.GetInt(420012)
            End If
            If App.CellDataAccessor.GetDetails(cell) IsNot Nothing Then
                ' The list is read through a late-bound indexer (InvokeGet with a one-element
                ' argument array), because the cell's detail object is not typed here.
                For index As Integer = startIndex To App.ListCounter.Count(App.CellDataAccessor.GetDetails(cell)) - App.ManifestKeyHolder.GetInt(420016) Step App.ManifestKeyHolder.GetInt(420032)
                    Dim details As Object = App.CellDataAccessor.GetDetails(cell)
                    Dim args As Object() = New Object(App.ManifestKeyHolder.GetInt(420020) - 1) {}
                    args(App.ManifestKeyHolder.GetInt(420024)) = index
                    ' Only entries whose key text contains the marker are treated as CellDetails.
                    ' OnSaveClick appends plain strings to the same list, and this test is what
                    ' separates the two kinds.
                    If App.StringMatcher.Contains(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(details, args, Nothing)), App.ManifestDataHolder.GetString2(498974)) Then
                        ' CellRef is cleaned first, and an empty reference skips the RemoveColor
                        ' call.
                        Dim detailRef As String = App.SessionState.Clean(CType(App.IndexedItemReader.ItemAt(App.CellDataAccessor.GetDetails(cell), index), CellDetails).CellRef)
                        If App.StringComparer.CompareString(detailRef, "", App.ManifestKeyHolder.GetInt(420028) <> 0) <> 0 AndAlso App.FormRegistry.DocForm IsNot Nothing Then
                            App.FormRegistry.DocForm.RemoveColor(detailRef)
                        End If
                    End If
                Next
                ' A start index of zero means the whole list is being dropped, so the list is
                ' replaced rather than pruned item by item.
                If startIndex = 0 Then
                    If _viewMode = App.ManifestKeyHolder.GetInt(420036) Then
                        ' In this mode, the range fill is cleared only when the old list held more
                        ' than a threshold count of entries. Otherwise the tag is just replaced
                        ' with a fresh list.
                        If App.ListCounter.Count(App.CellDataAccessor.GetDetails(cell)) > App.ManifestKeyHolder.GetInt(420040) Then
                            App.CellTagSetter.SetTag(cell, App.ListFactory.CreateStyle())
                            ClearRangeFill(App.PositionRangeResolver.GetRange(App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.CellLocationReader.GetPosition(cell)))
                        End If
                    Else
                        App.CellTagSetter.SetTag(cell, App.ListFactory.CreateStyle())
                    End If
                Else
                    ' The loop runs from the last index down toward startIndex. Removing an item
                    ' by index while moving downward leaves the indices still to be visited
                    ' unchanged.
                    For index As Integer = App.ListCounter.Count(App.CellDataAccessor.GetDetails(cell)) - App.ManifestKeyHolder.GetInt(420044) To startIndex Step App.ManifestKeyHolder.GetInt(420056)
                        Dim details As Object = App.CellDataAccessor.GetDetails(cell)
                        Dim args As Object() = New Object(App.ManifestKeyHolder.GetInt(420048) - 1) {}
                        args(App.ManifestKeyHolder.GetInt(420052)) = index
                        If App.StringMatcher.Contains(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(details, args, Nothing)), App.ManifestDataHolder.GetString2(498974)) Then
                            App.ListItemRemover.RemoveAt(App.CellDataAccessor.GetDetails(cell), index)
                        End If
                    Next
                End If
            End If
            ' This runs even when the cell had no detail list, so the value is always written back
            ' after the clear at the top.
            WriteCellValue(cell, cellData, cellRef)
        Catch ex As Exception
            ' Any failure during the purge or the write is reported through
            ' SessionState.ShowError, with a fixed prefix before the exception message.
            App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(533239), App.ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

    ''' <summary>
    ''' Writes the pending value without purging. The three fields must already hold the target cell
    ''' and data set elsewhere.
    ''' </summary>
    Private Sub OnRefreshClick2(ByVal sender As Object, ByVal e As EventArgs) Handles Button7.Click, AddToolStripMenuItem.Click
        WriteCellValue(_activeCell2, _cellData, _cellRef)
    End Sub

    ''' <summary>
    ''' Uses the same fields as the refresh handler, but removes the cell's marked detail entries
    ''' and colours before writing.
    ''' </summary>
    Private Sub OnApplyClick(ByVal sender As Object, ByVal e As EventArgs) Handles Button8.Click, ReplaceToolStripMenuItem.Click
        RefreshCellRow(_activeCell2, _cellData, _cellRef)
    End Sub

    ''' <summary>
    ''' On a selection change, the first cell of the selected range is resolved and its stored
    ''' details are shown in the side grid. The method stops early when the cell already has
    ''' _highlightColor and the export setting equals a configured value. Both operands of And are
    ''' evaluated. Any exception is caught and ignored, so a failed lookup leaves the panel as it
    ''' was.
    ''' </summary>
    Private Sub OnSelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim ranges As Worksheet.ReoGridRangeCollection = App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1))
            Dim keyCell As Cell
            Dim selection As RangePosition = App.SheetSelectionRangeReader.GetSelection(App.GridAccessor.GetWorksheet(ReoGridControl1))
            ' Resolving the cell takes several steps: the selection is turned into address text,
            ' looked up in the sheet's range collection, and the cells of that range are listed.
            ' The element at a configured index is the cell that is used.
            keyCell = App.CellListReader.ElementAt(CType(App.CellCollector.GetCells(App.AddressRangeResolver.Lookup(ranges, App.RangeAddressFormatter.ToAddress(selection))), IEnumerable(Of Cell)).ToList(), App.ManifestKeyHolder.GetInt(420060))
            If App.ValueEqualsChecker.AreEqual(App.CellStyleColorReader.GetBackColor(App.CellStyleReader.GetStyle(keyCell)), _highlightColor) And App.AppSettings.ExportFormat = App.ManifestKeyHolder.GetInt(420064) Then
                Exit Sub
            End If
            ' Panel1Collapsed is set from a configured flag before the grid is filled.
            App.EnabledStateSetter.SetPanel1Collapsed(SplitContainer1, App.ManifestKeyHolder.GetInt(420068) <> 0)
            PushDetailsToGrid(keyCell)
            App.ControlRefresher2.Refresh(GroupBox2)
            ' GroupBox2 is moved to a fixed configured position after each refresh.
            App.LocationSetter.SetLocation(GroupBox2, New Point(App.ManifestKeyHolder.GetInt(420072), App.ManifestKeyHolder.GetInt(420076)))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' On activation, the cell's detail list and value are rebuilt from the current grid rows. If
    ''' the cell shows _highlightColor2, the fill of its range is cleared. There is no Try here, so
    ''' lookup errors reach the caller.
    ''' </summary>
    Private Sub OnCellActivated(ByVal sender As Object, ByVal e As EventArgs)
        Dim ranges As Worksheet.ReoGridRangeCollection = App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1))
        Dim keyCell As Cell
        Dim selection As RangePosition = App.SheetSelectionRangeReader.GetSelection(App.GridAccessor.GetWorksheet(ReoGridControl1))
        keyCell = App.CellListReader.ElementAt(CType(App.CellCollector.GetCells(App.AddressRangeResolver.Lookup(ranges, App.RangeAddressFormatter.ToAddress(selection))), IEnumerable(Of Cell)).ToList(), App.ManifestKeyHolder.GetInt(420080))
        FillCellDetails(keyCell)
        If App.ValueEqualsChecker.AreEqual(App.CellStyleColorReader.GetBackColor(App.CellStyleReader.GetStyle(keyCell)), _highlightColor2) Then
            ClearRangeFill(App.PositionRangeResolver.GetRange(App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.CellLocationReader.GetPosition(keyCell)))
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the cell's detail list from every row of _dataGrid and stores the sum of the rows'
    ''' computed amounts as the cell value. It also rebuilds _loginToken as concatenated text from
    ''' each row, and OnSaveClick reads that text right after this call. Before the rows are added,
    ''' existing entries are either replaced wholesale or removed from the end down, depending on
    ''' _viewMode.
    ''' </summary>
    Private Sub FillCellDetails(ByVal cell As Cell)
        ' _loginToken is reset here, so its text only ever reflects the rows present in this pass.
        _loginToken = ""
        If _viewMode = App.ManifestKeyHolder.GetInt(420084) Then
            App.CellTagSetter.SetTag(cell, App.ListFactory.CreateStyle())
        Else
            For index As Integer = App.ListCounter.Count(App.CellDataAccessor.GetDetails(cell)) - App.ManifestKeyHolder.GetInt(420088) To App.ManifestKeyHolder.GetInt(420096) Step App.ManifestKeyHolder.GetInt(420092)
                App.ListItemRemover.RemoveAt(App.CellDataAccessor.GetDetails(cell), index)
            Next
        End If
        ' Assigning Nothing to a Decimal in VB gives zero, so the running total starts at 0.
        Dim total As Decimal = Nothing
        For rowIndex As Integer = App.ManifestKeyHolder.GetInt(420104) To App.GridRowCounter.Count(App.GridAccessor2.GetRows(_dataGrid)) - App.ManifestKeyHolder.GetInt(420100) Step App.ManifestKeyHolder.GetInt(420132)
            Dim details As New CellDetails
            Dim row As DataGridViewRow = App.GridRowGetter.GetRow(App.GridAccessor2.GetRows(_dataGrid), rowIndex)
            If App.SelectedCountGetter.GetCount(row) > App.ManifestKeyHolder.GetInt(420108) Then
                ' A separator string is appended before a row's text only when that row's selected
                ' count exceeds a configured value.
                _loginToken = App.FilterBuilder.BuildFilter(_loginToken, App.ManifestDataHolder.GetString2(58765))
            End If
            ' Each row adds its cleaned text from one column, a configured separator, and the
            ' value of another column parsed and reformatted as a number.
            _loginToken = App.FilterBuilder2.Concat(_loginToken, App.TextConverter.Normalize(App.SessionState.Clean(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(App.RowCellsAccessor.GetCells(row), App.ManifestKeyHolder.GetInt(420112))))), App.ManifestDataHolder.GetString2(533270), App.DoubleFormatter.ToText(App.NumberConverter.Format(App.TextConverter.Normalize(App.SessionState.Clean(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(App.RowCellsAccessor.GetCells(row), App.ManifestKeyHolder.GetInt(420116))))))))
            details.CellRef = App.StringConverter2.AsString(App.SessionState.Clean(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(App.RowCellsAccessor.GetCells(row), App.ManifestKeyHolder.GetInt(420120)))))
            ' The amount column is parsed and turned back into text before CalculateAmount sees
            ' it. That normalises its form before the marker search.
            Dim amount As Double = CalculateAmount(App.DoubleFormatter.ToText(App.NumberConverter.Format(App.StringConverter2.AsString(App.SessionState.Clean(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(App.RowCellsAccessor.GetCells(row), App.ManifestKeyHolder.GetInt(420124))))))), "")
            details.CellData = App.DoubleBoxer.Box(amount)
            ' The Double amount is added to the Decimal total. For example, if CalculateAmount
            ' returns 10 and 2.5 for two rows, the cell is set to 12.5.
            App.DecimalSetter.Assign(total, App.DecimalAccessor.GetValue(total) + App.NumberConverter.Format(details.CellData))
            details.AccountName = App.StringConverter2.AsString(App.SessionState.Clean(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(App.RowCellsAccessor.GetCells(row), App.ManifestKeyHolder.GetInt(420128)))))
            ' Each CellDetails is appended after any entries kept by the removal above, so kept
            ' entries stay first in the list.
            Dim added As Integer = App.ListIndexer.Add(App.CellDataAccessor.GetDetails(cell), details)
        Next
        ' The total is written only after all rows are processed. An empty grid therefore writes
        ' 0.
        App.CellDataWriter.SetCellValue(cell, App.CellValueFormatter.Box(total))
        ' The split panel state is reset with null sender and args, in the same way as the handler
        ' does.
        OnToggleSplitPanel(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Saves the selected cell. It first calls FillCellDetails so that _loginToken reflects the
    ''' grid. In one mode it appends a joined text entry to the cell's detail list. In the other it
    ''' writes through _remoteServer, choosing the instance date from cmb_Year. Either path fills
    ''' the cell's range on success. If _loginToken is empty, nothing is saved and nothing is shown.
    ''' </summary>
    Private Sub OnSaveClick(ByVal sender As Object, ByVal e As EventArgs) Handles Button6.Click
        Dim ranges As Worksheet.ReoGridRangeCollection = App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1))
        Dim keyCell As Cell
        Dim selection As RangePosition = App.SheetSelectionRangeReader.GetSelection(App.GridAccessor.GetWorksheet(ReoGridControl1))
        keyCell = App.CellListReader.ElementAt(CType(App.CellCollector.GetCells(App.AddressRangeResolver.Lookup(ranges, App.RangeAddressFormatter.ToAddress(selection))), IEnumerable(Of Cell)).ToList(), App.ManifestKeyHolder.GetInt(420136))
        FillCellDetails(keyCell)
        If _viewMode = App.ManifestKeyHolder.GetInt(420140) Then
            If App.StringComparer.CompareString(App.StringConverter2.AsString(_loginToken), "", App.ManifestKeyHolder.GetInt(420144) <> 0) <> 0 Then
                Dim selectionText As String = BuildSelectionText(App.PositionRangeResolver.GetRange(App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.CellLocationReader.GetPosition(keyCell)))
                ' The five slots hold the selection text, a separator, the token, the same
                ' separator, and the token again. They are joined in array order.
                Dim parts As String() = New String(App.ManifestKeyHolder.GetInt(420148) - 1) {}
                parts(App.ManifestKeyHolder.GetInt(420152)) = selectionText
                parts(App.ManifestKeyHolder.GetInt(420156)) = App.ManifestDataHolder.GetString2(495188)
                parts(App.ManifestKeyHolder.GetInt(420160)) = _loginToken
                parts(App.ManifestKeyHolder.GetInt(420164)) = App.ManifestDataHolder.GetString2(495188)
                parts(App.ManifestKeyHolder.GetInt(420168)) = _loginToken
                Dim joined As String = App.ArrayJoiner.JoinValues(parts)
                ' A String is added to a list that otherwise holds CellDetails. The marker test on
                ' key text in the other methods is what keeps this entry from being cast.
                Dim added As Integer = App.ListIndexer.Add(App.CellDataAccessor.GetDetails(keyCell), joined)
                ApplyRangeFill(App.PositionRangeResolver.GetRange(App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.CellLocationReader.GetPosition(keyCell)))
                Exit Sub
            End If
        Else
            Dim instanceDate As String
            ' The combo index chooses which of three AppSettings values is used as the instance
            ' date. Any index not matching the first two configured values falls back to Original.
            If App.ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = App.ManifestKeyHolder.GetInt(420172) Then
                instanceDate = App.AppSettings.ElapsedSeconds
            ElseIf App.ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = App.ManifestKeyHolder.GetInt(420176) Then
                instanceDate = App.AppSettings.Current
            Else
                instanceDate = App.AppSettings.Original
            End If
            If App.StringComparer.CompareString(App.StringConverter2.AsString(_loginToken), "", App.ManifestKeyHolder.GetInt(420180) <> 0) <> 0 Then
                Dim selectionText As String = BuildSelectionText(App.PositionRangeResolver.GetRange(App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.CellLocationReader.GetPosition(keyCell)))
                Dim newValue As String = _loginToken
                ' Both values are taken from the same _loginToken text.
                Dim previousValue As String = _loginToken
                Dim command As OleDbCommand = App.CommandFactory.Create()
                ' The connection is initialised before each save, using the connection setting, a
                ' built connection string and the data path.
                _remoteServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.SourcePath), App.AppPaths2.GetDataPath(), App.ManifestKeyHolder.GetInt(420184))
                ' The first statement's text is built by concatenation from the selection text and
                ' the instance date. Its count is converted but not tested.
                Dim updatedCount As Integer = App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, App.FilterBuilder2.Concat(App.ManifestDataHolder.GetString2(140433), App.SessionState.ToStr(selectionText), App.ManifestDataHolder.GetString2(21329), instanceDate), App.AppSettings.ConnectionStatus, Nothing))
                App.CommandTextSetter.SetText(command, App.ManifestDataHolder.GetString2(140027))
                ' OleDb binds parameters by position, not by name, so these seven additions must
                ' stay in the order the command text expects.
                Dim selectionParameter As OleDbParameter = App.ParameterValueAdder.AddParameter(App.CommandAccessor.GetParameters(command), App.ManifestDataHolder.GetString2(37901), selectionText)
                Dim newValueParameter As OleDbParameter = App.ParameterValueAdder.AddParameter(App.CommandAccessor.GetParameters(command), App.ManifestDataHolder.GetString2(140516), newValue)
                Dim dateParameter As OleDbParameter = App.ParameterValueAdder.AddParameter(App.CommandAccessor.GetParameters(command), App.ManifestDataHolder.GetString2(140543), instanceDate)
                Dim statusParameter As OleDbParameter = App.ParameterValueAdder.AddParameter(App.CommandAccessor.GetParameters(command), App.ManifestDataHolder.GetString2(140556), App.ManifestKeyHolder.GetInt(420188))
                Dim originalParameter As OleDbParameter = App.ParameterValueAdder.AddParameter(App.CommandAccessor.GetParameters(command), App.ManifestDataHolder.GetString2(140573), App.AppSettings.Original)
                Dim currentParameter As OleDbParameter = App.ParameterValueAdder.AddParameter(App.CommandAccessor.GetParameters(command), App.ManifestDataHolder.GetString2(140625), App.AppSettings.Current)
                Dim previousParameter As OleDbParameter = App.ParameterValueAdder.AddParameter(App.CommandAccessor.GetParameters(command), App.ManifestDataHolder.GetString2(140673), previousValue)
                ' VB's Or evaluates both sides from left to right, so the command always runs
                ' before ConnectionStatus is compared. Either a count above a threshold or the
                ' configured status comparison counts as success.
                If App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, App.CommandTextReader.GetText(command), App.AppSettings.ConnectionStatus, App.SessionState.SerializeCommand(command))) > App.ManifestKeyHolder.GetInt(420192) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.ManifestKeyHolder.GetInt(420196) <> 0) = App.ManifestKeyHolder.GetInt(420200) Then
                    ApplyRangeFill(App.PositionRangeResolver.GetRange(App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.CellLocationReader.GetPosition(keyCell)))
                    ' After a successful write, the fill is applied and LoadData reloads the
                    ' form's data. Exit Sub then skips the error message.
                    LoadData()
                    Exit Sub
                End If
                ' The error text is ConnectionStatus followed by a fixed suffix.
                App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.AppSettings.ConnectionStatus, App.ManifestDataHolder.GetString2(393641)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets Panel1Collapsed to the same configured flag each time and repaints SplitContainer1.
    ''' FillCellDetails calls it directly with Nothing arguments.
    ''' </summary>
    Private Sub OnToggleSplitPanel(ByVal sender As Object, ByVal e As EventArgs)
        App.EnabledStateSetter.SetPanel1Collapsed(SplitContainer1, App.ManifestKeyHolder.GetInt(420204) <> 0)
        App.ControlRefresher2.Refresh(SplitContainer1)
    End Sub

    ''' <summary>
    ''' Clears _dataGrid and fills it with one row for each CellDetails entry of the cell, starting
    ''' at an index chosen by _viewMode. FillCellDetails reads these rows back when the cell is
    ''' rebuilt or saved, so what is written here is what a later save starts from.
    ''' </summary>
    Private Sub PushDetailsToGrid(ByVal cell As Cell)
        App.GridClearer.Clear(App.GridAccessor2.GetRows(_dataGrid))
        If App.CellDataAccessor.GetDetails(cell) IsNot Nothing Then
            Dim startIndex As Integer = App.ManifestKeyHolder.GetInt(420208)
            If _viewMode = App.ManifestKeyHolder.GetInt(420212) Then
                startIndex = App.ManifestKeyHolder.GetInt(420216)
            Else
                startIndex = App.ManifestKeyHolder.GetInt(420220)
            End If
            ' Entries whose key text lacks the marker, such as joined strings added by
            ' OnSaveClick, are skipped and get no grid row.
            For index As Integer = startIndex To App.ListCounter.Count(App.CellDataAccessor.GetDetails(cell)) - App.ManifestKeyHolder.GetInt(420224) Step App.ManifestKeyHolder.GetInt(420260)
                Dim details As Object = App.CellDataAccessor.GetDetails(cell)
                Dim args As Object() = New Object(App.ManifestKeyHolder.GetInt(420228) - 1) {}
                args(App.ManifestKeyHolder.GetInt(420232)) = index
                If App.StringMatcher.Contains(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(details, args, Nothing)), App.ManifestDataHolder.GetString2(498974)) Then
                    Dim detail As CellDetails = CType(App.IndexedItemReader.ItemAt(App.CellDataAccessor.GetDetails(cell), index), CellDetails)
                    Dim currentIndex As Integer = App.GridRowAppender.AddRow(App.GridAccessor2.GetRows(_dataGrid))
                    ' The row is fetched as the grid's last row, counted from the row count,
                    ' rather than through the index that AddRow returned.
                    Dim row As DataGridViewRow = App.GridRowGetter.GetRow(App.GridAccessor2.GetRows(_dataGrid), App.GridRowCounter.Count(App.GridAccessor2.GetRows(_dataGrid)) - App.ManifestKeyHolder.GetInt(420236))
                    ' AccountName and CellData are each written to two columns, and CellRef to a
                    ' fifth.
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(App.RowCellsAccessor.GetCells(row), App.ManifestKeyHolder.GetInt(420240)), detail.AccountName)
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(App.RowCellsAccessor.GetCells(row), App.ManifestKeyHolder.GetInt(420244)), detail.AccountName)
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(App.RowCellsAccessor.GetCells(row), App.ManifestKeyHolder.GetInt(420248)), detail.CellData)
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(App.RowCellsAccessor.GetCells(row), App.ManifestKeyHolder.GetInt(420252)), detail.CellData)
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(App.RowCellsAccessor.GetCells(row), App.ManifestKeyHolder.GetInt(420256)), detail.CellRef)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reacts only to clicks in one configured column. Each If(..., 1, 0) turns the equality of the
    ''' clicked value with another column (the second one scaled by a constant) into 1 or 0. That
    ''' result is compared with a configured value, so each test can require equal or unequal. When
    ''' both tests pass, a third column of that row is emptied. And evaluates both sides.
    ''' </summary>
    Private Sub HandleCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles _dataGrid.CellClick
        If App.CellEventHelper.GetColumnIndex(e) = App.ManifestKeyHolder.GetInt(420264) Then
            If (If(App.NumberConverter.Format(App.SessionState.Clean(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(App.RowCellsAccessor.GetCells(App.GridRowGetter.GetRow(App.GridAccessor2.GetRows(_dataGrid), App.EventRowIndexReader.GetRowIndex(e))), App.CellEventHelper.GetColumnIndex(e))))) = App.NumberConverter.Format(App.SessionState.Clean(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(App.RowCellsAccessor.GetCells(App.GridRowGetter.GetRow(App.GridAccessor2.GetRows(_dataGrid), App.EventRowIndexReader.GetRowIndex(e))), App.ManifestKeyHolder.GetInt(420268))))), 1, 0) = App.ManifestKeyHolder.GetInt(420272)) And (If(App.NumberConverter.Format(App.SessionState.Clean(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(App.RowCellsAccessor.GetCells(App.GridRowGetter.GetRow(App.GridAccessor2.GetRows(_dataGrid), App.EventRowIndexReader.GetRowIndex(e))), App.CellEventHelper.GetColumnIndex(e))))) = App.NumberConverter.Format(App.SessionState.Clean(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(App.RowCellsAccessor.GetCells(App.GridRowGetter.GetRow(App.GridAccessor2.GetRows(_dataGrid), App.EventRowIndexReader.GetRowIndex(e))), App.ManifestKeyHolder.GetInt(420276))))) * App.ManifestKeyHolder.GetConstant(420280), 1, 0) = App.ManifestKeyHolder.GetInt(420288)) Then
                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(App.RowCellsAccessor.GetCells(App.GridRowGetter.GetRow(App.GridAccessor2.GetRows(_dataGrid), App.EventRowIndexReader.GetRowIndex(e))), App.ManifestKeyHolder.GetInt(420292)), "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' For cells in _selectedRange that pass IsLeafNumericCellWithContent, row totals are updated
    ''' from the value extracted from each cell. When _autoHighlight is set, matching cells are
    ''' summed as well. This happens only when _viewMode differs from a configured value. Progress
    ''' is logged only while AppSettings.EmptyText is empty.
    ''' </summary>
    Private Sub SyncAllCells()
        Dim cells As List(Of Cell)
        Try
            If _viewMode <> App.ManifestKeyHolder.GetInt(420296) Then
                ' The cell list is fixed before the loop, so cells changed by UpdateRowTotals are
                ' not collected again in this pass.
                cells = CType(App.CellCollector.GetCells(_selectedRange), IEnumerable(Of Cell)).Where(AddressOf IsLeafNumericCellWithContent).Select(Function(c) c).ToList()
                If App.StringComparer.CompareString(App.AppSettings.EmptyText, "", App.ManifestKeyHolder.GetInt(420300) <> 0) = 0 Then
                    App.SessionState.BeginLog(App.ManifestKeyHolder.GetInt(420304), App.ListCounter3.Count(cells))
                End If
                For Each current As Cell In cells
                    If App.StringComparer.CompareString(App.AppSettings.EmptyText, "", App.ManifestKeyHolder.GetInt(420308) <> 0) = 0 Then
                        Dim messageFormat As String = App.ManifestDataHolder.GetString2(343146)
                        Dim details As Object = App.CellDataAccessor.GetDetails(current)
                        Dim outerArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(420312) - 1) {}
                        outerArgs(App.ManifestKeyHolder.GetInt(420316)) = App.ManifestKeyHolder.GetInt(420320)
                        ' The cell's detail list is read at a configured index, and that entry is
                        ' itself indexed to give an ElementNode. Any cell without this nested
                        ' shape throws, and the Catch below reports it.
                        Dim entry As Object = App.LateIndexReader.InvokeGet(details, outerArgs, Nothing)
                        Dim innerArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(420324) - 1) {}
                        innerArgs(App.ManifestKeyHolder.GetInt(420328)) = App.ManifestKeyHolder.GetInt(420332)
                        App.SessionState.ToStr(App.FilterBuilder3.BuildFilter(messageFormat, CType(App.LateIndexReader.InvokeGet(entry, innerArgs, Nothing), ElementNode).ElementName, App.ManifestDataHolder.GetString2(26516)), App.ManifestKeyHolder.GetInt(420336), App.ManifestKeyHolder.GetInt(420340))
                    End If
                    Dim nodeDetails As Object = App.CellDataAccessor.GetDetails(current)
                    Dim nodeOuterArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(420344) - 1) {}
                    nodeOuterArgs(App.ManifestKeyHolder.GetInt(420348)) = App.ManifestKeyHolder.GetInt(420352)
                    Dim nodeEntry As Object = App.LateIndexReader.InvokeGet(nodeDetails, nodeOuterArgs, Nothing)
                    Dim nodeInnerArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(420356) - 1) {}
                    nodeInnerArgs(App.ManifestKeyHolder.GetInt(420360)) = App.ManifestKeyHolder.GetInt(420364)
                    ' Cells whose ElementName equals the configured string, under the comparison
                    ' mode given, are left untouched.
                    If App.StringComparer.CompareString(CType(App.LateIndexReader.InvokeGet(nodeEntry, nodeInnerArgs, Nothing), ElementNode).ElementName, App.ManifestDataHolder.GetString2(105699), App.ManifestKeyHolder.GetInt(420368) <> 0) <> 0 Then
                        UpdateRowTotals(current, ExtractCellValue(current))
                        If _autoHighlight Then
                            SumMatchingCells(current)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(533281), App.ExceptionFormatter.FormatMessage(ex)))
        End Try
        ' EndLog sits after the Try, so it also runs when an exception was caught and reported.
        If App.StringComparer.CompareString(App.AppSettings.EmptyText, "", App.ManifestKeyHolder.GetInt(420372) <> 0) = 0 Then
            App.SessionState.EndLog()
        End If
    End Sub

    ''' <summary>
    ''' Focuses the grid once it has loaded. Any focus failure is ignored.
    ''' </summary>
    Private Sub OnGridLoaded(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim selected As Boolean = App.ControlFocuser.Focus(ReoGridControl1)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' ProcessCells runs first only when EmptyText equals a configured string. SyncAllCells always
    ''' runs afterwards.
    ''' </summary>
    Public Sub btn_Sync_Click(sender As Object, e As EventArgs) Handles btn_Sync.Click
        If App.StringComparer.CompareString(App.AppSettings.EmptyText, App.ManifestDataHolder.GetString2(1138), App.ManifestKeyHolder.GetInt(420376) <> 0) = 0 Then
            ProcessCells()
        End If
        SyncAllCells()
    End Sub

    ''' <summary>
    ''' Passes the label's current text to TextActionHelper.Show.
    ''' </summary>
    Private Sub OnTitleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lbl_Title.Click
        App.TextActionHelper.Show(App.LabelTextReader.GetText(lbl_Title))
    End Sub

    ''' <summary>
    ''' Only constructs a CompanyPrefill and keeps no reference, so any effect comes from its
    ''' constructor. Constructor exceptions are swallowed.
    ''' </summary>
    Private Sub OpenCompanyPrefill()
        Try
            Dim prefill As New CompanyPrefill
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Navigates AxWebBrowser1 to a configured address and pumps messages until it is idle. Any
    ''' failure is shown in a message box, and the form closes.
    ''' </summary>
    Private Sub WaitForBrowserLoad()
        Try
            App.BrowserNavigator.Navigate(AxWebBrowser1, App.ManifestDataHolder.GetString2(533310))
            ' The loop continues while the control is busy, or while the ready-state equality flag
            ' equals a configured value. DoEvents keeps the UI thread processing the browser's
            ' messages during the wait.
            While App.BrowserBusyChecker.IsBusy(AxWebBrowser1) Or (If(App.ReadyStateReader.GetReadyState(AxWebBrowser1) = App.ManifestKeyHolder.GetInt(420380), 1, 0) = App.ManifestKeyHolder.GetInt(420384))
                App.PendingEventsProcessor.DoEvents()
            End While
        Catch ex As Exception
            Dim answer As MsgBoxResult = App.MessageBoxHelper.Show(App.ExceptionFormatter.FormatMessage(ex), App.ManifestKeyHolder.GetInt(420388), Nothing)
            ' Closing the form follows every exception in navigation or waiting, not only a
            ' failure to load.
            App.FormCloser.Close(Me)
        End Try
    End Sub

    ''' <summary>
    ''' The Do...Loop Until body runs at least once, so messages are pumped before the first state
    ''' check. Exceptions end the wait silently. delay is passed to ThreadSleepHelper.Wait only when
    ''' waitAfter is set.
    ''' </summary>
    Private Sub WaitForBrowserReady(ByVal waitAfter As Boolean, Optional ByVal delay As Integer = 500)
        Try
            Dim notBusy As Boolean
            Dim state As WebBrowserReadyState
            Do
                App.PendingEventsProcessor.DoEvents()
                ' notBusy is set when the 1/0 form of IsBusy equals a configured value. The loop
                ' ends only when that holds and the ready state also matches.
                notBusy = If(App.BrowserBusyChecker.IsBusy(AxWebBrowser1), 1, 0) = App.ManifestKeyHolder.GetInt(420392)
                state = App.ReadyStateReader.GetReadyState(AxWebBrowser1)
            Loop Until notBusy And state = App.ManifestKeyHolder.GetInt(420396)
            If waitAfter Then
                App.ThreadSleepHelper.Wait(delay)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills one page element with value, invokes a member on another element, waits for the page
    ''' to settle, and returns one part of a third element's text. If the body text equals a
    ''' configured string, a message is shown and the result becomes the text of a configured
    ''' Boolean. The shared _htmlElements and _htmlElement fields are overwritten on each call.
    ''' </summary>
    Private Function QueryBrowserValue(ByVal value As String) As String
        Dim result As String = ""
        ' The page is waited on before any lookup, because reading the document while it loads can
        ' return missing elements.
        WaitForBrowserReady(App.ManifestKeyHolder.GetInt(420400) <> 0, App.ManifestKeyHolder.GetInt(420404))
        _htmlElements = App.HtmlElementFinder.GetElementsByTagName(App.DocumentBodyReader.GetBody(App.BrowserDocumentReader.GetDocument(AxWebBrowser1)), App.ManifestDataHolder.GetString2(533371))
        _htmlElement = App.HtmlElementIndexer.ElementAt(_htmlElements, App.ManifestKeyHolder.GetInt(420408))
        ' The value is converted to a string and cleaned before it is written into the element's
        ' inner text.
        App.InnerTextSetter.SetInnerText(_htmlElement, App.SessionState.Clean(App.StringConverter2.AsString(value)))
        _htmlElements = App.TagElementsReader.GetElementsByTagName(App.BrowserDocumentReader.GetDocument(AxWebBrowser1), App.ManifestDataHolder.GetString2(533376))
        _htmlElement = App.HtmlElementIndexer.ElementAt(_htmlElements, App.ManifestKeyHolder.GetInt(420412))
        ' The member invoked on the second element may start a navigation, so the document is
        ' waited on again before it is read.
        Dim invokeResult As Object = App.ElementInvoker.InvokeMember(_htmlElement, App.ManifestDataHolder.GetString2(533387))
        ' A single DoEvents before the loop lets queued browser messages run before the first busy
        ' check.
        App.PendingEventsProcessor.DoEvents()
        While App.BrowserBusyChecker.IsBusy(AxWebBrowser1) Or (If(App.ReadyStateReader.GetReadyState(AxWebBrowser1) = App.ManifestKeyHolder.GetInt(420416), 1, 0) = App.ManifestKeyHolder.GetInt(420420))
            App.PendingEventsProcessor.DoEvents()
        End While
        ' The answer text comes from a configured tag and element index in the reloaded document,
        ' and is normalized before it is split.
        Dim cellText As String = App.TextConverter.Normalize(App.ElementTextReader.GetInnerText(App.HtmlElementIndexer.ElementAt(App.TagElementsReader.GetElementsByTagName(App.BrowserDocumentReader.GetDocument(AxWebBrowser1), App.ManifestDataHolder.GetString2(533398)), App.ManifestKeyHolder.GetInt(420424))))
        ' The separator array holds a single character built from a configured code.
        Dim separators As Char() = New Char(App.ManifestKeyHolder.GetInt(420428) - 1) {}
        separators(App.ManifestKeyHolder.GetInt(420432)) = ChrW(App.ManifestKeyHolder.GetInt(420436))
        ' If the split yields fewer parts than the configured index, the index error is not caught
        ' here and reaches the caller.
        result = App.StringConverter2.AsString(App.TextConverter.Normalize(App.StringSplitter2.Split(cellText, separators)(App.ManifestKeyHolder.GetInt(420440))))
        ' This check runs after the split, so the message case replaces a result that has already
        ' been computed.
        If App.StringComparer.CompareString(App.BodyTextReader.GetText(App.HtmlBodyReader.GetBody(App.BrowserDocumentReader.GetDocument(AxWebBrowser1))), App.ManifestDataHolder.GetString2(533403), App.ManifestKeyHolder.GetInt(420444) <> 0) = 0 Then
            Dim answer As MsgBoxResult = App.MessageBoxHelper.Show(App.ManifestDataHolder.GetString2(533414), App.ManifestKeyHolder.GetInt(420448), App.ManifestDataHolder.GetString2(533445))
            result = App.BoolTextConverter.ToText(App.ManifestKeyHolder.GetInt(420452) <> 0)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Refreshing only reloads the signatories through FillSignatories.
    ''' </summary>
    Private Sub OnRefreshClicked(ByVal sender As Object, ByVal e As EventArgs)
        FillSignatories()
    End Sub
End Class
