' Handles mouse, selection and key events for a ReoGrid worksheet hosted in a docking panel form.
' OnCellMouseDown stores the cursor position in _anchorRow and _anchorColumn, which PopupBalloon
' later offsets to place every balloon tip, and then branches on the pressed button. One button
' opens a context menu. The other can swap the clicked cell's body for an editor, show hint or
' detail balloons built from the cell's element node and the import data, or run picker dialogs
' whose results are written back into the grid. _lastCellKey records which cell got a custom body,
' so the next click can put a plain text box back there. Selection events total the selected cells
' into a label through BuildElementLabel, and OnBeforeCellKeyDown can cancel a key press that
' touches locked reference cells.
Imports unvell.ReoGrid

Partial Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Shared by every PopupBalloon call, which reapplies all of its display settings before each
    ''' show.
    ''' </summary>
    Private _balloonTip As ToolTip

    ''' <summary>
    ''' Runs every click through one outer Try, so any exception in the branches below is logged,
    ''' reported through App.SessionState and recovered instead of reaching the grid control.
    ''' Buttons that match neither comparison only update the stored cursor position.
    ''' </summary>
    Private Sub OnCellMouseDown(sender As Object, e As unvell.ReoGrid.Events.CellMouseEventArgs)
        ' Declared at method level and set to Nothing, so the Finally at the archive-list loop can
        ' test and dispose it even if the enumerator was never created.
        Dim rowEnumerator As IEnumerator = Nothing
        Try
            ' The cursor is read twice. The X reading goes into _anchorRow and the Y reading into
            ' _anchorColumn. PopupBalloon adds its offsets to these two fields, so they must be
            ' set before any balloon in this handler is shown.
            Dim cursorPoint As Point = App.CursorPositionReader.GetPosition()
            Me._anchorRow = App.XCoordinateReader.GetX(cursorPoint)
            cursorPoint = App.CursorPositionReader.GetPosition()
            Me._anchorColumn = App.YCoordinateReader.GetY(cursorPoint)
            Dim clicks As Integer = App.MouseArgsReader.GetValue(e)
            App.ManifestKeyHolder.GetInt(414204)
            If App.PressedButtonReader.GetButtons(e) = App.ManifestKeyHolder.GetInt(414208) Then
                ' A cell whose style colour equals _borderColour always gets ContextMenuStrip1 and
                ' returns before the range test below, even if it also lies inside _selectedRange.
                If App.ValueEqualsChecker.AreEqual(App.CellStyleColorReader.GetColor(App.CellStyleReader.GetStyle(App.CellArgsReader.GetCell(e))), _borderColour) Then
                    App.SessionState.ShowError(App.ManifestDataHolder.GetString2(508783))
                    App.ContextMenuShower.ShowAt(ContextMenuStrip1, App.CursorPositionReader.GetPosition())
                    Return
                End If
                ' Uses And rather than AndAlso, so the tag is read even when the position is
                ' outside _selectedRange. The tag's null test becomes a 1/0 flag that is compared
                ' with a manifest integer, so that integer decides whether empty or filled tags
                ' qualify for ContextMenuStrip3.
                If App.RangePositionChecker.ContainsPosition(_selectedRange, App.CellPositionReader.GetPosition(e)) And If(App.CellDataAccessor.GetTag(App.CellArgsReader.GetCell(e)) Is Nothing, 1, 0) = App.ManifestKeyHolder.GetInt(414212) Then
                    App.SessionState.ShowError(App.ManifestDataHolder.GetString2(508814))
                    App.ContextMenuShower.ShowAt(ContextMenuStrip3, App.CursorPositionReader.GetPosition())
                    Return
                End If
            ElseIf App.PressedButtonReader.GetButtons(e) = App.ManifestKeyHolder.GetInt(414216) Then
                ' Both conditions are turned into 1/0 flags and compared as integers. When they
                ' match, the Return below ends the handler for this column whether or not
                ' ProcessCellEdit ran. The DirectCast throws if the tag is not an ElementNode, and
                ' the outer Catch handles that.
                If App.CellColumnIndexReader.GetColumn(App.CellArgsReader.GetCell(e)) = App.ManifestKeyHolder.GetInt(414220) And If(_viewMode = App.ManifestKeyHolder.GetInt(414224), 1, 0) = App.ManifestKeyHolder.GetInt(414228) Then
                    If App.CellDataAccessor.GetTag(App.CellArgsReader.GetCell(e)) IsNot Nothing Then
                        If App.NodeCollectionCounter.GetCount(DirectCast(App.CellDataAccessor.GetTag(App.CellArgsReader.GetCell(e)), ElementNode).ChildNodes) > App.ManifestKeyHolder.GetInt(414232) Then
                            ProcessCellEdit(App.CellArgsReader.GetCell(e))
                        End If
                    End If
                    Return
                End If
                ' A non-zero comparison means _lastCellKey holds an address, so the cell given an
                ' editor on an earlier click gets a plain TextBoxCell before a new editor is
                ' chosen. _lastCellKey itself is only overwritten when a new editor is installed
                ' further down.
                If App.StringComparer.CompareString(_lastCellKey, "", App.ManifestKeyHolder.GetInt(414236) <> 0) <> 0 Then
                    App.SessionState.ShowError(App.ManifestDataHolder.GetString2(508845))
                    App.CellBodySetter.SetCellBody(App.GridAccessor.GetWorksheet(ReoGridControl1), _lastCellKey, New WebControlCS.TextBoxCell())
                End If
                ' Limits editor and balloon handling to a window of cells: rows measured from
                ' _anchorCell's row plus an offset, and columns below a limit, each as a 1/0 flag.
                ' Cells outside this window fall to the ElseIf that shows only an informational
                ' balloon.
                If If(App.RowIndexer2.GetRow(App.CellArgsReader.GetCell(e)) < App.RowIndexer2.GetRow(_anchorCell) + App.ManifestKeyHolder.GetInt(414240), 1, 0) = App.ManifestKeyHolder.GetInt(414244) And If(App.CellColumnIndexReader.GetColumn(App.CellArgsReader.GetCell(e)) < App.ManifestKeyHolder.GetInt(414248), 1, 0) = App.ManifestKeyHolder.GetInt(414252) Then
                    Dim dataType As String
                    Dim elementName As String
                    Dim node As ElementNode
                    ' In one view mode the node comes from ResolveElementNode and dataType is left
                    ' for the node block further down. In other modes the node and dataType are
                    ' both read from the cell tag by late-bound indexing.
                    If _viewMode = App.ManifestKeyHolder.GetInt(414256) Then
                        App.SessionState.ShowError(App.ManifestDataHolder.GetString2(508876))
                        node = ResolveElementNode(App.CellArgsReader.GetCell(e))
                    Else
                        App.SessionState.ShowError(App.ManifestDataHolder.GetString2(508907))
                        Dim tag As Object = App.CellDataAccessor.GetTag(App.CellArgsReader.GetCell(e))
                        ' Each argument array's length and slot index come from manifest integers.
                        ' LateIndexReader.InvokeGet performs a late-bound indexed get, so the tag
                        ' must be indexable and its item must be indexable too; any other shape
                        ' throws into the outer Catch.
                        Dim outerArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(414260) - 1) {}
                        outerArgs(App.ManifestKeyHolder.GetInt(414264)) = App.ManifestKeyHolder.GetInt(414268)
                        Dim rowItem As Object = App.LateIndexReader.InvokeGet(tag, outerArgs, Nothing)
                        Dim innerArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(414272) - 1) {}
                        innerArgs(App.ManifestKeyHolder.GetInt(414276)) = App.ManifestKeyHolder.GetInt(414280)
                        node = DirectCast(App.LateIndexReader.InvokeGet(rowItem, innerArgs, Nothing), ElementNode)
                        ' Walks the same two-level tag chain a second time with its own index
                        ' arguments to reach the entry whose DataType becomes dataType.
                        Dim rowTag As Object = App.CellDataAccessor.GetTag(App.CellArgsReader.GetCell(e))
                        Dim rowArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(414284) - 1) {}
                        rowArgs(App.ManifestKeyHolder.GetInt(414288)) = App.ManifestKeyHolder.GetInt(414292)
                        Dim rowEntry As Object = App.LateIndexReader.InvokeGet(rowTag, rowArgs, Nothing)
                        Dim entryArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(414296) - 1) {}
                        entryArgs(App.ManifestKeyHolder.GetInt(414300)) = App.ManifestKeyHolder.GetInt(414304)
                        dataType = App.StringConverter2.AsString(App.TextNormalizer.Normalize(DirectCast(App.LateIndexReader.InvokeGet(rowEntry, entryArgs, Nothing), ElementNode).DataType))
                    End If
                    ' Starts from a manifest value. It is switched to a second value only when a
                    ' hint balloon is actually shown, and the detail balloon test further down
                    ' compares it against another manifest integer.
                    Dim showDetails As Boolean = App.ManifestKeyHolder.GetInt(414308) <> 0
                    Dim items As List(Of String)
                    ' Hints are only computed for cells styled with _highlightColor2. The inner
                    ' Try logs and recovers from its own failures, so a failed hint still lets the
                    ' editor set-up below run.
                    If App.ValueEqualsChecker.AreEqual(App.CellStyleColorReader.GetColor(App.CellStyleReader.GetStyle(App.CellArgsReader.GetCell(e))), _highlightColor2) Then
                        Try
                            App.SessionState.ShowError(App.ManifestDataHolder.GetString2(508938))
                            Dim hint As String = ""
                            ' The text passed to the lookups is built from the sheet range at the
                            ' clicked cell's own address.
                            Dim selectionText As String = BuildSelectionText(App.AddressRangeResolver.GetItem(App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.ItemKeyResolver.GetAddress(App.CellArgsReader.GetCell(e))))
                            ' DisplayMode picks the lookup. One mode calls LookupFieldValue with
                            ' DefaultNumberFormat converted to an integer; any other mode calls
                            ' GetYearLabel.
                            If DisplayMode = App.ManifestKeyHolder.GetInt(414312) Then
                                App.SessionState.ShowError(App.ManifestDataHolder.GetString2(508969))
                                hint = LookupFieldValue(selectionText, App.CodeConverter.ToInteger(App.AppSettings.DefaultNumberFormat))
                            Else
                                App.SessionState.ShowError(App.ManifestDataHolder.GetString2(509000))
                                hint = GetYearLabel(selectionText)
                            End If
                            ' Only a non-empty hint is shown and changes showDetails; an empty
                            ' hint leaves both the balloon and the flag untouched.
                            If App.StringComparer.CompareString(App.StringConverter2.AsString(hint), "", App.ManifestKeyHolder.GetInt(414316) <> 0) <> 0 Then
                                showDetails = App.ManifestKeyHolder.GetInt(414320) <> 0
                                App.SessionState.ShowError(App.ManifestDataHolder.GetString2(509031))
                                PopupBalloon(hint, ReoGridControl1, CType(App.ManifestKeyHolder.GetInt(414324), ToolTipIcon), App.ManifestDataHolder.GetString2(131184), App.ManifestKeyHolder.GetInt(414328), App.ManifestKeyHolder.GetInt(414332))
                            End If
                        Catch ex As Exception
                            App.ErrorLogger.LogException(ex)
                            App.ErrorHandler.Recover()
                        End Try
                    End If
                    ' When a node exists, its DataType and ElementName replace whatever the
                    ' tag-based branch set. When it does not, both locals keep that branch's value
                    ' or Nothing.
                    If node IsNot Nothing Then
                        dataType = App.StringConverter2.AsString(App.TextNormalizer.Normalize(node.DataType))
                        elementName = App.StringConverter2.AsString(App.TextNormalizer.Normalize(node.ElementName))
                    End If
                    ' Both the node-null flag and the showDetails flag must match their manifest
                    ' integers before the detail balloon is built.
                    If If(node Is Nothing, 1, 0) = App.ManifestKeyHolder.GetInt(414336) And If(showDetails, 1, 0) = App.ManifestKeyHolder.GetInt(414340) Then
                        Dim yearKind As String = ""
                        App.SessionState.ShowError(App.ManifestDataHolder.GetString2(509064))
                        ' The detail text is built from slots holding the label name, a separator,
                        ' the data type, another separator and the footnote text from
                        ' LookupFootnoteText. Slot positions and the array length come from the
                        ' manifest.
                        Dim parts As String() = New String(App.ManifestKeyHolder.GetInt(414344) - 1) {}
                        parts(App.ManifestKeyHolder.GetInt(414348)) = node.LabelName
                        parts(App.ManifestKeyHolder.GetInt(414352)) = App.ManifestDataHolder.GetString2(58765)
                        parts(App.ManifestKeyHolder.GetInt(414356)) = node.DataType
                        parts(App.ManifestKeyHolder.GetInt(414360)) = App.ManifestDataHolder.GetString2(58765)
                        parts(App.ManifestKeyHolder.GetInt(414364)) = LookupFootnoteText(node)
                        ' The joined parts get a suffix only when the label name's comparison with
                        ' a fixed manifest string gives the expected result; otherwise an empty
                        ' string is appended.
                        Dim balloonText As String = App.StringConverter.ToText(App.StringJoiner2.Join(App.ArrayJoiner.JoinValues(parts), App.ConditionalText.IfText(App.StringComparer.CompareString(node.LabelName, App.ManifestDataHolder.GetString2(509097), App.ManifestKeyHolder.GetInt(414368) <> 0) = App.ManifestKeyHolder.GetInt(414372), App.ManifestDataHolder.GetString2(509222), "")))
                        Try
                            ' Makes the two element-name checks exclusive: once the first one
                            ' rewrites balloonText, the second is skipped.
                            Dim amountShown As Boolean = False
                            ' Compares the node's normalised element name with a normalised key.
                            ' It then checks the element name of the tag's first entry before
                            ' replacing the label text with an amount.
                            If App.StringComparer.CompareString(App.TextNormalizer.Normalize(elementName), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(463900)), App.ManifestKeyHolder.GetInt(414376) <> 0) = 0 Then
                                Dim firstTag As Object = App.CellDataAccessor.GetTag(App.CellArgsReader.GetCell(e))
                                Dim firstArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(414380) - 1) {}
                                firstArgs(App.ManifestKeyHolder.GetInt(414384)) = App.ManifestKeyHolder.GetInt(414388)
                                Dim firstEntry As Object = App.LateIndexReader.InvokeGet(firstTag, firstArgs, Nothing)
                                Dim firstEntryArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(414392) - 1) {}
                                firstEntryArgs(App.ManifestKeyHolder.GetInt(414396)) = App.ManifestKeyHolder.GetInt(414400)
                                If App.StringComparer.CompareString(DirectCast(App.LateIndexReader.InvokeGet(firstEntry, firstEntryArgs, Nothing), ElementNode).ElementName, App.ManifestDataHolder.GetString2(105699), App.ManifestKeyHolder.GetInt(414404) <> 0) = 0 Then
                                    App.SessionState.ShowError(App.ManifestDataHolder.GetString2(509388))
                                    ' The filter key yearKind depends on whether
                                    ' AppSettings.Encoding matches a fixed manifest string.
                                    If App.StringComparer.CompareString(App.AppSettings.Encoding, App.ManifestDataHolder.GetString2(21567), App.ManifestKeyHolder.GetInt(414408) <> 0) = 0 Then
                                        yearKind = App.ManifestDataHolder.GetString2(509421)
                                    Else
                                        yearKind = App.ManifestDataHolder.GetString2(16421)
                                    End If
                                    ' Replaces balloonText entirely. A prefix chosen by cmb_Year's
                                    ' selected index is followed by a fixed piece and then a
                                    ' number read from one row of an ImportData table. The filter
                                    ' for that row uses yearKind plus either DefaultDateFormat or
                                    ' DefaultNumberFormat, again chosen by cmb_Year. If Select
                                    ' returns fewer rows than the index needs, the indexing
                                    ' throws, and the Catch below still shows the label text built
                                    ' so far.
                                    balloonText = App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(509659), App.ConditionalText.IfText(App.ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = App.ManifestKeyHolder.GetInt(414412), App.ManifestDataHolder.GetString2(74323), App.ManifestDataHolder.GetString2(58431))), App.ManifestDataHolder.GetString2(509686)), App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ImportData), App.ManifestDataHolder.GetString2(12130)), App.StringConverter.ToText(App.StringJoiner2.Join(App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12716), yearKind, App.ManifestDataHolder.GetString2(42244)), App.ConditionalText.IfText(App.ComboSelectedIndexReader.GetSelectedIndex(cmb_Year) = App.ManifestKeyHolder.GetInt(414416), App.AppSettings.DefaultDateFormat, App.AppSettings.DefaultNumberFormat))))(App.ManifestKeyHolder.GetInt(414420)), App.ManifestDataHolder.GetString2(21383)))))))
                                    amountShown = True
                                End If
                            End If
                            If Not amountShown AndAlso App.StringComparer.CompareString(App.TextNormalizer.Normalize(elementName), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(509693)), App.ManifestKeyHolder.GetInt(414424) <> 0) = 0 Then
                                Dim secondTag As Object = App.CellDataAccessor.GetTag(App.CellArgsReader.GetCell(e))
                                Dim secondArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(414428) - 1) {}
                                secondArgs(App.ManifestKeyHolder.GetInt(414432)) = App.ManifestKeyHolder.GetInt(414436)
                                Dim secondEntry As Object = App.LateIndexReader.InvokeGet(secondTag, secondArgs, Nothing)
                                Dim secondEntryArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(414440) - 1) {}
                                secondEntryArgs(App.ManifestKeyHolder.GetInt(414444)) = App.ManifestKeyHolder.GetInt(414448)
                                If App.StringComparer.CompareString(DirectCast(App.LateIndexReader.InvokeGet(secondEntry, secondEntryArgs, Nothing), ElementNode).ElementName, App.ManifestDataHolder.GetString2(509764), App.ManifestKeyHolder.GetInt(414452) <> 0) = 0 Then
                                    App.SessionState.ShowError(App.ManifestDataHolder.GetString2(509815))
                                    ' yearKind is first set to a fixed string. When the Encoding
                                    ' comparison does not give the expected result, a fixed
                                    ' substring is then removed from it.
                                    yearKind = App.ManifestDataHolder.GetString2(509848)
                                    yearKind = App.StringConverter.ToText(App.ConditionalText.IfText(App.StringComparer.CompareString(App.AppSettings.Encoding, App.ManifestDataHolder.GetString2(21567), App.ManifestKeyHolder.GetInt(414456) <> 0) = App.ManifestKeyHolder.GetInt(414460), yearKind, App.StringConverter2.AsString(App.StringReplacer.Replace(yearKind, App.ManifestDataHolder.GetString2(510072), ""))))
                                    ' Builds the amount text the same way as the first check, but
                                    ' filters on DefaultNumberFormat only and passes the number
                                    ' through DoubleFormatter.
                                    balloonText = App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(510091), App.DoubleFormatter.ToText(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ImportData), App.ManifestDataHolder.GetString2(12130)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(12716), yearKind, App.ManifestDataHolder.GetString2(42244), App.AppSettings.DefaultNumberFormat))(App.ManifestKeyHolder.GetInt(414464)), App.ManifestDataHolder.GetString2(21383)))))))
                                End If
                            End If
                            App.SessionState.ShowError(App.ManifestDataHolder.GetString2(510152))
                            ' The balloon is shown here on success and again in the Catch, so the
                            ' user always sees at least the label, type and footnote text.
                            PopupBalloon(balloonText, ReoGridControl1, CType(App.ManifestKeyHolder.GetInt(414468), ToolTipIcon), App.ManifestDataHolder.GetString2(4552), App.ManifestKeyHolder.GetInt(414472), App.ManifestKeyHolder.GetInt(414476))
                        Catch ex As Exception
                            App.ErrorLogger.LogException(ex)
                            ' The exception message is reported before the fallback balloon
                            ' appears, so both the message and the base text are shown.
                            App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(510185), App.ExceptionFormatter.FormatMessage(ex)))
                            PopupBalloon(balloonText, ReoGridControl1, CType(App.ManifestKeyHolder.GetInt(414480), ToolTipIcon), App.ManifestDataHolder.GetString2(4552), App.ManifestKeyHolder.GetInt(414484), App.ManifestKeyHolder.GetInt(414488))
                            App.ErrorHandler.Recover()
                        End Try
                    End If
                    ' Editor choice follows a fixed precedence. First a FilterMap list for
                    ' dataType gives a combo box. Next, one specific data type gives a month
                    ' calendar. Last, an element name match gives a combo box listing the archive
                    ' table. Each installed editor records its address in _lastCellKey.
                    items = DirectCast(App.HashLookup.GetValue(App.AppSettings.FilterMap, dataType), List(Of String))
                    If items IsNot Nothing Then
                        App.SessionState.ShowError(App.ManifestDataHolder.GetString2(510222))
                        Dim comboCell As New WebControlCS.ComboBoxCell(items, App.ManifestKeyHolder.GetInt(414492), App.ManifestKeyHolder.GetInt(414496), App.ManifestKeyHolder.GetInt(414500) <> 0, App.CellArgsReader.GetCell(e))
                        App.CellBodySetter.SetCellBody(App.GridAccessor.GetWorksheet(ReoGridControl1), App.ItemKeyResolver.GetAddress(App.CellArgsReader.GetCell(e)), comboCell)
                        _lastCellKey = App.ItemKeyResolver.GetAddress(App.CellArgsReader.GetCell(e))
                    ElseIf App.StringComparer.CompareString(dataType, App.ManifestDataHolder.GetString2(510255), App.ManifestKeyHolder.GetInt(414504) <> 0) = 0 Then
                        App.SessionState.ShowError(App.ManifestDataHolder.GetString2(510292))
                        Dim calendarCell As New WebControlCS.MonthCalendarCell()
                        App.CellBodySetter.SetCellBody(App.GridAccessor.GetWorksheet(ReoGridControl1), App.ItemKeyResolver.GetAddress(App.CellArgsReader.GetCell(e)), calendarCell)
                        _lastCellKey = App.ItemKeyResolver.GetAddress(App.CellArgsReader.GetCell(e))
                    ElseIf App.Checks.Matches(elementName, App.ManifestDataHolder.GetString2(119540)) Then
                        App.SessionState.ShowError(App.ManifestDataHolder.GetString2(510325))
                        ' The archive list is only built when _cashFlowTable has no entry for
                        ' _reportCode; reports that do have an entry use the dialog flow below
                        ' instead.
                        If App.HashLookup.GetValue(_cashFlowTable, _reportCode) Is Nothing Then
                            items = App.StringListFactory.CreateList()
                            Dim listCell As WebControlCS.ComboBoxCell
                            Try
                                ' Collects one column value from every row of the ArchiveData
                                ' table, in row order, converting each value with KeyConverter.
                                rowEnumerator = App.EnumeratorFactory4.GetEnumerator(App.RowCollectionProvider.GetRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ArchiveData), App.ManifestDataHolder.GetString2(119540))))
                                While App.EnumeratorMoveNext.MoveNext(rowEnumerator)
                                    Dim row As DataRow = DirectCast(App.EnumeratorCurrent.GetCurrent(rowEnumerator), DataRow)
                                    App.StringListAdder.Add(items, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(102132))))
                                End While
                            Finally
                                ' Disposal goes through a type test because the non-generic
                                ' enumerator is not guaranteed to implement IDisposable.
                                If TypeOf rowEnumerator Is IDisposable Then
                                    App.ComponentDisposer.DisposeUtil(TryCast(rowEnumerator, IDisposable))
                                End If
                            End Try
                            listCell = New WebControlCS.ComboBoxCell(items, App.ManifestKeyHolder.GetInt(414508), App.ManifestKeyHolder.GetInt(414512), App.ManifestKeyHolder.GetInt(414516) <> 0, App.CellArgsReader.GetCell(e))
                            App.CellBodySetter.SetCellBody(App.GridAccessor.GetWorksheet(ReoGridControl1), App.ItemKeyResolver.GetAddress(App.CellArgsReader.GetCell(e)), listCell)
                            _lastCellKey = App.ItemKeyResolver.GetAddress(App.CellArgsReader.GetCell(e))
                        End If
                    End If
                ElseIf App.CellColumnIndexReader.GetColumn(App.CellArgsReader.GetCell(e)) = App.ManifestKeyHolder.GetInt(414520) And _viewMode = App.ManifestKeyHolder.GetInt(414524) Then
                    App.SessionState.ShowError(App.ManifestDataHolder.GetString2(510358))
                    PopupBalloon(App.ManifestDataHolder.GetString2(510391), ReoGridControl1, CType(App.ManifestKeyHolder.GetInt(414528), ToolTipIcon), App.ManifestDataHolder.GetString2(510488), App.ManifestKeyHolder.GetInt(414532), App.ManifestKeyHolder.GetInt(414536))
                End If
                ' Runs after any editor set-up above. The two dialog forms are created fresh and
                ' stored in FormRegistry. The Finally releases both and clears
                ' Frm_Opacity.FormType, and the Return stops the report-code fill below from ever
                ' running for reports listed in _cashFlowTable.
                If App.HashLookup.GetValue(_cashFlowTable, _reportCode) IsNot Nothing Then
                    App.FormRegistry.ShowControlForm = New frm_ShowCtlr()
                    App.FormRegistry.OpacityForm = New Frm_Opacity()
                    Try
                        Try
                            Dim cellKey As String = App.ItemKeyResolver.GetAddress(App.CellArgsReader.GetCell(e))
                            ' Splits the clicked address in two. rowPart is the tail starting at a
                            ' manifest offset, with length equal to the address length minus a
                            ' second manifest value. cellKey is then cut down to a leading
                            ' substring, which is joined with other strings further down to form
                            ' cell addresses.
                            Dim rowPart As String = App.SubstringExtractor.Extract(cellKey, App.ManifestKeyHolder.GetInt(414540), App.CountChecker.GetLength(cellKey) - App.ManifestKeyHolder.GetInt(414544))
                            cellKey = App.SubstringExtractor.Extract(cellKey, App.ManifestKeyHolder.GetInt(414548), App.ManifestKeyHolder.GetInt(414552))
                            ' targetColumn is the address found for one item of _cashFlowItems. It
                            ' is empty when FindCellAddressByText finds nothing, which skips the
                            ' lookup write in the third check.
                            Dim targetColumn As String = FindCellAddressByText(App.ListAccess.GetItem(_cashFlowItems, App.ManifestKeyHolder.GetInt(414556)))
                            App.SessionState.ShowError(App.ManifestDataHolder.GetString2(510497))
                            ' Value_frmReo carries the clicked cell's value into each dialog.
                            ' After each dialog it is written back into the same cell and then
                            ' re-read from the grid, so every later check starts from the cell's
                            ' current content.
                            Value_frmReo = ""
                            Value_frmReo = App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.GridCellDataReader.GetData(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.ItemKeyResolver.GetAddress(App.CellArgsReader.GetCell(e)))))))
                            ' Only rows whose numeric part exceeds a manifest constant enter any
                            ' of the three dialog checks.
                            If App.TextNumberParser.ToNumber(rowPart) > App.ManifestKeyHolder.GetConstant(414560) Then
                                ' Tests a cell whose address is cellKey joined with a fixed
                                ' manifest string, checking whether its normalised content
                                ' contains either of two keys. The three checks are independent
                                ' Ifs, so more than one dialog can run for a single click.
                                If App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.TextConverter.Normalize(App.CellDataReader.ReadContent(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(cellKey, App.ManifestDataHolder.GetString2(12221))))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(131630))) Or App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.TextConverter.Normalize(App.CellDataReader.ReadContent(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(cellKey, App.ManifestDataHolder.GetString2(12221))))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(510530))) Then
                                    App.SessionState.ShowError(App.ManifestDataHolder.GetString2(510633))
                                    ' Configures the control form with a ReportData table, sets
                                    ' its start position and TopMost flag, sets the shared
                                    ' FormType, and then runs the opacity form modally. The dialog
                                    ' result is not inspected.
                                    App.FormRegistry.ShowControlForm.SetCtrl(App.ManifestDataHolder.GetString2(131723), App.ManifestDataHolder.GetString2(510666), App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ReportData), App.ManifestDataHolder.GetString2(131723)))
                                    App.FormStartPositionSetter.Apply(App.FormRegistry.ShowControlForm, CType(App.ManifestKeyHolder.GetInt(414568), FormStartPosition))
                                    App.TopMostSetter.SetFlag(App.FormRegistry.ShowControlForm, App.ManifestKeyHolder.GetInt(414572) <> 0)
                                    Frm_Opacity.FormType = App.ManifestDataHolder.GetString2(510666)
                                    Dim firstResult As DialogResult = App.DialogRunner.Run(App.FormRegistry.OpacityForm)
                                    ' After the write-back, a second cell is filled: its address
                                    ' is the clicked address with one row-bound string swapped for
                                    ' another. It receives a column value from the ReportData row
                                    ' whose key matches Value_frmReo, and a missing row makes the
                                    ' indexing throw into the inner Catch.
                                    App.CellDataWriter.SetData(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.ItemKeyResolver.GetAddress(App.CellArgsReader.GetCell(e))), App.TextConverter.Normalize(Value_frmReo))
                                    App.RangeDataSetter.SetValue(App.AddressRangeResolver.GetItem(App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.StringReplacer.Replace(App.ItemKeyResolver.GetAddress(App.CellArgsReader.GetCell(e)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43489), rowPart), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43513), rowPart))), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ReportData), App.ManifestDataHolder.GetString2(131723)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(131761), Value_frmReo, App.ManifestDataHolder.GetString2(12688)))(App.ManifestKeyHolder.GetInt(414576)), App.ManifestDataHolder.GetString2(131780))))
                                    Value_frmReo = App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.GridCellDataReader.GetData(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.ItemKeyResolver.GetAddress(App.CellArgsReader.GetCell(e)))))))
                                End If
                                ' Reuses the same dialog instances created above. The address
                                ' substitution runs in the opposite direction to the first check,
                                ' and different key and value columns are read.
                                If App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.TextConverter.Normalize(App.CellDataReader.ReadContent(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(cellKey, App.ManifestDataHolder.GetString2(12221))))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(131803))) Then
                                    App.SessionState.ShowError(App.ManifestDataHolder.GetString2(510683))
                                    App.FormRegistry.ShowControlForm.SetCtrl(App.ManifestDataHolder.GetString2(131888), App.ManifestDataHolder.GetString2(510666), App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ReportData), App.ManifestDataHolder.GetString2(131723)))
                                    App.FormStartPositionSetter.Apply(App.FormRegistry.ShowControlForm, CType(App.ManifestKeyHolder.GetInt(414580), FormStartPosition))
                                    App.TopMostSetter.SetFlag(App.FormRegistry.ShowControlForm, App.ManifestKeyHolder.GetInt(414584) <> 0)
                                    Frm_Opacity.FormType = App.ManifestDataHolder.GetString2(510666)
                                    Dim secondResult As DialogResult = App.DialogRunner.Run(App.FormRegistry.OpacityForm)
                                    App.CellDataWriter.SetData(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.ItemKeyResolver.GetAddress(App.CellArgsReader.GetCell(e))), App.TextConverter.Normalize(Value_frmReo))
                                    App.RangeDataSetter.SetValue(App.AddressRangeResolver.GetItem(App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.StringReplacer.Replace(App.ItemKeyResolver.GetAddress(App.CellArgsReader.GetCell(e)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43513), rowPart), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43489), rowPart))), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ReportData), App.ManifestDataHolder.GetString2(131723)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(131917), Value_frmReo, App.ManifestDataHolder.GetString2(12688)))(App.ManifestKeyHolder.GetInt(414588)), App.ManifestDataHolder.GetString2(131944))))
                                    Value_frmReo = App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.GridCellDataReader.GetData(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.ItemKeyResolver.GetAddress(App.CellArgsReader.GetCell(e)))))))
                                End If
                                ' The third check shows the ArchiveData table. Instead of a report
                                ' lookup, it copies an upper-cased mapping from
                                ' AppSettings.LookupTable into targetColumn on the clicked row, or
                                ' empties that cell when no mapping exists.
                                If App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.TextConverter.Normalize(App.CellDataReader.ReadContent(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(cellKey, App.ManifestDataHolder.GetString2(12221))))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(510716))) Then
                                    App.SessionState.ShowError(App.ManifestDataHolder.GetString2(510819))
                                    App.FormRegistry.ShowControlForm.SetCtrl(App.ManifestDataHolder.GetString2(119540), App.ManifestDataHolder.GetString2(510666), App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ArchiveData), App.ManifestDataHolder.GetString2(119540)))
                                    App.FormStartPositionSetter.Apply(App.FormRegistry.ShowControlForm, CType(App.ManifestKeyHolder.GetInt(414592), FormStartPosition))
                                    App.TopMostSetter.SetFlag(App.FormRegistry.ShowControlForm, App.ManifestKeyHolder.GetInt(414596) <> 0)
                                    Frm_Opacity.FormType = App.ManifestDataHolder.GetString2(510666)
                                    Dim thirdResult As DialogResult = App.DialogRunner.Run(App.FormRegistry.OpacityForm)
                                    App.CellDataWriter.SetData(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.ItemKeyResolver.GetAddress(App.CellArgsReader.GetCell(e))), App.TextConverter.Normalize(Value_frmReo))
                                    If App.StringComparer.CompareString(targetColumn, "", App.ManifestKeyHolder.GetInt(414600) <> 0) <> 0 Then
                                        App.SessionState.ShowError(App.ManifestDataHolder.GetString2(510852))
                                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.HashLookup.GetValue(App.AppSettings.LookupTable, App.TextNormalizer.Normalize(Value_frmReo))))), "", App.ManifestKeyHolder.GetInt(414604) <> 0) <> 0 Then
                                            App.CellDataWriter.SetData(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(targetColumn, rowPart)), App.UpperCaseConverter.ReadValue(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.HashLookup.GetValue(App.AppSettings.LookupTable, App.TextNormalizer.Normalize(Value_frmReo)))))))
                                        Else
                                            App.CellDataWriter.SetData(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(targetColumn, rowPart)), "")
                                        End If
                                    End If
                                    ' Cleared so a value from this check does not carry past the
                                    ' dialog flow.
                                    Value_frmReo = ""
                                End If
                            End If
                        Catch ex As Exception
                            App.ErrorLogger.LogException(ex)
                            App.ErrorHandler.Recover()
                        End Try
                        Return
                    Finally
                        App.CommandDisposer.Release(App.FormRegistry.ShowControlForm)
                        App.CommandDisposer.Release(App.FormRegistry.OpacityForm)
                        Frm_Opacity.FormType = ""
                    End Try
                End If
                ' Reports whose normalised code matches a fixed key copy the clicked cell's value
                ' into a block of cells through FillCellRange. The start row is the clicked row
                ' plus an offset. In one view mode the start column is taken from _selectedRange's
                ' start; in other modes it comes from the clicked cell. The fill flag comes from a
                ' separate manifest value in each branch.
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.TextConverter.Normalize(_reportCode)), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(329645)), App.ManifestKeyHolder.GetInt(414608) <> 0) = 0 Then
                    App.SessionState.ShowError(App.ManifestDataHolder.GetString2(510885))
                    Dim fillAll As Boolean
                    Dim startPosition As CellPosition
                    If _viewMode = App.ManifestKeyHolder.GetInt(414612) Then
                        Dim startRow As Integer = App.RowIndexer2.GetRow(App.CellArgsReader.GetCell(e)) + App.ManifestKeyHolder.GetInt(414616)
                        startPosition = App.RangeCornerReader.GetStart(_selectedRange)
                        Dim startColumn As Integer = App.GridPositionReader.GetColumn(startPosition) + App.ManifestKeyHolder.GetInt(414620)
                        fillAll = App.ManifestKeyHolder.GetInt(414624) <> 0
                        FillCellRange(startRow, startColumn, fillAll, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.GridCellDataReader.GetData(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.ItemKeyResolver.GetAddress(App.CellArgsReader.GetCell(e)))))))
                    Else
                        Dim startRow As Integer = App.RowIndexer2.GetRow(App.CellArgsReader.GetCell(e)) + App.ManifestKeyHolder.GetInt(414628)
                        startPosition = App.CellAddressor.GetPosition(App.CellArgsReader.GetCell(e))
                        Dim startColumn As Integer = App.GridPositionReader.GetColumn(startPosition) + App.ManifestKeyHolder.GetInt(414632)
                        fillAll = App.ManifestKeyHolder.GetInt(414636) <> 0
                        FillCellRange(startRow, startColumn, fillAll, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.GridCellDataReader.GetData(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.ItemKeyResolver.GetAddress(App.CellArgsReader.GetCell(e)))))))
                    End If
                End If
            End If
        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(510918), App.ExceptionFormatter.FormatMessage(ex)))
            App.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Reapplies the active, title, icon, balloon and show-always settings on every call. It then
    ''' shows the message over App.FormRegistry.MdiForm at the stored cursor reading plus the two
    ''' offsets, with the defaults adding 20 on each axis, and a display time taken from the
    ''' manifest.
    ''' </summary>
    Public Sub PopupBalloon(_Message As String, _Control As Control, Optional _TipIcon As ToolTipIcon = ToolTipIcon.Info, Optional _TipTitle As String = "Input Validation Error..!!", Optional addXaXIS As Integer = 20, Optional addyaXIS As Integer = 20)
        App.ToolTipActiveSetter.SetFlag(_balloonTip, App.ManifestKeyHolder.GetInt(414640) <> 0)
        App.ToolTipTextSetter.SetTitle(_balloonTip, _TipTitle)
        App.ToolTipIconSetter.SetIcon(_balloonTip, _TipIcon)
        App.ToolTipBalloonSetter.SetFlag(_balloonTip, App.ManifestKeyHolder.GetInt(414644) <> 0)
        App.ShowAlwaysSetter.SetFlag(_balloonTip, App.ManifestKeyHolder.GetInt(414648) <> 0)
        App.ToolTipPresenter.Show(_balloonTip, _Message, App.FormRegistry.MdiForm, _anchorRow + addXaXIS, _anchorColumn + addyaXIS, App.ManifestKeyHolder.GetInt(414652))
    End Sub

    ''' <summary>
    ''' Empties every cell in _selectedRange. _isDirty takes one manifest value just before each
    ''' SetData and another just after, so the first value holds only while a write is in progress.
    ''' In one view mode each cleared cell also receives a fresh tag object from
    ''' ListFactory.CreateStyle.
    ''' </summary>
    Private Sub ClearSelectedCells()
        Dim cellEnumerator As IEnumerator(Of Cell) = Nothing
        Try
            cellEnumerator = App.CellEnumeratorFactory.GetEnumerator(App.CellCollector.GetCells(_selectedRange))
            While App.EnumeratorMoveNext.MoveNext(cellEnumerator)
                Dim currentCell As Cell = App.EnumeratedCellReader.GetCurrent(cellEnumerator)
                _isDirty = App.ManifestKeyHolder.GetInt(414656) <> 0
                App.CellDataWriter.SetData(currentCell, "")
                _isDirty = App.ManifestKeyHolder.GetInt(414660) <> 0
                If _viewMode = App.ManifestKeyHolder.GetInt(414664) Then
                    App.CellTagSetter.SetTag(currentCell, App.ListFactory.CreateStyle())
                End If
            End While
        Finally
            If cellEnumerator IsNot Nothing Then
                App.ComponentDisposer.DisposeUtil(cellEnumerator)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Totals the numeric content of every cell in the range and writes a template filled with the
    ''' cell count and the total into lblVal. Any unparsable cell throws, and the label then keeps
    ''' its previous text.
    ''' </summary>
    Private Sub BuildElementLabel(range As ReferenceRange)
        Dim total As Decimal
        Dim cellEnumerator As IEnumerator(Of Cell) = Nothing
        Try
            total = 0D
            Dim currentCell As Cell
            Dim cellValue As Double
            Try
                cellEnumerator = App.CellEnumeratorFactory.GetEnumerator(App.CellCollector.GetCells(range))
                While App.EnumeratorMoveNext.MoveNext(cellEnumerator)
                    currentCell = App.EnumeratedCellReader.GetCurrent(cellEnumerator)
                    ' The running total is converted to Double and added to, then converted back
                    ' to Decimal on each step. A sum outside Decimal's range makes New Decimal
                    ' throw, which the outer Catch handles. Example: after cells 2 and 3.5 the
                    ' total is 5.5, and a third cell of 1 makes it 6.5.
                    Dim runningTotal As Double = App.DecimalAccessor.ToDouble(total)
                    ' Each cell's content is cleaned and converted to a number, then passed
                    ' through NumberFormatter with a fixed format and converted again, so the
                    ' formatted value is what gets added.
                    cellValue = App.NumberConverter.Format(App.SessionState.Clean(App.CellDataReader.ReadContent(currentCell)))
                    total = New Decimal(runningTotal + App.NumberConverter.Format(App.NumberFormatter.FormatValue(cellValue, App.ManifestDataHolder.GetString2(58274))))
                End While
            Finally
                If cellEnumerator IsNot Nothing Then
                    App.ComponentDisposer.DisposeUtil(cellEnumerator)
                End If
            End Try
            Dim targetLabel As Label = lblVal
            Dim template As String = App.ManifestDataHolder.GetString2(510959)
            ' Enumerates the range a second time only to count its cells, empty ones included, so
            ' the count can exceed the number of cells that added to the total.
            Dim cellCount As Integer = Enumerable.ToArray(Of Cell)(App.CellCollector.GetCells(range)).Length
            App.LabelTextSetter.SetText(targetLabel, App.FilterBuilder2.BuildFilter(template, App.IndexBoxer.ToText(cellCount), App.ManifestDataHolder.GetString2(510976), App.CellValueFormatter.ToText(total)))
        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
        End Try
    End Sub

    Private Sub ResetHint(text As String)
    End Sub

    ''' <summary>
    ''' Runs while a selection is still changing. The label is always cleared first, so an empty
    ''' range leaves it blank.
    ''' </summary>
    Public Sub SelectionRangeChanging(sender As Object, e As unvell.ReoGrid.Events.RangeEventArgs)
        App.LabelTextSetter.SetText(lblVal, "")
        Dim position As RangePosition = App.RangeArgsReader.GetRange(e)
        If Not App.PositionEmptyChecker.IsEmpty(position) Then
            BuildElementLabel(App.PositionRangeResolver.GetItem(App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.RangeArgsReader.GetRange(e)))
        End If
    End Sub

    ''' <summary>
    ''' Clears Label1 and SelectionRange on every change. A non-empty range refreshes the totals and
    ''' stores the new range in SelectionRange, then returns. An empty range instead resolves the
    ''' element node at the range's start, using the same two routes as OnCellMouseDown, with
    ''' failures logged.
    ''' </summary>
    Public Sub SelectionRangeChanged(sender As Object, e As unvell.ReoGrid.Events.RangeEventArgs)
        App.LabelTextSetter.SetText(Label1, "")
        SelectionRange = Nothing
        Dim position As RangePosition = App.RangeArgsReader.GetRange(e)
        If Not App.PositionEmptyChecker.IsEmpty(position) Then
            BuildElementLabel(App.PositionRangeResolver.GetItem(App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.RangeArgsReader.GetRange(e)))
            SelectionRange = App.PositionRangeResolver.GetItem(App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.RangeArgsReader.GetRange(e))
            Return
        End If
        If _viewMode = App.ManifestKeyHolder.GetInt(414668) Then
            Try
                Dim sheetCells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                position = App.RangeArgsReader.GetRange(e)
                Dim node As ElementNode = ResolveElementNode(App.PositionCellReader.GetCell(sheetCells, App.RangeStartPosReader.GetStart(position)))
            Catch ex As Exception
                App.ErrorLogger.LogException(ex)
                App.ErrorHandler.Recover()
            End Try
        Else
            Try
                Dim sheetCells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                position = App.RangeArgsReader.GetRange(e)
                Dim tag As Object = App.CellDataAccessor.GetTag(App.PositionCellReader.GetCell(sheetCells, App.RangeStartPosReader.GetStart(position)))
                Dim outerArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(414672) - 1) {}
                outerArgs(App.ManifestKeyHolder.GetInt(414676)) = App.ManifestKeyHolder.GetInt(414680)
                Dim rowItem As Object = App.LateIndexReader.InvokeGet(tag, outerArgs, Nothing)
                Dim innerArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(414684) - 1) {}
                innerArgs(App.ManifestKeyHolder.GetInt(414688)) = App.ManifestKeyHolder.GetInt(414692)
                Dim node As ElementNode = DirectCast(App.LateIndexReader.InvokeGet(rowItem, innerArgs, Nothing), ElementNode)
            Catch ex As Exception
                App.ErrorLogger.LogException(ex)
                App.ErrorHandler.Recover()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' For one key code, reloads grid data first and then reads the current selection. It keeps the
    ''' selected cells that pass the cached predicate, projects them with the cached selector, and
    ''' compares their addresses with ReferenceCells. A match on a locked reference cell cancels the
    ''' key press.
    ''' </summary>
    Private Sub OnBeforeCellKeyDown(sender As Object, e As unvell.ReoGrid.Events.BeforeCellKeyDownEventArgs)
        If App.EventKeyCodeGetter.GetKeyCode(e) = App.ManifestKeyHolder.GetInt(414696) Then
            LoadGridData()
            Dim selectedCells As Worksheet.CellCollection = App.CellCollector.GetCells(App.PositionRangeResolver.GetItem(App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.SheetSelectionRangeReader.GetSelection(App.GridAccessor.GetWorksheet(ReoGridControl1))))
            Dim predicate As Func(Of Cell, Boolean) = AddressOf CellSelectorCache.Instance.HasNonEmptyValueY
            Dim filtered As IEnumerable(Of Cell) = Enumerable.Where(Of Cell)(selectedCells, predicate)
            Dim selector As Func(Of Cell, Cell) = AddressOf CellSelectorCache.Instance.IdentityCell56
            Dim editedCells As List(Of Cell) = Enumerable.ToList(Of Cell)(Enumerable.Select(Of Cell, Cell)(filtered, selector))
            If App.ListCounter3.GetCount(editedCells) > App.ManifestKeyHolder.GetInt(414700) Then
                ' Loop bounds and step come from manifest integers. Exit For leaves only the inner
                ' loop, so the remaining edited cells are still compared, and setting cancel again
                ' only repeats the same value.
                For i As Integer = App.ManifestKeyHolder.GetInt(414708) To App.ListCounter3.GetCount(editedCells) - App.ManifestKeyHolder.GetInt(414704) Step App.ManifestKeyHolder.GetInt(414732)
                    For j As Integer = App.ManifestKeyHolder.GetInt(414716) To App.ListCounter3.GetCount(ReferenceCells) - App.ManifestKeyHolder.GetInt(414712) Step App.ManifestKeyHolder.GetInt(414728)
                        If App.StringComparer.CompareString(App.CellAddressReader.GetAddress(App.CellListReader.GetItem(editedCells, i)), App.CellAddressReader.GetAddress(App.CellListReader.GetItem(ReferenceCells, j)), App.ManifestKeyHolder.GetInt(414720) <> 0) = 0 Then
                            If App.CellReadOnlyChecker.IsLocked(App.CellListReader.GetItem(ReferenceCells, j)) Then
                                App.EventCancelSetter.SetCancel(e, App.ManifestKeyHolder.GetInt(414724) <> 0)
                                Exit For
                            End If
                        End If
                    Next
                Next
            End If
        End If
    End Sub
End Class
