' Derives an average and a threshold from the selected grid range, records both as rows in
' ResultTable and sends a matching update through the remote server. SaveCellValues acts only when
' the normalized report code equals one manifest string. It then finds a header span whose
' direction depends on _viewMode, counts that span's non-blank cells, and divides a value taken
' from the selected range by that count. The result rows and the remote command each pick between
' two manifest description strings using the same AppSettings.Encoding test, so they stay
' consistent. Any exception is logged, shown to the user and passed to App.ErrorHandler.Recover.
Imports unvell.ReoGrid
Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent
#Region "Global Veriables"
#End Region

    Private Sub SaveCellValues()
        Try
            ' Everything below is skipped unless the normalized report code matches, including the
            ' remote update. The third argument passes a flag that is true when a manifest integer
            ' is non-zero.
            If (App.StringComparer.CompareString(App.TextNormalizer.Normalize(_reportCode), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(379591)), App.ManifestKeyHolder.GetInt(411928) <> 0) = 0) Then
                ' startLetter is fixed from a manifest character code and is used only in the
                ' first view-mode branch. The else branch overwrites letterChar before reading it.
                Dim letterChar As Char = App.CharConverter.ToChar(App.ManifestKeyHolder.GetInt(411932))
                Dim startLetter As String = App.CharToString.Convert(letterChar)
                Dim endLetter As String = ""
                Dim headerText As String = ""
                Dim firstCell As Cell = Nothing
                Dim lastCell As Cell = Nothing

                If (_viewMode = App.ManifestKeyHolder.GetInt(411936)) Then
                    ' Fix truncates toward zero after the constant adjustment, so a fractional row
                    ' such as 4.7 becomes 4 rather than being rounded up.
                    Dim startRow As Integer = CInt(Fix(App.IntegerConverter.ToWhole(App.DoubleConverter.ToDouble(CObj(App.RangeStartReader.GetStartRow(_selectedRange))) - App.ManifestKeyHolder.GetConstant(411940))))
                    Dim endRow As Integer = CInt(Fix(App.IntegerConverter.ToWhole(App.DoubleConverter.ToDouble(CObj(App.RangeRowReader.GetEndRow(_selectedRange))) + App.ManifestKeyHolder.GetConstant(411948))))

                    ' The column letter is a character code offset by a row number, so each extra
                    ' row moves the letter one character further.
                    letterChar = App.CharConverter.ToChar(App.ManifestKeyHolder.GetInt(411956) + startRow)
                    endLetter = App.CharToString.Convert(letterChar)
                    ' In this mode the header is read from a fixed column at endRow. The span
                    ' firstCell..lastCell runs across that same row, from startLetter to
                    ' endLetter.
                    headerText = App.TextConverter.Normalize(App.CellDataReader.ReadContent(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(endRow)))))
                    firstCell = App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(startLetter, App.IndexFormatter.ToText(endRow)))
                    lastCell = App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(endLetter, App.IndexFormatter.ToText(endRow)))
                Else
                    ' Unlike the other branch, the rows are used as read, without a constant
                    ' adjustment.
                    Dim startRow As Integer = CInt(Fix(App.IntegerConverter.ToWhole(App.DoubleConverter.ToDouble(CObj(App.RangeStartReader.GetStartRow(_selectedRange))))))
                    Dim endRow As Integer = CInt(Fix(App.IntegerConverter.ToWhole(App.DoubleConverter.ToDouble(CObj(App.RangeRowReader.GetEndRow(_selectedRange))))))

                    letterChar = App.CharConverter.ToChar(App.ManifestKeyHolder.GetInt(411960) + startRow)
                    endLetter = App.CharToString.Convert(letterChar)
                    ' In this mode the header and the span both run down the single column
                    ' endLetter. The header sits at one fixed row label, and the span runs from
                    ' another fixed label down to endRow.
                    headerText = App.TextConverter.Normalize(App.CellDataReader.ReadContent(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(endLetter, App.ManifestDataHolder.GetString2(12221)))))
                    firstCell = App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(endLetter, App.ManifestDataHolder.GetString2(77933)))
                    lastCell = App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(endLetter, App.IndexFormatter.ToText(endRow)))
                End If

                ' The range is built from the two cells' positions, so headerCells covers every
                ' cell between them, blanks included. Blanks are excluded only by the count below.
                Dim headerCells As Worksheet.CellCollection = App.CellCollector.GetCells(App.SpanRangeResolver.GetRange(App.SheetRangesReader.GetRanges(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.CellAddressor.GetPosition(firstCell), App.CellAddressor.GetPosition(lastCell)))

                ' filledCount is the divisor for the average, and Trim makes whitespace-only cells
                ' count as blank. A count of zero makes the Double division yield Infinity or NaN
                ' instead of raising an error.
                Dim filledCount As Integer = (From rcs As Cell In headerCells Where Trim(rcs.DisplayText) <> "" Select rcs).Count()

                ' Only cells holding data are kept, and they are sorted by row. Counting back from
                ' the end of this list therefore reaches the lowest data cells of the selection,
                ' whatever order the range enumerates them in.
                Dim valueCells As List(Of Cell) = (From item As Cell In App.CellCollector.GetCells(_selectedRange) Where item.Data IsNot Nothing).OrderBy(Function(ByVal order As Cell) order.Row).Select(Function(rcs) rcs).ToList()
                ' Result rows are written only when there are more data cells than a manifest
                ' minimum. Otherwise control goes straight to the remote update.
                If (App.ListCounter3.Count(valueCells) > App.ManifestKeyHolder.GetInt(411964)) Then

                    ' lastValue is the element a manifest-defined distance back from the end of
                    ' the row-ordered list. Its Data is unwrapped before being converted to
                    ' Double.
                    Dim lastValue As Double = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.GridCellDataReader.GetData(App.CellListReader.GetItem(valueCells, App.ListCounter3.Count(valueCells) - App.ManifestKeyHolder.GetInt(411968)))))
                    ' The header text read earlier decides whether rows are produced. A header
                    ' that does not match leaves ResultTable unchanged.
                    If (App.StringComparer.CompareString(App.TextNormalizer.Normalize(headerText), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(499194)), App.ManifestKeyHolder.GetInt(411972) <> 0) = 0) Then

                        ' Example: a lastValue of 120 with a filledCount of 4 gives 30. That
                        ' result is rounded and then passed through CalculateAmount with an empty
                        ' second argument.
                        Dim average As Double = CalculateAmount(App.DoubleFormatter.Round(lastValue / filledCount), "")
                        ' scaledAmount multiplies the already processed average by two manifest
                        ' constants, then repeats the rounding and the CalculateAmount step.
                        Dim scaledAmount As Double = CalculateAmount(App.DoubleFormatter.Round(average * App.ManifestKeyHolder.GetConstant(411976) * App.ManifestKeyHolder.GetConstant(411984)), "")
                        Dim threshold As Double
                        ' threshold takes scaledAmount only when the average strictly exceeds a
                        ' manifest constant. An average equal to or below that constant gets a
                        ' fixed manifest value instead.
                        If (average > App.ManifestKeyHolder.GetConstant(411992)) Then
                            threshold = scaledAmount
                        Else
                            threshold = App.ManifestKeyHolder.GetConstant(412000)
                        End If

                        ' The first result row carries the average. The second row fills the same
                        ' columns but differs in its label, description, value and final integer.
                        Dim insRow As DataRow = App.DataRowFactory.NewRow(ResultTable)
                        App.RowValueWriter.SetRowValue(insRow, App.ManifestDataHolder.GetString2(362122), App.ManifestDataHolder.GetString2(499392))
                        ' This Encoding test uses the same comparison string as the remote update.
                        ' As a result, the description written into the row matches the one
                        ' embedded in the server command.
                        If (App.StringComparer.CompareString(App.AppSettings.Encoding, App.ManifestDataHolder.GetString2(21567), App.ManifestKeyHolder.GetInt(412008) <> 0) = 0) Then
                            App.RowValueWriter.SetRowValue(insRow, App.ManifestDataHolder.GetString2(135666), App.ManifestDataHolder.GetString2(499491))
                        Else
                            App.RowValueWriter.SetRowValue(insRow, App.ManifestDataHolder.GetString2(135666), App.ManifestDataHolder.GetString2(499929))
                        End If
                        App.RowValueWriter.SetRowValue(insRow, App.ManifestDataHolder.GetString2(351251), "")
                        App.RowValueWriter.SetRowValue(insRow, App.ManifestDataHolder.GetString2(45848), App.IndexBoxer.Box(CurrentRound))
                        App.RowValueWriter.SetRowValue(insRow, App.ManifestDataHolder.GetString2(21383), average)
                        App.RowValueWriter.SetRowValue(insRow, App.ManifestDataHolder.GetString2(362086), App.ManifestKeyHolder.GetInt(412012))
                        App.DataRowAdder.Add(App.RowCollectionProvider.GetRows(ResultTable), insRow)

                        ' The row object is reused for the threshold row, which is added to
                        ' ResultTable only after the first row has been added.
                        insRow = App.DataRowFactory.NewRow(ResultTable)
                        App.RowValueWriter.SetRowValue(insRow, App.ManifestDataHolder.GetString2(362122), App.ManifestDataHolder.GetString2(500349))
                        If (App.StringComparer.CompareString(App.AppSettings.Encoding, App.ManifestDataHolder.GetString2(21567), App.ManifestKeyHolder.GetInt(412016) <> 0) = 0) Then
                            App.RowValueWriter.SetRowValue(insRow, App.ManifestDataHolder.GetString2(135666), App.ManifestDataHolder.GetString2(500402))
                        Else
                            App.RowValueWriter.SetRowValue(insRow, App.ManifestDataHolder.GetString2(135666), App.ManifestDataHolder.GetString2(500794))
                        End If
                        App.RowValueWriter.SetRowValue(insRow, App.ManifestDataHolder.GetString2(351251), "")
                        App.RowValueWriter.SetRowValue(insRow, App.ManifestDataHolder.GetString2(45848), App.IndexBoxer.Box(CurrentRound))
                        App.RowValueWriter.SetRowValue(insRow, App.ManifestDataHolder.GetString2(21383), threshold)
                        App.RowValueWriter.SetRowValue(insRow, App.ManifestDataHolder.GetString2(362086), App.ManifestKeyHolder.GetInt(412020))
                        App.DataRowAdder.Add(App.RowCollectionProvider.GetRows(ResultTable), insRow)

                    End If
                End If

                ' This runs whenever the report code matched, even if no rows were added. The two
                ' branches differ only in which description strings go into the command.
                If (App.StringComparer.CompareString(App.AppSettings.Encoding, App.ManifestDataHolder.GetString2(21567), App.ManifestKeyHolder.GetInt(412024) <> 0) = 0) Then
                    Dim server As RemoteClass.RemoteServer = _remoteServer
                    Dim connection As String = App.AppSettings.ReportSubtitle
                    ' New String(n - 1) allocates n elements, so the manifest integer is the
                    ' element count. Six positions, each given by a manifest index, are filled and
                    ' then joined.
                    Dim parts As String() = New String(App.ManifestKeyHolder.GetInt(412028) - 1) {}
                    parts(App.ManifestKeyHolder.GetInt(412032)) = App.ManifestDataHolder.GetString2(501168)
                    parts(App.ManifestKeyHolder.GetInt(412036)) = App.SessionState.ToStr(CObj(App.ManifestDataHolder.GetString2(499491)))
                    parts(App.ManifestKeyHolder.GetInt(412040)) = App.ManifestDataHolder.GetString2(501249)
                    parts(App.ManifestKeyHolder.GetInt(412044)) = App.SessionState.ToStr(CObj(App.ManifestDataHolder.GetString2(500402)))
                    parts(App.ManifestKeyHolder.GetInt(412048)) = App.ManifestDataHolder.GetString2(501286)
                    ' CurrentRound is included as text, the same round value stored in both result
                    ' rows.
                    parts(App.ManifestKeyHolder.GetInt(412052)) = App.IndexFormatter.ToText(CurrentRound)
                    ' The joined text is sent through ExecuteNonQueryNew, with ReportSubtitle as
                    ' the connection argument and AppSettings.LastMessage as the third argument.
                    Dim result As Integer = App.IntConverter.ToInteger(CObj(server.ExecuteNonQueryNew(connection, App.ArrayJoiner.JoinValues(parts), App.AppSettings.LastMessage, Nothing)))
                Else
                    Dim server As RemoteClass.RemoteServer = _remoteServer
                    Dim connection As String = App.AppSettings.ReportSubtitle
                    Dim parts As String() = New String(App.ManifestKeyHolder.GetInt(412056) - 1) {}
                    parts(App.ManifestKeyHolder.GetInt(412060)) = App.ManifestDataHolder.GetString2(501168)
                    parts(App.ManifestKeyHolder.GetInt(412064)) = App.SessionState.ToStr(CObj(App.ManifestDataHolder.GetString2(499929)))
                    parts(App.ManifestKeyHolder.GetInt(412068)) = App.ManifestDataHolder.GetString2(501249)
                    parts(App.ManifestKeyHolder.GetInt(412072)) = App.SessionState.ToStr(CObj(App.ManifestDataHolder.GetString2(500794)))
                    parts(App.ManifestKeyHolder.GetInt(412076)) = App.ManifestDataHolder.GetString2(501286)
                    parts(App.ManifestKeyHolder.GetInt(412080)) = App.IndexFormatter.ToText(CurrentRound)
                    Dim result As Integer = App.IntConverter.ToInteger(CObj(server.ExecuteNonQueryNew(connection, App.ArrayJoiner.JoinValues(parts), App.AppSettings.LastMessage, Nothing)))
                End If
            End If
        Catch ex As Exception
            ' Any failure ends up here, including one in the remote call, and rows already added
            ' to ResultTable stay in place. The error is logged, shown after a manifest prefix,
            ' and then Recover is called.
            App.ErrorLogger.LogException(ex)
            App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(501313), App.ExceptionFormatter.FormatMessage(ex)))
            App.ErrorHandler.Recover()
        End Try
    End Sub
End Class
