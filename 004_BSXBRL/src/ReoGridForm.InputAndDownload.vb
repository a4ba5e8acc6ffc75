' Checks, fetches and prefills values in the ReoGrid worksheet shown by this docked form, choosing
' what to do from the current _reportCode. Each method looks up a list of column entries for
' _reportCode in a shared table (ValidationColumns, CompanyColumns or SignatoryColumns), and its
' row-processing work runs only when that lookup returns a list. ValidateInput reads cells in the
' selection or in a fixed row range, paints too-small values with the alert colour and returns a
' flag. The other methods walk a fixed row range, read a key cell in each row and write a fetched
' value into another column of that row. A progress display wraps each of these loops and is
' stopped on both the success and the error path.
Imports App

Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

#Region "Variables"
#End Region

    ''' <summary>
    ''' Returns the starting flag unchanged when no entry exists for _reportCode or the view mode
    ''' matches neither branch. Otherwise it paints every cell it rejects with AlertStyle's colour,
    ''' so the user can see which value failed. In the first view mode the result changes at the
    ''' first failing cell. In the second view mode every failing row is painted.
    ''' </summary>
    Private Function ValidateInput() As Boolean
        ' The initial result comes from a looked-up flag, and only a failed check below assigns it
        ' a different looked-up value.
        Dim result As Boolean = EnumLookup.GetInt(418340) <> 0
        Dim firstColumn As String = ""
        Dim secondColumn As String = ""
        Dim rowNumbers As ArrayList = ListFactory.CreateStyle()
        ' The list holds at least two entries, and both branches read the first two. If
        ' _reportCode has no entry, the cast of Nothing gives Nothing and the whole check is
        ' skipped.
        Dim columns As List(Of String) = DirectCast(HashLookup.GetValue(ValidationColumns, _reportCode), List(Of String))
        If columns IsNot Nothing Then
            If _viewMode = EnumLookup.GetInt(418344) Then
                Dim position As unvell.ReoGrid.CellPosition
                Dim letter As Char
                ' Both sides are normalised before the comparison, so the report code matches the
                ' stored code even when their formatting differs.
                If AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(304588)), EnumLookup.GetInt(418348) <> 0) = 0 Then
                    Dim columnName As String
                    ' Converts the selection's end column index, shifted by a looked-up offset,
                    ' into a column name. The letter loop below stops as soon as it reaches this
                    ' name, so it never checks columns to the right of the selection.
                    Dim lastColumn As String = ToColumnName(RangeEndColumnReader.GetColumn(_selectedRange) + EnumLookup.GetInt(418352))
                    position = RangeStartPositionReader.GetStartPosition(_selectedRange)
                    Dim startRow As Integer = PositionRowReader.GetRow(position) + EnumLookup.GetInt(418356)
                    position = RangeCornerReader.GetEndPosition(_selectedRange)
                    ' Walks from the selection's start row to its end row, each shifted by a
                    ' looked-up offset. Each pass overwrites firstColumn and secondColumn, so only
                    ' the values from the last row walked reach the letter loop.
                    For row As Integer = startRow To PositionRowReader.GetRow(position) + EnumLookup.GetInt(418360) Step EnumLookup.GetInt(418372)
                        ' FindColumnAddress resolves the first configured entry for this row. The
                        ' letter loop appends the result to each column letter to address a cell.
                        firstColumn = FindColumnAddress(ListAccess.GetItem(columns, EnumLookup.GetInt(418364)), row)
                        secondColumn = FindColumnAddress(ListAccess.GetItem(columns, EnumLookup.GetInt(418368)), row)
                    Next
                    ' The numeric bounds cap the number of columns tried. In practice the loop
                    ' ends earlier, either at a failing cell or when the name reaches lastColumn.
                    For index As Integer = EnumLookup.GetInt(418376) To EnumLookup.GetInt(418432) Step EnumLookup.GetInt(418428)
                        ' Each column name is one character, made by adding the loop index to a
                        ' base character code and converting it back with CharConverter.
                        letter = CharConverter.ToChar(EnumLookup.GetInt(418380) + index)
                        columnName = CharToString.FromChar(letter)
                        ' A sentinel string means no address was resolved for the first entry, so
                        ' this column's check for it is skipped.
                        If AppHelpers.StringComparer.CompareString(firstColumn, ManifestDataHolder.GetString2(45514), EnumLookup.GetInt(418384) <> 0) <> 0 Then
                            ' Empty cells are not validated. Only cells with text go on to the
                            ' numeric comparison.
                            If AppHelpers.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnName, firstColumn))))), "", EnumLookup.GetInt(418388) <> 0) <> 0 Then
                                ' The cell text is parsed with TextNumberParser and compared
                                ' against a looked-up limit. A value below the limit fails.
                                If TextNumberParser.ToNumber(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnName, firstColumn)))))) < EnumLookup.GetConstant(418392) Then
                                    ' Paints the failing cell's background with the alert colour,
                                    ' after GridSolidColorMaker converts it to a ReoGrid
                                    ' SolidColor.
                                    StyleBackColorSetter.SetBackColor(CellStyleReader.GetStyle(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnName, firstColumn))), GridSolidColorMaker.ToSolidColor(AlertStyle.GetColor()))
                                    result = EnumLookup.GetInt(418400) <> 0
                                    ' Leaves the letter loop, so at most one cell per call is
                                    ' painted in this branch. The secondColumn check for the same
                                    ' letter does not run either.
                                    Exit For
                                End If
                            End If
                        End If
                        ' Applies the same sentinel, empty and limit checks to the second resolved
                        ' entry. This runs only when the first entry's check did not end the loop.
                        If AppHelpers.StringComparer.CompareString(secondColumn, ManifestDataHolder.GetString2(45514), EnumLookup.GetInt(418404) <> 0) <> 0 Then
                            If AppHelpers.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnName, secondColumn))))), "", EnumLookup.GetInt(418408) <> 0) <> 0 Then
                                If TextNumberParser.ToNumber(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnName, secondColumn)))))) < EnumLookup.GetConstant(418412) Then
                                    StyleBackColorSetter.SetBackColor(CellStyleReader.GetStyle(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(columnName, secondColumn))), GridSolidColorMaker.ToSolidColor(AlertStyle.GetColor()))
                                    result = EnumLookup.GetInt(418420) <> 0
                                    Exit For
                                End If
                            End If
                        End If
                        ' Ends the column walk once the current column name equals lastColumn.
                        ' That keeps the check inside the selected range.
                        If AppHelpers.StringComparer.CompareString(StringConverter2.AsString(columnName), StringConverter2.AsString(lastColumn), EnumLookup.GetInt(418424) <> 0) = 0 Then
                            Exit For
                        End If
                    Next
                Else
                    ' For other report codes, the selection bounds set both the row range and the
                    ' last column to check, the same way as in the branch above.
                    Dim lastColumn As String = ToColumnName(RangeEndColumnReader.GetColumn(_selectedRange) + EnumLookup.GetInt(418436))
                    position = RangeStartPositionReader.GetStartPosition(_selectedRange)
                    Dim startRow As Integer = PositionRowReader.GetRow(position) + EnumLookup.GetInt(418440)
                    position = RangeCornerReader.GetEndPosition(_selectedRange)
                    For row As Integer = startRow To PositionRowReader.GetRow(position) + EnumLookup.GetInt(418444) Step EnumLookup.GetInt(418472)
                        ' Compares the text of a fixed column in each row against the first two
                        ' configured entries. Rows where either comparison returns the looked-up
                        ' value are stored in rowNumbers, and only those rows are validated below.
                        If AppHelpers.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)))))), StringConverter2.AsString(ListAccess.GetItem(columns, EnumLookup.GetInt(418448))), EnumLookup.GetInt(418452) <> 0) = EnumLookup.GetInt(418456) Or AppHelpers.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)))))), StringConverter2.AsString(ListAccess.GetItem(columns, EnumLookup.GetInt(418460))), EnumLookup.GetInt(418464) <> 0) = EnumLookup.GetInt(418468) Then
                            ListIndexer.Add(rowNumbers, row)
                        End If
                    Next
                    Dim columnName As String = ""
                    ' Builds column names one index at a time until they equal lastColumn, so the
                    ' walk can go beyond single-letter names.
                    For index As Integer = EnumLookup.GetInt(418476) To EnumLookup.GetInt(418588) Step EnumLookup.GetInt(418584)
                        ' Up to the looked-up boundary, the name is a single letter computed from
                        ' a base code plus the index, as in the branch above.
                        If index <= EnumLookup.GetInt(418480) Then
                            letter = CharConverter.ToChar(EnumLookup.GetInt(418484) + index)
                            columnName = CharToString.FromChar(letter)
                        Else
                            ' Past the boundary, the name has two characters: a fixed prefix
                            ' letter followed by a letter at offset (index minus a looked-up
                            ' value) from a base code. The second letter therefore starts again
                            ' from its base once the index crosses the boundary.
                            letter = CharConverter.ToChar(EnumLookup.GetInt(418488))
                            Dim prefix As String = CharToString.FromChar(letter)
                            letter = CharConverter.ToChar(EnumLookup.GetInt(418492) + (index - EnumLookup.GetInt(418496)))
                            columnName = FilterBuilder.BuildFilter(prefix, CharToString.FromChar(letter))
                        End If
                        ' Checks every stored row in the current column. StringJoiner2 joins the
                        ' column name and the row number into the cell address.
                        For item As Integer = EnumLookup.GetInt(418504) To ListCounter.Count(rowNumbers) - EnumLookup.GetInt(418500) Step EnumLookup.GetInt(418576)
                            Dim cells As unvell.ReoGrid.Worksheet.CellCollection = SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1))
                            Dim memberName As String = ManifestDataHolder.GetString2(334167)
                            Dim arguments(EnumLookup.GetInt(418508) - 1) As Object
                            arguments(EnumLookup.GetInt(418512)) = StringJoiner2.Join(columnName, IndexedItemReader.GetItem(rowNumbers, item))
                            ' Reaches the cell through late-bound member calls on the cell
                            ' collection: one member call takes the address, and a second member
                            ' is read on its result. The cleaned text must be non-empty before the
                            ' numeric comparison.
                            If AppHelpers.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(MemberInvoker2.InvokeSheetMember(cells, Nothing, memberName, arguments, Nothing, Nothing, Nothing), Nothing, ManifestDataHolder.GetString2(501448), New Object(EnumLookup.GetInt(418516) - 1) {}, Nothing, Nothing, Nothing)))), "", EnumLookup.GetInt(418520) <> 0) <> 0 Then
                                Dim lengthCells As unvell.ReoGrid.Worksheet.CellCollection = SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1))
                                Dim lengthMember As String = ManifestDataHolder.GetString2(334167)
                                Dim lengthArguments(EnumLookup.GetInt(418524) - 1) As Object
                                lengthArguments(EnumLookup.GetInt(418528)) = StringJoiner2.Join(columnName, IndexedItemReader.GetItem(rowNumbers, item))
                                ' The same late-bound read is parsed as a number. A value below
                                ' the looked-up limit means the cell fails.
                                If TextNumberParser.ToNumber(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(MemberInvoker2.InvokeSheetMember(lengthCells, Nothing, lengthMember, lengthArguments, Nothing, Nothing, Nothing), Nothing, ManifestDataHolder.GetString2(501448), New Object(EnumLookup.GetInt(418532) - 1) {}, Nothing, Nothing, Nothing))))) < EnumLookup.GetConstant(418536) Then
                                    Dim targetCells As unvell.ReoGrid.Worksheet.CellCollection = SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1))
                                    Dim targetMember As String = ManifestDataHolder.GetString2(334167)
                                    Dim targetArguments(EnumLookup.GetInt(418544) - 1) As Object
                                    targetArguments(EnumLookup.GetInt(418548)) = StringJoiner2.Join(columnName, IndexedItemReader.GetItem(rowNumbers, item))
                                    ' Gets a third object from the addressed cell through another
                                    ' named member. The next step sets the alert colour on it.
                                    Dim targetCell As Object = MemberInvoker2.InvokeSheetMember(MemberInvoker2.InvokeSheetMember(targetCells, Nothing, targetMember, targetArguments, Nothing, Nothing, Nothing), Nothing, ManifestDataHolder.GetString2(377285), New Object(EnumLookup.GetInt(418552) - 1) {}, Nothing, Nothing, Nothing)
                                    Dim colorMember As String = ManifestDataHolder.GetString2(497473)
                                    Dim colorArguments(EnumLookup.GetInt(418556) - 1) As Object
                                    colorArguments(EnumLookup.GetInt(418560)) = AlertStyle.GetColor()
                                    ' Sets the named colour member on that object through
                                    ' LateComplexSetter, passing AlertStyle's colour as the only
                                    ' argument.
                                    LateComplexSetter.Invoke(targetCell, Nothing, colorMember, colorArguments, Nothing, Nothing, EnumLookup.GetInt(418564) <> 0, EnumLookup.GetInt(418568) <> 0)
                                    result = EnumLookup.GetInt(418572) <> 0
                                    ' Returns immediately, so the first failing cell ends
                                    ' validation and later rows and columns are neither checked
                                    ' nor painted.
                                    Return result
                                End If
                            End If
                        Next
                        If AppHelpers.StringComparer.CompareString(StringConverter2.AsString(columnName), StringConverter2.AsString(lastColumn), EnumLookup.GetInt(418580) <> 0) = 0 Then
                            Exit For
                        End If
                    Next
                End If
            ElseIf _viewMode = EnumLookup.GetInt(418592) Then
                ' This branch applies to only two report codes, compared after the same
                ' normalisation used above.
                If AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(521521)), EnumLookup.GetInt(418596) <> 0) = 0 OrElse AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(13095)), EnumLookup.GetInt(418600) <> 0) = 0 Then
                    ' Walks a fixed row range in a fixed column. It sorts rows into those still to
                    ' check and those that are painted straight away.
                    For index As Integer = EnumLookup.GetInt(418604) To EnumLookup.GetInt(418636) Step EnumLookup.GetInt(418632)
                        ' NumberConverter.Format turns the cell text into a number before the
                        ' comparison. Rows below the looked-up limit go on to the detailed check
                        ' below.
                        If NumberConverter.Format(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(index))))))) < EnumLookup.GetConstant(418608) Then
                            ListIndexer.Add(rowNumbers, index)
                        Else
                            ' Rows at or above the limit get a fixed colour built from four
                            ' looked-up components, not the alert colour.
                            StyleBackColorSetter.SetBackColor(CellStyleReader.GetStyle(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(index)))), New unvell.ReoGrid.Graphics.SolidColor(EnumLookup.GetInt(418616), EnumLookup.GetInt(418620), EnumLookup.GetInt(418624), EnumLookup.GetInt(418628)))
                        End If
                    Next
                    ' Checks each collected row with the same late-bound read, empty check and
                    ' limit check used in the first view mode.
                    For item As Integer = EnumLookup.GetInt(418644) To ListCounter.Count(rowNumbers) - EnumLookup.GetInt(418640) Step EnumLookup.GetInt(418716)
                        Dim cells As unvell.ReoGrid.Worksheet.CellCollection = SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1))
                        Dim memberName As String = ManifestDataHolder.GetString2(334167)
                        Dim arguments(EnumLookup.GetInt(418648) - 1) As Object
                        arguments(EnumLookup.GetInt(418652)) = StringJoiner2.Join(ManifestDataHolder.GetString2(43634), IndexedItemReader.GetItem(rowNumbers, item))
                        If AppHelpers.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(MemberInvoker2.InvokeSheetMember(cells, Nothing, memberName, arguments, Nothing, Nothing, Nothing), Nothing, ManifestDataHolder.GetString2(501448), New Object(EnumLookup.GetInt(418656) - 1) {}, Nothing, Nothing, Nothing)))), "", EnumLookup.GetInt(418660) <> 0) <> 0 Then
                            Dim lengthCells As unvell.ReoGrid.Worksheet.CellCollection = SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1))
                            Dim lengthMember As String = ManifestDataHolder.GetString2(334167)
                            Dim lengthArguments(EnumLookup.GetInt(418664) - 1) As Object
                            lengthArguments(EnumLookup.GetInt(418668)) = StringJoiner2.Join(ManifestDataHolder.GetString2(43634), IndexedItemReader.GetItem(rowNumbers, item))
                            If TextNumberParser.ToNumber(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(MemberInvoker2.InvokeSheetMember(lengthCells, Nothing, lengthMember, lengthArguments, Nothing, Nothing, Nothing), Nothing, ManifestDataHolder.GetString2(501448), New Object(EnumLookup.GetInt(418672) - 1) {}, Nothing, Nothing, Nothing))))) < EnumLookup.GetConstant(418676) Then
                                Dim targetCells As unvell.ReoGrid.Worksheet.CellCollection = SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1))
                                Dim targetMember As String = ManifestDataHolder.GetString2(334167)
                                Dim targetArguments(EnumLookup.GetInt(418684) - 1) As Object
                                targetArguments(EnumLookup.GetInt(418688)) = StringJoiner2.Join(ManifestDataHolder.GetString2(43634), IndexedItemReader.GetItem(rowNumbers, item))
                                Dim targetCell As Object = MemberInvoker2.InvokeSheetMember(MemberInvoker2.InvokeSheetMember(targetCells, Nothing, targetMember, targetArguments, Nothing, Nothing, Nothing), Nothing, ManifestDataHolder.GetString2(377285), New Object(EnumLookup.GetInt(418692) - 1) {}, Nothing, Nothing, Nothing)
                                Dim colorMember As String = ManifestDataHolder.GetString2(497473)
                                Dim colorArguments(EnumLookup.GetInt(418696) - 1) As Object
                                colorArguments(EnumLookup.GetInt(418700)) = AlertStyle.GetColor()
                                ' Paints the failing cell's colour member with AlertStyle's colour
                                ' through late binding.
                                LateComplexSetter.Invoke(targetCell, Nothing, colorMember, colorArguments, Nothing, Nothing, EnumLookup.GetInt(418704) <> 0, EnumLookup.GetInt(418708) <> 0)
                                ' Unlike the first view mode, this branch does not return here.
                                ' The loop keeps going, so every failing row in the range is
                                ' painted, and result keeps the failure value.
                                result = EnumLookup.GetInt(418712) <> 0
                            End If
                        End If
                    Next
                End If
            End If
        End If
        ' Reached when no cell failed, when only the second view mode ran, or when no configured
        ' list or matching mode was found.
        Return result
    End Function

    ''' <summary>
    ''' Fills a target column with values returned by SendAuthenticatedRequest, one request per row
    ''' whose source cell holds a long enough value.
    ''' </summary>
    Private Sub DownloadFiles()
        ' The list's entries are captions. FindCellAddressByText turns them into the column
        ' addresses used below.
        Dim columns As List(Of String) = DirectCast(HashLookup.GetValue(CompanyColumns, _reportCode), List(Of String))
        Dim sourceColumn As String = ""
        Dim targetColumn As String = ""
        If columns IsNot Nothing Then
            ' Progress starts before any cell is read, and the pending-event processor runs before
            ' the long loop that follows.
            SessionState.StartProgress(EnumLookup.GetInt(418720), EnumLookup.GetInt(418724))
            PendingEventsProcessor.Run()
            ' If a cell is still being edited, editing is ended first with the looked-up
            ' EndEditReason. An exception from EndEdit is swallowed, so the download still goes
            ' ahead.
            If GridValidator.IsEditing(GridAccessor.GetWorksheet(ReoGridControl1)) Then
                Try
                    Dim ended As Boolean = CellEditor.EndEdit(GridAccessor.GetWorksheet(ReoGridControl1), CType(EnumLookup.GetInt(418728), unvell.ReoGrid.EndEditReason))
                Catch ex As Exception
                End Try
            End If
            ' The target column comes from the first looked-up list position and the source column
            ' from the second. If a caption is not found, targetColumn stays empty and no row is
            ' written.
            targetColumn = FindCellAddressByText(ListAccess.GetItem(columns, EnumLookup.GetInt(418732)))
            sourceColumn = FindCellAddressByText(ListAccess.GetItem(columns, EnumLookup.GetInt(418736)))
            Try
                ' The row range is fixed and does not depend on the selection.
                For row As Integer = EnumLookup.GetInt(418740) To EnumLookup.GetInt(418764) Step EnumLookup.GetInt(418760)
                    ' SessionState.ToStr is called once for each row with a looked-up string and
                    ' two values, before that row's cell is read.
                    SessionState.ToStr(ManifestDataHolder.GetString2(141833), EnumLookup.GetInt(418744), EnumLookup.GetInt(418748))
                    ' A row is skipped when CountChecker reports zero for its cleaned source text.
                    If CountChecker.GetCount(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(sourceColumn, IndexFormatter.ToText(row))))))) <> 0 Then
                        ' The cookie container is created only once and kept in _cookies. Later
                        ' rows and later calls reuse it, so session cookies set by one request go
                        ' out with the next.
                        If _cookies Is Nothing Then
                            _cookies = CookieContainerFactory.Create()
                        End If
                        ' Only source values whose count is above a looked-up threshold are sent.
                        ' Shorter values are skipped.
                        If CountChecker.GetCount(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(sourceColumn, IndexFormatter.ToText(row))))))) > EnumLookup.GetInt(418752) Then
                            If AppHelpers.StringComparer.CompareString(targetColumn, "", EnumLookup.GetInt(418756) <> 0) <> 0 Then
                                ' Writes the response into the same row of the target column. The
                                ' source cell's cleaned content is passed as the request argument,
                                ' together with the shared cookie container.
                                CellDataWriter.SetData(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(targetColumn, IndexFormatter.ToText(row))), SendAuthenticatedRequest(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(sourceColumn, IndexFormatter.ToText(row))))), _cookies))
                            End If
                        End If
                    End If
                Next
            Catch ex As Exception
                ' The first exception stops the whole loop. Rows already written stay filled, the
                ' progress display is stopped and the message is shown through
                ' SessionState.ShowError.
                SessionState.StopProgress()
                SessionState.ShowError(ex.Message)
                Return
            End Try
            SessionState.StopProgress()
            ' Shown only when every row was processed without an exception. Its text, caption,
            ' buttons and icon all come from lookups.
            MessageBoxPresenter.Show(ManifestDataHolder.GetString2(141940), ManifestDataHolder.GetString2(499049), CType(EnumLookup.GetInt(418768), MessageBoxButtons), CType(EnumLookup.GetInt(418772), MessageBoxIcon))
        End If
    End Sub

    ''' <summary>
    ''' Works like DownloadFiles, but each value comes from QueryBrowserValue instead of a web
    ''' request. It has no cookie container and does not end a cell edit first.
    ''' </summary>
    Private Sub ExportValues()
        Dim columns As List(Of String) = DirectCast(HashLookup.GetValue(CompanyColumns, _reportCode), List(Of String))
        Dim sourceColumn As String = ""
        Dim targetColumn As String = ""
        If columns IsNot Nothing Then
            SessionState.StartProgress(EnumLookup.GetInt(418776), EnumLookup.GetInt(418780))
            PendingEventsProcessor.Run()
            ' The target and source columns are resolved from the first two list positions, in the
            ' same order as in DownloadFiles.
            targetColumn = FindCellAddressByText(ListAccess.GetItem(columns, EnumLookup.GetInt(418784)))
            sourceColumn = FindCellAddressByText(ListAccess.GetItem(columns, EnumLookup.GetInt(418788)))
            ' The loop waits until WaitForBrowserLoad returns, because every row queries the
            ' browser.
            WaitForBrowserLoad()
            Try
                ' Rows are walked over a fixed range, with the same per-row progress call and
                ' count checks as DownloadFiles.
                For row As Integer = EnumLookup.GetInt(418792) To EnumLookup.GetInt(418816) Step EnumLookup.GetInt(418812)
                    SessionState.ToStr(ManifestDataHolder.GetString2(141833), EnumLookup.GetInt(418796), EnumLookup.GetInt(418800))
                    ' A source cell with a zero count, or a count not above the threshold, leaves
                    ' its row untouched.
                    If CountChecker.GetCount(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(sourceColumn, IndexFormatter.ToText(row))))))) <> 0 Then
                        If CountChecker.GetCount(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(sourceColumn, IndexFormatter.ToText(row))))))) > EnumLookup.GetInt(418804) Then
                            If AppHelpers.StringComparer.CompareString(targetColumn, "", EnumLookup.GetInt(418808) <> 0) <> 0 Then
                                ' Writes the browser's answer for the cleaned source text into the
                                ' same row of the target column.
                                CellDataWriter.SetData(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(targetColumn, IndexFormatter.ToText(row))), QueryBrowserValue(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(sourceColumn, IndexFormatter.ToText(row)))))))
                            End If
                        End If
                    End If
                Next
            Catch ex As Exception
                ' An exception ends the export early. Values already written stay, and the error
                ' message is shown.
                SessionState.StopProgress()
                SessionState.ShowError(ex.Message)
                Return
            End Try
            SessionState.StopProgress()
            ' Reports completion only when the loop finished without an exception.
            MessageBoxPresenter.Show(ManifestDataHolder.GetString2(141940), ManifestDataHolder.GetString2(499049), CType(EnumLookup.GetInt(418820), MessageBoxButtons), CType(EnumLookup.GetInt(418824), MessageBoxIcon))
        End If
    End Sub

    ''' <summary>
    ''' Looks up a signatory record for each row's key cell and writes its name, designation and,
    ''' for one report code, PAN and birth date into that row. Which columns are filled depends on
    ''' which group of report codes _reportCode belongs to.
    ''' </summary>
    Private Sub FillSignatories()
        Dim keyColumn As String = ""
        Dim firstNameColumn As String = ""
        Dim middleNameColumn As String = ""
        Dim lastNameColumn As String = ""
        Dim fullNameColumn As String = ""
        Dim designationColumn As String = ""
        Dim panColumn As String = ""
        Dim birthDateColumn As String = ""
        Dim columns As List(Of String) = Nothing
        ' SignatoryColumns gives the column captions for this report. Their order in the list
        ' decides which caption maps to which field in each branch below.
        columns = DirectCast(HashLookup.GetValue(SignatoryColumns, _reportCode), List(Of String))
        ' For the first group of report codes, three separate name columns, a designation column
        ' and the key column are resolved.
        If AppHelpers.StringComparer.CompareString(_reportCode, ManifestDataHolder.GetString2(126669), EnumLookup.GetInt(418828) <> 0) = EnumLookup.GetInt(418832) Or AppHelpers.StringComparer.CompareString(_reportCode, ManifestDataHolder.GetString2(127305), EnumLookup.GetInt(418836) <> 0) = EnumLookup.GetInt(418840) Then
            firstNameColumn = FindCellAddressByText(ListAccess.GetItem(columns, EnumLookup.GetInt(418844)))
            middleNameColumn = FindCellAddressByText(ListAccess.GetItem(columns, EnumLookup.GetInt(418848)))
            lastNameColumn = FindCellAddressByText(ListAccess.GetItem(columns, EnumLookup.GetInt(418852)))
            designationColumn = FindCellAddressByText(ListAccess.GetItem(columns, EnumLookup.GetInt(418856)))
            keyColumn = FindCellAddressByText(ListAccess.GetItem(columns, EnumLookup.GetInt(418860)))
        ElseIf AppHelpers.StringComparer.CompareString(_reportCode, ManifestDataHolder.GetString2(512832), EnumLookup.GetInt(418864) <> 0) = EnumLookup.GetInt(418868) Or AppHelpers.StringComparer.CompareString(_reportCode, ManifestDataHolder.GetString2(522614), EnumLookup.GetInt(418872) <> 0) = EnumLookup.GetInt(418876) Then
            ' For the second group, one full-name column replaces the three name columns.
            fullNameColumn = FindCellAddressByText(ListAccess.GetItem(columns, EnumLookup.GetInt(418880)))
            designationColumn = FindCellAddressByText(ListAccess.GetItem(columns, EnumLookup.GetInt(418884)))
            keyColumn = FindCellAddressByText(ListAccess.GetItem(columns, EnumLookup.GetInt(418888)))
        ElseIf AppHelpers.StringComparer.CompareString(_reportCode, ManifestDataHolder.GetString2(127061), EnumLookup.GetInt(418892) <> 0) = 0 Then
            ' This report code also resolves a PAN column and a birth-date column, in addition to
            ' the full name, key and designation.
            fullNameColumn = FindCellAddressByText(ListAccess.GetItem(columns, EnumLookup.GetInt(418896)))
            keyColumn = FindCellAddressByText(ListAccess.GetItem(columns, EnumLookup.GetInt(418900)))
            panColumn = FindCellAddressByText(ListAccess.GetItem(columns, EnumLookup.GetInt(418904)))
            birthDateColumn = FindCellAddressByText(ListAccess.GetItem(columns, EnumLookup.GetInt(418908)))
            designationColumn = FindCellAddressByText(ListAccess.GetItem(columns, EnumLookup.GetInt(418912)))
        ElseIf AppHelpers.StringComparer.CompareString(_reportCode, ManifestDataHolder.GetString2(522954), EnumLookup.GetInt(418916) <> 0) = 0 Then
            ' This report code resolves only full name, key and designation.
            fullNameColumn = FindCellAddressByText(ListAccess.GetItem(columns, EnumLookup.GetInt(418920)))
            keyColumn = FindCellAddressByText(ListAccess.GetItem(columns, EnumLookup.GetInt(418924)))
            designationColumn = FindCellAddressByText(ListAccess.GetItem(columns, EnumLookup.GetInt(418928)))
        End If
        ' The row loop runs only when a list was found. Column addresses for codes in none of the
        ' groups stay empty.
        If columns IsNot Nothing Then
            SessionState.StartProgress(EnumLookup.GetInt(418932), EnumLookup.GetInt(418936))
            PendingEventsProcessor.Run()
            Try
                ' Walks a fixed row range. The work in each row depends only on its key cell.
                For row As Integer = EnumLookup.GetInt(418940) To EnumLookup.GetInt(419064) Step EnumLookup.GetInt(419060)
                    SessionState.ToStr(ManifestDataHolder.GetString2(141833), EnumLookup.GetInt(418944), EnumLookup.GetInt(418948))
                    ' Rows with an empty key cell, or one whose count is not above the looked-up
                    ' threshold, are skipped.
                    If CountChecker.GetCount(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(keyColumn, IndexFormatter.ToText(row))))))) <> 0 Then
                        If CountChecker.GetCount(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(keyColumn, IndexFormatter.ToText(row))))))) > EnumLookup.GetInt(418952) Then
                            ' SessionState.GetSignatory looks up the record by the key cell's
                            ' cleaned text. The branch below then chooses which of its fields to
                            ' write.
                            Dim signatory As Cls_SignatoriesPrefil = SessionState.GetSignatory(StringConverter2.AsString(SessionState.Clean(CellDataReader.ReadContent(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(keyColumn, IndexFormatter.ToText(row)))))))
                            ' This branch repeats the report-code grouping from the column
                            ' resolution above, so each group writes only to the columns it
                            ' resolved.
                            If AppHelpers.StringComparer.CompareString(_reportCode, ManifestDataHolder.GetString2(126669), EnumLookup.GetInt(418956) <> 0) = EnumLookup.GetInt(418960) Or AppHelpers.StringComparer.CompareString(_reportCode, ManifestDataHolder.GetString2(127305), EnumLookup.GetInt(418964) <> 0) = EnumLookup.GetInt(418968) Then
                                CellDataWriter.SetData(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(firstNameColumn, IndexFormatter.ToText(row))), signatory.First_Name)
                                CellDataWriter.SetData(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(middleNameColumn, IndexFormatter.ToText(row))), signatory.Middle_Name)
                                CellDataWriter.SetData(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(lastNameColumn, IndexFormatter.ToText(row))), signatory.Last_Name)
                                ' The designation is written only when the cell is empty, so a
                                ' designation the user typed is kept.
                                If AppHelpers.StringComparer.CompareString(StringConverter2.AsString(KeyConverter.ToKey(GridCellDataReader.GetData(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(designationColumn, IndexFormatter.ToText(row)))))), "", EnumLookup.GetInt(418972) <> 0) = 0 Then
                                    CellDataWriter.SetData(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(designationColumn, IndexFormatter.ToText(row))), signatory.Designation)
                                End If
                            ElseIf AppHelpers.StringComparer.CompareString(_reportCode, ManifestDataHolder.GetString2(512832), EnumLookup.GetInt(418976) <> 0) = EnumLookup.GetInt(418980) Or AppHelpers.StringComparer.CompareString(_reportCode, ManifestDataHolder.GetString2(522614), EnumLookup.GetInt(418984) <> 0) = EnumLookup.GetInt(418988) Then
                                ' The full name is the first name, followed by a separator and the
                                ' middle name when the middle name is non-empty, then a separator
                                ' and the last name. Masking with &HFFFFFFFF reads the comparison
                                ' result as an unsigned 32-bit value, so -1 becomes 4294967295 and
                                ' compares as large.
                                CellDataWriter.SetData(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(fullNameColumn, IndexFormatter.ToText(row))), SessionState.Clean(StringJoiner2.Join(StringJoiner2.Join(signatory.First_Name, ConditionalText.Choose((CLng(AppHelpers.StringComparer.CompareString(StringConverter2.AsString(signatory.Middle_Name), "", EnumLookup.GetInt(418992) <> 0)) And &HFFFFFFFFL) > (CLng(EnumLookup.GetInt(418996)) And &HFFFFFFFFL), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(4552), StringConverter2.AsString(signatory.Middle_Name)), "")), ConditionalText.Choose((CLng(AppHelpers.StringComparer.CompareString(StringConverter2.AsString(signatory.Last_Name), "", EnumLookup.GetInt(419000) <> 0)) And &HFFFFFFFFL) > (CLng(EnumLookup.GetInt(419004)) And &HFFFFFFFFL), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(4552), StringConverter2.AsString(signatory.Last_Name)), ""))))
                                If AppHelpers.StringComparer.CompareString(StringConverter2.AsString(KeyConverter.ToKey(GridCellDataReader.GetData(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(designationColumn, IndexFormatter.ToText(row)))))), "", EnumLookup.GetInt(419008) <> 0) = 0 Then
                                    CellDataWriter.SetData(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(designationColumn, IndexFormatter.ToText(row))), signatory.Designation)
                                End If
                            ElseIf AppHelpers.StringComparer.CompareString(_reportCode, ManifestDataHolder.GetString2(127061), EnumLookup.GetInt(419012) <> 0) = 0 Then
                                ' Builds the full name the same way as above, then cleans it
                                ' before writing it.
                                CellDataWriter.SetData(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(fullNameColumn, IndexFormatter.ToText(row))), SessionState.Clean(StringJoiner2.Join(StringJoiner2.Join(signatory.First_Name, ConditionalText.Choose((CLng(AppHelpers.StringComparer.CompareString(StringConverter2.AsString(signatory.Middle_Name), "", EnumLookup.GetInt(419016) <> 0)) And &HFFFFFFFFL) > (CLng(EnumLookup.GetInt(419020)) And &HFFFFFFFFL), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(4552), StringConverter2.AsString(signatory.Middle_Name)), "")), ConditionalText.Choose((CLng(AppHelpers.StringComparer.CompareString(StringConverter2.AsString(signatory.Last_Name), "", EnumLookup.GetInt(419024) <> 0)) And &HFFFFFFFFL) > (CLng(EnumLookup.GetInt(419028)) And &HFFFFFFFFL), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(4552), StringConverter2.AsString(signatory.Last_Name)), ""))))
                                ' Writes the PAN straight from the record.
                                CellDataWriter.SetData(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(panColumn, IndexFormatter.ToText(row))), signatory.Pan_No)
                                Dim birthDateCell As unvell.ReoGrid.Cell = AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(birthDateColumn, IndexFormatter.ToText(row)))
                                Dim birthDate As DateTime = signatory.Date_of_Birth
                                ' The birth date is written as text in a looked-up format, not as
                                ' a date value.
                                CellDataWriter.SetData(birthDateCell, DateTextFormatter.FormatDate(birthDate, ManifestDataHolder.GetString2(124384)))
                                If AppHelpers.StringComparer.CompareString(StringConverter2.AsString(KeyConverter.ToKey(GridCellDataReader.GetData(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(designationColumn, IndexFormatter.ToText(row)))))), "", EnumLookup.GetInt(419032) <> 0) = 0 Then
                                    CellDataWriter.SetData(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(designationColumn, IndexFormatter.ToText(row))), signatory.Designation)
                                End If
                            ElseIf AppHelpers.StringComparer.CompareString(_reportCode, ManifestDataHolder.GetString2(522954), EnumLookup.GetInt(419036) <> 0) = 0 Then
                                ' Builds the full name the same way as above. Only the full name
                                ' and, if the cell is empty, the designation are written.
                                CellDataWriter.SetData(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(fullNameColumn, IndexFormatter.ToText(row))), SessionState.Clean(StringJoiner2.Join(StringJoiner2.Join(signatory.First_Name, ConditionalText.Choose((CLng(AppHelpers.StringComparer.CompareString(StringConverter2.AsString(signatory.Middle_Name), "", EnumLookup.GetInt(419040) <> 0)) And &HFFFFFFFFL) > (CLng(EnumLookup.GetInt(419044)) And &HFFFFFFFFL), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(4552), StringConverter2.AsString(signatory.Middle_Name)), "")), ConditionalText.Choose((CLng(AppHelpers.StringComparer.CompareString(StringConverter2.AsString(signatory.Last_Name), "", EnumLookup.GetInt(419048) <> 0)) And &HFFFFFFFFL) > (CLng(EnumLookup.GetInt(419052)) And &HFFFFFFFFL), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(4552), StringConverter2.AsString(signatory.Last_Name)), ""))))
                                If AppHelpers.StringComparer.CompareString(StringConverter2.AsString(KeyConverter.ToKey(GridCellDataReader.GetData(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(designationColumn, IndexFormatter.ToText(row)))))), "", EnumLookup.GetInt(419056) <> 0) = 0 Then
                                    CellDataWriter.SetData(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetWorksheet(ReoGridControl1)), FilterBuilder.BuildFilter(designationColumn, IndexFormatter.ToText(row))), signatory.Designation)
                                End If
                            End If
                        End If
                    End If
                Next
                ' The progress display is stopped and the completion message shown inside the Try,
                ' so they run only when every row succeeded.
                SessionState.StopProgress()
                MessageBoxPresenter.Show(ManifestDataHolder.GetString2(141940), ManifestDataHolder.GetString2(499049), CType(EnumLookup.GetInt(419068), MessageBoxButtons), CType(EnumLookup.GetInt(419072), MessageBoxIcon))
            Catch ex As Exception
                ' On an exception only the progress display is stopped. Unlike the two methods
                ' above, no error is shown, and rows already filled keep their values.
                SessionState.StopProgress()
            End Try
        End If
    End Sub

End Class
