' Fills a spreadsheet held in ExcelObj from one tree-grid node and then formats it, and writes
' per-row cell text for the chosen row layout. SetForm is the main path. It stores the dataset and
' column index, shows a wait form, opens the remote connection and reads the node's cells into
' labels. It then picks one of three row modes from the node's text, writes and styles a header,
' exports each child node, sizes and locks ranges, and styles rows for the chosen mode.
' WriteReportRows reads the mode flags and _errorCount that this state holds, so it writes nothing
' until _hasDetailRows or _hasSummaryRows has been set.
Imports App
Imports RemoteClass
Imports System.Reflection

Partial Public Class frm_FillTouple
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes joined text into fixed columns of every row from a key-given start row up to
    ''' AppSettings.ScrollOffsetY, using the detail layout (four columns) or, failing that, the
    ''' summary layout (one column); with neither flag set it writes nothing. Any exception is
    ''' logged and handed to ErrorHandler.Recover with no message shown, and rows already written
    ''' stay written.
    ''' </summary>
    Private Sub WriteReportRows()
        Try
            ' The address value starts from one key constant and is replaced only when _errorCount
            ' equals one of five key integers; the first match wins. For example, an _errorCount
            ' that matches none of them keeps the default from key 279156, and that one value is
            ' then appended to every detail row below.
            Dim TuppleIDCelAddress As Double = ManifestKeyHolder.GetConstant(279156)
            If _errorCount = ManifestKeyHolder.GetInt(279164) Then
                TuppleIDCelAddress = ManifestKeyHolder.GetConstant(279168)
            ElseIf _errorCount = ManifestKeyHolder.GetInt(279176) Then
                TuppleIDCelAddress = ManifestKeyHolder.GetConstant(279180)
            ElseIf _errorCount = ManifestKeyHolder.GetInt(279188) Then
                TuppleIDCelAddress = ManifestKeyHolder.GetConstant(279192)
            ElseIf _errorCount = ManifestKeyHolder.GetInt(279200) Then
                TuppleIDCelAddress = ManifestKeyHolder.GetConstant(279204)
            ElseIf _errorCount = ManifestKeyHolder.GetInt(279212) Then
                TuppleIDCelAddress = ManifestKeyHolder.GetConstant(279216)
            End If
            Dim row As Integer
            If _hasDetailRows Then
                ' Start row, upper bound and step all come from outside this loop, so the number
                ' of rows touched depends on AppSettings.ScrollOffsetY at call time.
                For row = ManifestKeyHolder.GetInt(279224) To AppSettings.ScrollOffsetY Step ManifestKeyHolder.GetInt(279352)
                    ' Guard on the key column: when its text compares equal (result 0) to an empty
                    ' string, Exit Sub ends the whole method, not just the loop, so the first
                    ' blank row stops all writing and the later formatting branch is skipped for
                    ' that row.
                    If App.StringComparer.CompareString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)))), "", ManifestKeyHolder.GetInt(279228) <> 0) = 0 Then
                        Exit Sub
                    End If
                    ' Each of the four detail columns gets the same treatment. The range is
                    ' addressed as column text plus the row number, and its value is a six-piece
                    ' string: three fixed pieces, the row number twice and the formatted address,
                    ' placed at indices read from ManifestKeyHolder.
                    Dim firstRange As OWC11.Range = RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))
                    ' VB sizes the array by its upper bound, so the key value minus one gives an
                    ' array whose length equals the key value; any index key at or above that
                    ' length throws and lands in the Catch below.
                    Dim firstParts As String() = New String(ManifestKeyHolder.GetInt(279232) - 1) {}
                    firstParts(ManifestKeyHolder.GetInt(279236)) = ManifestDataHolder.GetString2(43787)
                    firstParts(ManifestKeyHolder.GetInt(279240)) = IndexFormatter.ToText(row)
                    firstParts(ManifestKeyHolder.GetInt(279244)) = ManifestDataHolder.GetString2(134309)
                    firstParts(ManifestKeyHolder.GetInt(279248)) = IndexFormatter.ToText(row)
                    firstParts(ManifestKeyHolder.GetInt(279252)) = ManifestDataHolder.GetString2(134306)
                    firstParts(ManifestKeyHolder.GetInt(279256)) = DoubleFormatter.Format(TuppleIDCelAddress)
                    ' The joined pieces are written as one value into the single cell range; the
                    ' column string and fixed pieces differ for each column, but the shared fixed
                    ' piece at 134306 and the address stay the same.
                    RangeValueWriter.SetRangeValues(firstRange, ArrayJoiner.JoinValues(firstParts))
                    Dim secondRange As OWC11.Range = RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3176), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))
                    Dim secondParts As String() = New String(ManifestKeyHolder.GetInt(279260) - 1) {}
                    secondParts(ManifestKeyHolder.GetInt(279264)) = ManifestDataHolder.GetString2(134314)
                    secondParts(ManifestKeyHolder.GetInt(279268)) = IndexFormatter.ToText(row)
                    secondParts(ManifestKeyHolder.GetInt(279272)) = ManifestDataHolder.GetString2(134319)
                    secondParts(ManifestKeyHolder.GetInt(279276)) = IndexFormatter.ToText(row)
                    secondParts(ManifestKeyHolder.GetInt(279280)) = ManifestDataHolder.GetString2(134306)
                    secondParts(ManifestKeyHolder.GetInt(279284)) = DoubleFormatter.Format(TuppleIDCelAddress)
                    RangeValueWriter.SetRangeValues(secondRange, ArrayJoiner.JoinValues(secondParts))
                    Dim thirdRange As OWC11.Range = RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))
                    Dim thirdParts As String() = New String(ManifestKeyHolder.GetInt(279288) - 1) {}
                    thirdParts(ManifestKeyHolder.GetInt(279292)) = ManifestDataHolder.GetString2(134324)
                    thirdParts(ManifestKeyHolder.GetInt(279296)) = IndexFormatter.ToText(row)
                    thirdParts(ManifestKeyHolder.GetInt(279300)) = ManifestDataHolder.GetString2(134329)
                    thirdParts(ManifestKeyHolder.GetInt(279304)) = IndexFormatter.ToText(row)
                    thirdParts(ManifestKeyHolder.GetInt(279308)) = ManifestDataHolder.GetString2(134306)
                    thirdParts(ManifestKeyHolder.GetInt(279312)) = DoubleFormatter.Format(TuppleIDCelAddress)
                    RangeValueWriter.SetRangeValues(thirdRange, ArrayJoiner.JoinValues(thirdParts))
                    Dim fourthRange As OWC11.Range = RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44542), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))
                    Dim fourthParts As String() = New String(ManifestKeyHolder.GetInt(279316) - 1) {}
                    fourthParts(ManifestKeyHolder.GetInt(279320)) = ManifestDataHolder.GetString2(44263)
                    fourthParts(ManifestKeyHolder.GetInt(279324)) = IndexFormatter.ToText(row)
                    fourthParts(ManifestKeyHolder.GetInt(279328)) = ManifestDataHolder.GetString2(134334)
                    fourthParts(ManifestKeyHolder.GetInt(279332)) = IndexFormatter.ToText(row)
                    fourthParts(ManifestKeyHolder.GetInt(279336)) = ManifestDataHolder.GetString2(134306)
                    fourthParts(ManifestKeyHolder.GetInt(279340)) = DoubleFormatter.Format(TuppleIDCelAddress)
                    RangeValueWriter.SetRangeValues(fourthRange, ArrayJoiner.JoinValues(fourthParts))

                    ' Two _errorCount values select number format 45514 and every other value
                    ' selects 134339. The same four column ranges written above are fetched again
                    ' here rather than reused from the variables.
                    If _errorCount = ManifestKeyHolder.GetInt(279344) Or _errorCount = ManifestKeyHolder.GetInt(279348) Then
                        NumberFormatSetter.SetFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(45514))
                        NumberFormatSetter.SetFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3176), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(45514))
                        NumberFormatSetter.SetFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(45514))
                        NumberFormatSetter.SetFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44542), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(45514))
                    Else
                        NumberFormatSetter.SetFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(134339))
                        NumberFormatSetter.SetFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3176), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(134339))
                        NumberFormatSetter.SetFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(134339))
                        NumberFormatSetter.SetFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44542), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(134339))
                    End If

                Next

            ElseIf _hasSummaryRows Then

                ' Summary layout: the same blank-key guard and bounds pattern as the detail loop,
                ' but with its own keys for start and step.
                For row = ManifestKeyHolder.GetInt(279356) To AppSettings.ScrollOffsetY Step ManifestKeyHolder.GetInt(279416)
                    If App.StringComparer.CompareString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)))), "", ManifestKeyHolder.GetInt(279360) <> 0) = 0 Then
                        Exit Sub
                    End If
                    ' Only one column is written per summary row; its value joins five fixed
                    ' pieces, each followed by the row number, so the row appears five times in
                    ' the text.
                    Dim summaryRange As OWC11.Range = RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44548), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))
                    Dim summaryParts As String() = New String(ManifestKeyHolder.GetInt(279364) - 1) {}
                    summaryParts(ManifestKeyHolder.GetInt(279368)) = ManifestDataHolder.GetString2(62194)
                    summaryParts(ManifestKeyHolder.GetInt(279372)) = IndexFormatter.ToText(row)
                    summaryParts(ManifestKeyHolder.GetInt(279376)) = ManifestDataHolder.GetString2(62199)
                    summaryParts(ManifestKeyHolder.GetInt(279380)) = IndexFormatter.ToText(row)
                    summaryParts(ManifestKeyHolder.GetInt(279384)) = ManifestDataHolder.GetString2(62204)
                    summaryParts(ManifestKeyHolder.GetInt(279388)) = IndexFormatter.ToText(row)
                    summaryParts(ManifestKeyHolder.GetInt(279392)) = ManifestDataHolder.GetString2(44235)
                    summaryParts(ManifestKeyHolder.GetInt(279396)) = IndexFormatter.ToText(row)
                    summaryParts(ManifestKeyHolder.GetInt(279400)) = ManifestDataHolder.GetString2(44240)
                    summaryParts(ManifestKeyHolder.GetInt(279404)) = IndexFormatter.ToText(row)
                    RangeValueWriter.SetRangeValues(summaryRange, ArrayJoiner.JoinValues(summaryParts))
                    ' Same two-way format choice as the detail branch, applied to the one summary
                    ' column.
                    If _errorCount = ManifestKeyHolder.GetInt(279408) Or _errorCount = ManifestKeyHolder.GetInt(279412) Then
                        NumberFormatSetter.SetFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44548), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(45514))
                    Else
                        NumberFormatSetter.SetFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44548), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(134339))
                    End If

                Next

            End If

        Catch ex As Exception
            ' Errors are only logged and recovered from here; the caller gets no exception and no
            ' indication of how many rows were written.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try

    End Sub

    ''' <summary>
    ''' Loads the form for one tree-grid node. Node must have a parent, since Node.Parent's cells
    ''' are read further down. ds and ColIndx are kept in fields for use by other members of the
    ''' form.
    ''' </summary>
    Public Sub SetForm(ByVal Node As AdvancedDataGridView.TreeGridNode, ByVal ds As DataSet, ByVal ColIndx As Integer)
        _dataSet = ds
        _columnIndex2 = ColIndx
        ' The wait form is stored in AppSettings so the close at the end of this method targets
        ' the same instance.
        AppSettings.WaitForm = New frm_wait
        FormShower.ShowForm(AppSettings.WaitForm)
        PendingEventsProcessor.Run()
        ' Index loading and the remote connection come before any node data is read, so later
        ' calls such as ExistsInDatabase and LoadFilteredData run after both are in place.
        LoadColumnIndexes()
        LoadFilterIndexes()
        _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(AppSettings.ReportFileName, AppSettings.UserName, ManifestDataHolder.GetString2(45517)), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(279420))
        AppSettings.SelectedNode = Node
        Dim nodeCells As Object = NodeAccessor.GetCells(Node)
        Dim idArgs As Object() = New Object(ManifestKeyHolder.GetInt(279424) - 1) {}
        idArgs(ManifestKeyHolder.GetInt(279428)) = ManifestKeyHolder.GetInt(279432)
        LabelTextSetter.SetText(IdLabel, KeyConverter.ToKey(App.LateIndexReader.InvokeGet(nodeCells, idArgs, Nothing)))
        ' The node's code cell is upper-cased before the lookup in _allowedCodes; codes not in the
        ' list build the year combo, while listed codes only set grp_year's visibility from a key.
        If Not ListContainsChecker.Contains(_allowedCodes, UpperCaseConverter.ReadValue(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Node.Cells, ManifestKeyHolder.GetInt(279436)))))) Then
            InitializeYearCombo()
        Else
            VisibilitySetter.SetState(grp_year, ManifestKeyHolder.GetInt(279440) <> 0)
        End If

        ' The three text checks are exclusive and tried in order, so a node whose normalized text
        ' matches the first pattern never reaches the others. Only one flag is assigned; the other
        ' two keep whatever values they already held.
        If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Node.Cells, ManifestKeyHolder.GetInt(279444))))), ManifestDataHolder.GetString2(323141)) Then
            _hasDetailRows = ManifestKeyHolder.GetInt(279448) <> 0
        ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Node.Cells, ManifestKeyHolder.GetInt(279452))))), ManifestDataHolder.GetString2(323269)) Then
            _hasSummaryRows = ManifestKeyHolder.GetInt(279456) <> 0
        ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Node.Cells, ManifestKeyHolder.GetInt(279460))))), ManifestDataHolder.GetString2(323208)) Then
            _hasTotalRows = ManifestKeyHolder.GetInt(279464) <> 0
            ' Only the total-row mode fills sheet rows immediately; the detail and summary modes
            ' are handled by the styling loops later in this method.
            FillSheetRows()
        End If

        LabelTextSetter.SetText(lbl_Name, KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Node.Cells, ManifestKeyHolder.GetInt(279468)))))

        Dim parentCells As Object = NodeAccessor.GetCells(Node.Parent)
        Dim parentArgs As Object() = New Object(ManifestKeyHolder.GetInt(279472) - 1) {}
        parentArgs(ManifestKeyHolder.GetInt(279476)) = ManifestKeyHolder.GetInt(279480)
        Dim currentRow As Integer
        Dim headerColumn As Integer
        Dim labelWidth As Object
        Dim yearLocation As Point
        If ExistsInDatabase(NumberConverter.Format(KeyConverter.ToKey(App.LateIndexReader.InvokeGet(parentCells, parentArgs, Nothing)))) Then
            _isDirty = ManifestKeyHolder.GetInt(279484) <> 0
            VisibilitySetter.SetState(GroupBox1, ManifestKeyHolder.GetInt(279488) <> 0)
            labelWidth = ControlWidth.Measure(lbl_Name)
            ' The X position of GroupBox1 is derived from the measured width of lbl_Name combined
            ' with a key value, so a longer name moves the box further right; Y comes from a key.
            LocationSetter.SetLocation(GroupBox1, New Point(IntConverter.ToInteger(StringJoiner.Join(labelWidth, ManifestKeyHolder.GetInt(279492))), ManifestKeyHolder.GetInt(279496)))
            yearLocation = ControlLocationReader.GetLocation(grp_year)
            ' grp_year keeps its current X and only its Y changes.
            LocationSetter.SetLocation(grp_year, New Point(XCoordinateReader.GetX(yearLocation), ManifestKeyHolder.GetInt(279500)))
            Dim documentCells As Object = NodeAccessor.GetCells(Node.Parent)
            Dim documentArgs As Object() = New Object(ManifestKeyHolder.GetInt(279504) - 1) {}
            documentArgs(ManifestKeyHolder.GetInt(279508)) = ManifestKeyHolder.GetInt(279512)
            ' The ID is read from Node.Parent again, using a separate argument array built from
            ' its own keys, and is passed to RefreshCategories.
            RefreshCategories(NumberConverter.Format(KeyConverter.ToKey(App.LateIndexReader.InvokeGet(documentCells, documentArgs, Nothing))))
        End If
        Dim chield As AdvancedDataGridView.TreeGridNode
        Dim styleValue As Object
        Dim nodeEnumerator As IEnumerator(Of AdvancedDataGridView.TreeGridNode) = Nothing
        Try
            headerColumn = ManifestKeyHolder.GetInt(279516)
            ' A worksheet item chosen by a key index receives a late-bound property set, with the
            ' member name and argument both taken from ManifestDataHolder and ManifestKeyHolder;
            ' the two trailing flags also come from keys.
            Dim columnsItem As Object = ComInvoker.GetItem(WorksheetRangeReader.Resolve(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(279520), ValueUnwrapper.GetObject(Missing.Value))
            Dim methodName As String = ManifestDataHolder.GetString2(43724)
            Dim callArgs As Object() = New Object(ManifestKeyHolder.GetInt(279524) - 1) {}
            callArgs(ManifestKeyHolder.GetInt(279528)) = ManifestKeyHolder.GetInt(279532)
            LateComplexSetter.InvokeSet(columnsItem, Nothing, methodName, callArgs, Nothing, Nothing, ManifestKeyHolder.GetInt(279536) <> 0, ManifestKeyHolder.GetInt(279540) <> 0)
            ' Header block: every call below addresses the column given by headerColumn, converted
            ' to a letter, and a row read from a key. The cell gets its text, font size, colour,
            ' font style, fill, row height, border colour and vertical alignment one by one.
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(headerColumn)), IndexFormatter.ToText(ManifestKeyHolder.GetInt(279544))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ManifestDataHolder.GetString2(128631))
            RangeFontSizeSetter.SetSize(FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(headerColumn)), IndexFormatter.ToText(ManifestKeyHolder.GetInt(279548))), ValueUnwrapper.GetObject(Missing.Value))), ManifestKeyHolder.GetConstant(279552))
            FontColorSetter.SetColor(FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(headerColumn)), IndexFormatter.ToText(ManifestKeyHolder.GetInt(279560))), ValueUnwrapper.GetObject(Missing.Value))), ManifestDataHolder.GetString2(25327))
            Dim headerFont As OWC11.Font = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(headerColumn)), IndexFormatter.ToText(ManifestKeyHolder.GetInt(279564))), ValueUnwrapper.GetObject(Missing.Value)))
            styleValue = ManifestDataHolder.GetString2(43772)
            FontApplier.Apply(headerFont, styleValue)
            Dim headerInterior As OWC11.Interior = InteriorGetter.GetInterior(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(headerColumn)), IndexFormatter.ToText(ManifestKeyHolder.GetInt(279568))), ValueUnwrapper.GetObject(Missing.Value)))
            styleValue = ManifestDataHolder.GetString2(43757)
            InteriorStyleSetter.Apply(headerInterior, styleValue)
            RowHeightSetter.SetHeight(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(headerColumn)), IndexFormatter.ToText(ManifestKeyHolder.GetInt(279572))), ValueUnwrapper.GetObject(Missing.Value)), ManifestKeyHolder.GetConstant(279576))
            Dim headerBorders As OWC11.Borders = BordersProvider.GetBorders(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(headerColumn)), IndexFormatter.ToText(ManifestKeyHolder.GetInt(279584))), ValueUnwrapper.GetObject(Missing.Value)))
            ' The border colour is built from three key integers as red, green and blue components
            ' before it is applied to the header borders.
            styleValue = ColorFactory4.FromRgb(ManifestKeyHolder.GetInt(279588), ManifestKeyHolder.GetInt(279592), ManifestKeyHolder.GetInt(279596))
            BorderColorSetter.Apply(headerBorders, styleValue)
            VerticalAlignSetter.SetAlignment(AlignmentProvider.GetTarget(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(headerColumn)), IndexFormatter.ToText(ManifestKeyHolder.GetInt(279600))), ValueUnwrapper.GetObject(Missing.Value))), CType(ManifestKeyHolder.GetInt(279604), OWC11.XlVAlign))
            ' Three header cells in the same column receive the same string.
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(headerColumn)), IndexFormatter.ToText(ManifestKeyHolder.GetInt(279608))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ManifestDataHolder.GetString2(6934))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(headerColumn)), IndexFormatter.ToText(ManifestKeyHolder.GetInt(279612))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ManifestDataHolder.GetString2(6934))
            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(headerColumn)), IndexFormatter.ToText(ManifestKeyHolder.GetInt(279616))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ManifestDataHolder.GetString2(6934))
            ' Both indexes are reset just before the child export, so ExportTreeNode starts from
            ' fixed positions on each call of SetForm.
            _columnIndex = ManifestKeyHolder.GetInt(279620)
            _rowIndex = ManifestKeyHolder.GetInt(279624)
            chield = New AdvancedDataGridView.TreeGridNode()
            Try
                ' Only the direct children in Node.Nodes are enumerated here. The Finally disposes
                ' the enumerator even when an export throws, and the exception still reaches the
                ' outer Catch.
                nodeEnumerator = Node.Nodes.GetEnumerator()
                While EnumeratorMoveNext.MoveNext(nodeEnumerator)
                    chield = EnumeratedNodeReader.Current(nodeEnumerator)
                    ExportTreeNode(chield)
                End While
            Finally
                If nodeEnumerator IsNot Nothing Then
                    ComponentDisposer.DisposeUtil(nodeEnumerator)
                End If
            End Try

            ' _rowIndex is read after the export loop, so whatever value it holds once the
            ' children are exported decides _columnCount and which range branch is used next.
            currentRow = _rowIndex
            _columnCount = currentRow - ManifestKeyHolder.GetInt(279628)
            RangeWrapAction.Apply(ComObjectPassThrough.Resolve(WorksheetRangeReader.Resolve(SheetAccessor.GetWorksheet(ExcelObj))), ManifestKeyHolder.GetInt(279632) <> 0)
            ' At or above a key threshold, the range end column is worked out from currentRow
            ' minus one key plus another; below it, from _columnCount plus a key. Both ranges
            ' start at the same cell string and end on row AppSettings.ScrollOffsetY.
            If currentRow >= ManifestKeyHolder.GetInt(279636) Then
                Dim lastDataRow As Integer = currentRow - ManifestKeyHolder.GetInt(279640)
                RangeWrapAction.Apply(ComObjectPassThrough.Resolve(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(43747), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(43469), ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(lastDataRow + ManifestKeyHolder.GetInt(279644))), IndexBoxer.Box(AppSettings.ScrollOffsetY)))), ManifestKeyHolder.GetInt(279648) <> 0)
            Else
                RangeWrapAction.Apply(ComObjectPassThrough.Resolve(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(43747), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(_columnCount + ManifestKeyHolder.GetInt(279652))), IndexBoxer.Box(AppSettings.ScrollOffsetY)))), ManifestKeyHolder.GetInt(279656) <> 0)
            End If
            ' The fixed start range is selected, then the sheet's three display toggles are set
            ' from key flags.
            ComRangeSelector.SelectRange(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(43747), ValueUnwrapper.GetObject(Missing.Value)))
            GridlinesToggle.SetValue(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(279660) <> 0)
            HeadersToggle.SetValue(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(279664) <> 0)
            FreezePaneToggle.SetValue(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(279668) <> 0)
            ' Three whole-column ranges receive the same wrap action, each ending at a column
            ' offset from _columnCount by its own key.
            RangeWrapAction.Apply(EntireColumnReader.Resolve(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(57809), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(_columnCount + ManifestKeyHolder.GetInt(279672))), ManifestDataHolder.GetString2(77933)))), ManifestKeyHolder.GetInt(279676) <> 0)
            RangeWrapAction.Apply(EntireColumnReader.Resolve(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(400362), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(_columnCount + ManifestKeyHolder.GetInt(279680))), ManifestDataHolder.GetString2(80673)))), ManifestKeyHolder.GetInt(279684) <> 0)
            RangeWrapAction.Apply(EntireColumnReader.Resolve(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(128677), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(_columnCount + ManifestKeyHolder.GetInt(279688))), ManifestDataHolder.GetString2(128674)))), ManifestKeyHolder.GetInt(279692) <> 0)
            ' A fresh load from the ID in IdLabel, followed by a reset of sheet values, happens
            ' only when _isDirty is false, for example when the existence check above did not run.
            If Not _isDirty Then
                LoadFilteredData(NumberConverter.Format(LabelTextReader.GetText(IdLabel)))
                ResetSheetValues()
            End If
            ' Row styling mirrors the mode chosen earlier. It covers the same detail and summary
            ' columns that WriteReportRows writes, plus a separate column for total rows, and
            ' gives each cell one font style and a key-given horizontal alignment, up to
            ' AppSettings.ScrollOffsetY.
            If _hasDetailRows Then
                For currentRow = ManifestKeyHolder.GetInt(279696) To AppSettings.ScrollOffsetY Step ManifestKeyHolder.GetInt(279716)
                    Dim firstFont As OWC11.Font = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(currentRow)), ValueUnwrapper.GetObject(Missing.Value)))
                    styleValue = ManifestDataHolder.GetString2(43797)
                    FontApplier.Apply(firstFont, styleValue)
                    HorizontalAlignmentSetter.SetAlignment(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(currentRow)), ValueUnwrapper.GetObject(Missing.Value)), CType(ManifestKeyHolder.GetInt(279700), OWC11.XlHAlign))
                    Dim secondFont As OWC11.Font = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3176), IndexFormatter.ToText(currentRow)), ValueUnwrapper.GetObject(Missing.Value)))
                    styleValue = ManifestDataHolder.GetString2(43797)
                    FontApplier.Apply(secondFont, styleValue)
                    HorizontalAlignmentSetter.SetAlignment(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3176), IndexFormatter.ToText(currentRow)), ValueUnwrapper.GetObject(Missing.Value)), CType(ManifestKeyHolder.GetInt(279704), OWC11.XlHAlign))
                    Dim thirdFont As OWC11.Font = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(currentRow)), ValueUnwrapper.GetObject(Missing.Value)))
                    styleValue = ManifestDataHolder.GetString2(43797)
                    FontApplier.Apply(thirdFont, styleValue)
                    HorizontalAlignmentSetter.SetAlignment(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(currentRow)), ValueUnwrapper.GetObject(Missing.Value)), CType(ManifestKeyHolder.GetInt(279708), OWC11.XlHAlign))
                    Dim fourthFont As OWC11.Font = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44542), IndexFormatter.ToText(currentRow)), ValueUnwrapper.GetObject(Missing.Value)))
                    styleValue = ManifestDataHolder.GetString2(43797)
                    FontApplier.Apply(fourthFont, styleValue)
                    HorizontalAlignmentSetter.SetAlignment(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44542), IndexFormatter.ToText(currentRow)), ValueUnwrapper.GetObject(Missing.Value)), CType(ManifestKeyHolder.GetInt(279712), OWC11.XlHAlign))
                Next
            ElseIf _hasSummaryRows Then
                For currentRow = ManifestKeyHolder.GetInt(279720) To AppSettings.ScrollOffsetY Step ManifestKeyHolder.GetInt(279728)
                    Dim summaryFont As OWC11.Font = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44548), IndexFormatter.ToText(currentRow)), ValueUnwrapper.GetObject(Missing.Value)))
                    styleValue = ManifestDataHolder.GetString2(43797)
                    FontApplier.Apply(summaryFont, styleValue)
                    HorizontalAlignmentSetter.SetAlignment(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44548), IndexFormatter.ToText(currentRow)), ValueUnwrapper.GetObject(Missing.Value)), CType(ManifestKeyHolder.GetInt(279724), OWC11.XlHAlign))
                Next
            ElseIf _hasTotalRows Then
                ' The total-row loop styles a column that the write loops do not use; its bounds
                ' come from its own keys.
                For currentRow = ManifestKeyHolder.GetInt(279732) To AppSettings.ScrollOffsetY Step ManifestKeyHolder.GetInt(279740)
                    Dim totalFont As OWC11.Font = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(currentRow)), ValueUnwrapper.GetObject(Missing.Value)))
                    styleValue = ManifestDataHolder.GetString2(43797)
                    FontApplier.Apply(totalFont, styleValue)
                    HorizontalAlignmentSetter.SetAlignment(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(currentRow)), ValueUnwrapper.GetObject(Missing.Value)), CType(ManifestKeyHolder.GetInt(279736), OWC11.XlHAlign))
                Next
            End If
            ' The lock setting is applied last, over the range from the fixed start cell to the
            ' row given by AppSettings.ScrollOffsetY, after all writes and styling.
            RangeLockSetter.Apply(ComObjectPassThrough.Resolve(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(43747), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexBoxer.Box(AppSettings.ScrollOffsetY)))), ManifestKeyHolder.GetInt(279744) <> 0)
        Catch ex As Exception
            ' Unlike WriteReportRows, this handler shows the formatted exception text to the user
            ' before recovering.
            ErrorLogger.LogException(ex)
            Dim result As DialogResult = MessageDisplayer.Show(ExceptionFormatter.FormatMessage(ex))
            ErrorHandler.Recover()
        End Try
        ' Sits outside the inner Try, so the wait form is closed whether or not an exception was
        ' caught there.
        FormCloser.CloseForm(AppSettings.WaitForm)
    End Sub

End Class
