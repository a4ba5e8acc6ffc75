' Rewrites formula text, number formats and cell values in the OWC11 spreadsheet held by ExcelObj.
' Every method follows the same path: it takes the worksheet from
' SheetAccessor.GetWorksheet(ExcelObj), turns a column string and a row number into an address
' with FilterBuilder.BuildFilter, then reads text or writes values and formats through
' RangeAccessor. The row loops run from a ManifestKeyHolder start value up to
' AppSettings.ScrollOffsetY. Form fields _fillStep, _isExporting, _isAutoFilling, _reportType,
' _columnSpan and _isApplicable choose what is written. OnRefreshRequested runs RecalculateSheet
' before RefreshSheetLayout, and RefreshSheetLayout uses ParseCellValue to turn cell text into
' numbers.
Imports System.Reflection
Imports OWC11
Imports App
Partial Public Class Frm_FillTypedTable
    Inherits System.Windows.Forms.Form

    ' Working variable -------------------------------
    ' ------------------------------------------------

    Private Sub ApplyRowMarkers()
        ' Uses the row number in the active cell's address to write a value one step below it,
        ' when two neighbouring cells qualify. The whole body sits in a Try with an empty Catch. A
        ' bad address, or a tail that will not convert to a number, ends the method quietly and
        ' leaves the sheet unchanged.
        Try
            ' Only the active cell is looked at, so the result depends on where the selection was
            ' when this runs.
            Dim sel As OWC11.Range = ActiveRangeGetter.GetActiveCell(ExcelObj)
            Dim rngstr As String
            Dim rowcnt As Integer

            ' The reference style comes from ManifestKeyHolder, so the form of the address string,
            ' and with it the parsing on the next lines, depends on that constant. Missing.Value
            ' fills each optional COM argument that is left at its default.
            rngstr = RangeAddressReader.GetAddress(sel, ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(Missing.Value), CType(ManifestKeyHolder.GetInt(111688), OWC11.XlReferenceStyle), ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(Missing.Value))
            ' An address that contains the ManifestDataHolder string is skipped entirely, and no
            ' row number is read from it.
            If Not StringMatcher.Contains(rngstr, ManifestDataHolder.GetString2(43469)) Then
                ' The row count is the text that starts a fixed number of characters after the
                ' first match of the marker string, converted to a number and then to an integer.
                ' If the marker sits at index k, conversion starts at k plus the ManifestKeyHolder
                ' offset.
                rowcnt = CInt(IntegerConverter.ToInteger(NumberConverter.Format(StringSlicer.Substring(StringConverter2.AsString(rngstr), CharIndexFinder.IndexOf(rngstr, ManifestDataHolder.GetString2(58819)) + ManifestKeyHolder.GetInt(111692)))))
                ' The lower bound keeps rowcnt minus the next offset from naming a row before the
                ' allowed start, since the previous-row cell is read on the following line.
                If rowcnt >= ManifestKeyHolder.GetInt(111696) Then
                    ' VB's And does not short-circuit, so both cells are read every time, even
                    ' when the first comparison already fails. Each CompareString result is tested
                    ' against its own ManifestKeyHolder value, not against a literal.
                    If App.StringComparer.CompareString(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(rowcnt - ManifestKeyHolder.GetInt(111700))), ValueUnwrapper.GetObject(Missing.Value))))), "", ManifestKeyHolder.GetInt(111704) <> 0) <> ManifestKeyHolder.GetInt(111708) And App.StringComparer.CompareString(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(rowcnt)), ValueUnwrapper.GetObject(Missing.Value))))), "", ManifestKeyHolder.GetInt(111712) <> 0) <> ManifestKeyHolder.GetInt(111716) Then
                        ' The value written is a number, rowcnt minus a constant, and it goes into
                        ' the first column at row rowcnt itself.
                        RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(rowcnt)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), rowcnt - ManifestKeyHolder.GetInt(111720))
                    End If
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes one formula string per data row into one column. It has no Try, so an exception here,
    ''' for example from an out-of-range part index, passes up to the caller.
    ''' </summary>
    Private Sub WriteRowFormulas()
        ' The default value is kept when _fillStep matches none of the five keys. The first
        ' matching key wins, and the chosen Double becomes the last part of every formula below.
        Dim i As Double = ManifestKeyHolder.GetConstant(111724)
        If _fillStep = ManifestKeyHolder.GetInt(111732) Then
            i = ManifestKeyHolder.GetConstant(111736)
        ElseIf _fillStep = ManifestKeyHolder.GetInt(111744) Then
            i = ManifestKeyHolder.GetConstant(111748)
        ElseIf _fillStep = ManifestKeyHolder.GetInt(111756) Then
            i = ManifestKeyHolder.GetConstant(111760)
        ElseIf _fillStep = ManifestKeyHolder.GetInt(111768) Then
            i = ManifestKeyHolder.GetConstant(111772)
        ElseIf _fillStep = ManifestKeyHolder.GetInt(111780) Then
            i = ManifestKeyHolder.GetConstant(111784)
        End If
        Dim e As Integer
        ' The end row is AppSettings.ScrollOffsetY, which is read once when the loop starts. If
        ' the start is already past it, no row is written.
        For e = ManifestKeyHolder.GetInt(111792) To AppSettings.ScrollOffsetY Step ManifestKeyHolder.GetInt(111828)
            ' The key-column cell ends the loop at its first blank, so rows below a gap keep their
            ' old formulas.
            If App.StringComparer.CompareString(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(e)), ValueUnwrapper.GetObject(Missing.Value))))), "", ManifestKeyHolder.GetInt(111796) <> 0) = 0 Then
                Exit For
            End If
            ' This is the target cell on the same row e, in the column named by the
            ' ManifestDataHolder string.
            Dim urng As OWC11.Range = RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(e)), ValueUnwrapper.GetObject(Missing.Value))
            ' VB sizes an array by its upper bound, so subtracting one gives exactly as many slots
            ' as the ManifestKeyHolder count. The index keys that follow must each fall inside
            ' that range.
            Dim formulaParts(ManifestKeyHolder.GetInt(111800) - 1) As String
            ' The parts alternate fixed text with the row number. For row 7 the sequence is text,
            ' "7", text, "7", text, then i as text, so each formula refers to its own row twice.
            formulaParts(ManifestKeyHolder.GetInt(111804)) = ManifestDataHolder.GetString2(44177)
            formulaParts(ManifestKeyHolder.GetInt(111808)) = IndexFormatter.ToText(e)
            formulaParts(ManifestKeyHolder.GetInt(111812)) = ManifestDataHolder.GetString2(134301)
            formulaParts(ManifestKeyHolder.GetInt(111816)) = IndexFormatter.ToText(e)
            formulaParts(ManifestKeyHolder.GetInt(111820)) = ManifestDataHolder.GetString2(134306)
            formulaParts(ManifestKeyHolder.GetInt(111824)) = DoubleFormatter.ToText(i)
            ' The parts are joined into a single string and stored as the cell's value or formula
            ' text. Nothing is recalculated here.
            RangeValueWriter.SetRangeValues(urng, ArrayJoiner.JoinValues(formulaParts))
        Next
    End Sub

    ''' <summary>
    ''' Writes formulas for export or auto-fill rows, then for one report type adds a pair of
    ''' formulas on the active cell's row. Every failure is swallowed by the final Catch, which can
    ''' leave some rows written and others not.
    ''' </summary>
    Private Sub WriteSectionFormulas()
        Try
            ' This is the same five-way selection as in WriteRowFormulas, but it reads its own set
            ' of keys. Changing the constants for one method does not change the other.
            Dim i As Double = ManifestKeyHolder.GetConstant(111832)
            If _fillStep = ManifestKeyHolder.GetInt(111840) Then
                i = ManifestKeyHolder.GetConstant(111844)
            ElseIf _fillStep = ManifestKeyHolder.GetInt(111852) Then
                i = ManifestKeyHolder.GetConstant(111856)
            ElseIf _fillStep = ManifestKeyHolder.GetInt(111864) Then
                i = ManifestKeyHolder.GetConstant(111868)
            ElseIf _fillStep = ManifestKeyHolder.GetInt(111876) Then
                i = ManifestKeyHolder.GetConstant(111880)
            ElseIf _fillStep = ManifestKeyHolder.GetInt(111888) Then
                i = ManifestKeyHolder.GetConstant(111892)
            End If
            Dim e As Integer
            ' _isExporting is checked first, so when both flags are set only the export formulas
            ' are written. When neither is set, only the report-type block runs.
            If _isExporting Then
                ' As in WriteRowFormulas, reaching an empty key cell uses Exit For, so the
                ' report-type block after the loops still runs.
                For e = ManifestKeyHolder.GetInt(111900) To AppSettings.ScrollOffsetY Step ManifestKeyHolder.GetInt(112028)
                    If App.StringComparer.CompareString(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(e)), ValueUnwrapper.GetObject(Missing.Value)))), "", ManifestKeyHolder.GetInt(111904) <> 0) = 0 Then
                        Exit For
                    End If
                    ' Each export row gets four cells. All four use the same six-part pattern of
                    ' text, row, text, row, shared text and i, and differ only in their first and
                    ' third fixed pieces.
                    Dim firstRange As OWC11.Range = RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(e)), ValueUnwrapper.GetObject(Missing.Value))
                    Dim firstParts(ManifestKeyHolder.GetInt(111908) - 1) As String
                    firstParts(ManifestKeyHolder.GetInt(111912)) = ManifestDataHolder.GetString2(43787)
                    firstParts(ManifestKeyHolder.GetInt(111916)) = IndexFormatter.ToText(e)
                    firstParts(ManifestKeyHolder.GetInt(111920)) = ManifestDataHolder.GetString2(134309)
                    firstParts(ManifestKeyHolder.GetInt(111924)) = IndexFormatter.ToText(e)
                    firstParts(ManifestKeyHolder.GetInt(111928)) = ManifestDataHolder.GetString2(134306)
                    firstParts(ManifestKeyHolder.GetInt(111932)) = DoubleFormatter.ToText(i)
                    RangeValueWriter.SetRangeValues(firstRange, ArrayJoiner.JoinValues(firstParts))
                    ' The second formula targets a different column on the same row, with its own
                    ' pair of fixed text pieces.
                    Dim secondRange As OWC11.Range = RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3176), IndexFormatter.ToText(e)), ValueUnwrapper.GetObject(Missing.Value))
                    Dim secondParts(ManifestKeyHolder.GetInt(111936) - 1) As String
                    secondParts(ManifestKeyHolder.GetInt(111940)) = ManifestDataHolder.GetString2(134314)
                    secondParts(ManifestKeyHolder.GetInt(111944)) = IndexFormatter.ToText(e)
                    secondParts(ManifestKeyHolder.GetInt(111948)) = ManifestDataHolder.GetString2(134319)
                    secondParts(ManifestKeyHolder.GetInt(111952)) = IndexFormatter.ToText(e)
                    secondParts(ManifestKeyHolder.GetInt(111956)) = ManifestDataHolder.GetString2(134306)
                    secondParts(ManifestKeyHolder.GetInt(111960)) = DoubleFormatter.ToText(i)
                    RangeValueWriter.SetRangeValues(secondRange, ArrayJoiner.JoinValues(secondParts))
                    ' The third column follows the same pattern.
                    Dim thirdRange As OWC11.Range = RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(e)), ValueUnwrapper.GetObject(Missing.Value))
                    Dim thirdParts(ManifestKeyHolder.GetInt(111964) - 1) As String
                    thirdParts(ManifestKeyHolder.GetInt(111968)) = ManifestDataHolder.GetString2(134324)
                    thirdParts(ManifestKeyHolder.GetInt(111972)) = IndexFormatter.ToText(e)
                    thirdParts(ManifestKeyHolder.GetInt(111976)) = ManifestDataHolder.GetString2(134329)
                    thirdParts(ManifestKeyHolder.GetInt(111980)) = IndexFormatter.ToText(e)
                    thirdParts(ManifestKeyHolder.GetInt(111984)) = ManifestDataHolder.GetString2(134306)
                    thirdParts(ManifestKeyHolder.GetInt(111988)) = DoubleFormatter.ToText(i)
                    RangeValueWriter.SetRangeValues(thirdRange, ArrayJoiner.JoinValues(thirdParts))
                    ' The fourth column follows the same pattern.
                    Dim fourthRange As OWC11.Range = RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44542), IndexFormatter.ToText(e)), ValueUnwrapper.GetObject(Missing.Value))
                    Dim fourthParts(ManifestKeyHolder.GetInt(111992) - 1) As String
                    fourthParts(ManifestKeyHolder.GetInt(111996)) = ManifestDataHolder.GetString2(44263)
                    fourthParts(ManifestKeyHolder.GetInt(112000)) = IndexFormatter.ToText(e)
                    fourthParts(ManifestKeyHolder.GetInt(112004)) = ManifestDataHolder.GetString2(134334)
                    fourthParts(ManifestKeyHolder.GetInt(112008)) = IndexFormatter.ToText(e)
                    fourthParts(ManifestKeyHolder.GetInt(112012)) = ManifestDataHolder.GetString2(134306)
                    fourthParts(ManifestKeyHolder.GetInt(112016)) = DoubleFormatter.ToText(i)
                    RangeValueWriter.SetRangeValues(fourthRange, ArrayJoiner.JoinValues(fourthParts))
                    ' The number format is chosen per row. Two _fillStep values take one format
                    ' string, and every other value takes the second format. Both are applied to
                    ' the same four cells written above.
                    If _fillStep = ManifestKeyHolder.GetInt(112020) Or _fillStep = ManifestKeyHolder.GetInt(112024) Then
                        NumberFormatSetter.ApplyFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(e)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(45514))
                        NumberFormatSetter.ApplyFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3176), IndexFormatter.ToText(e)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(45514))
                        NumberFormatSetter.ApplyFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(e)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(45514))
                        NumberFormatSetter.ApplyFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44542), IndexFormatter.ToText(e)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(45514))
                    Else
                        NumberFormatSetter.ApplyFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(e)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(134339))
                        NumberFormatSetter.ApplyFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3176), IndexFormatter.ToText(e)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(134339))
                        NumberFormatSetter.ApplyFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(e)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(134339))
                        NumberFormatSetter.ApplyFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44542), IndexFormatter.ToText(e)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(134339))
                    End If
                Next
            ElseIf _isAutoFilling Then
                ' An empty key cell also ends this loop with Exit For.
                For e = ManifestKeyHolder.GetInt(112032) To AppSettings.ScrollOffsetY Step ManifestKeyHolder.GetInt(112092)
                    ' Auto-fill rows get a single formula that has no i value, so _fillStep
                    ' affects only the number format in this branch.
                    If App.StringComparer.CompareString(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(e)), ValueUnwrapper.GetObject(Missing.Value)))), "", ManifestKeyHolder.GetInt(112036) <> 0) = 0 Then
                        Exit For
                    End If
                    ' This is the one target column for the auto-fill total on row e.
                    Dim totalRange As OWC11.Range = RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44548), IndexFormatter.ToText(e)), ValueUnwrapper.GetObject(Missing.Value))
                    ' There are five fixed pieces, each followed by the row number. For row 12 the
                    ' result is text, "12", text, "12", and so on, ending with "12".
                    Dim totalParts(ManifestKeyHolder.GetInt(112040) - 1) As String
                    totalParts(ManifestKeyHolder.GetInt(112044)) = ManifestDataHolder.GetString2(62194)
                    totalParts(ManifestKeyHolder.GetInt(112048)) = IndexFormatter.ToText(e)
                    totalParts(ManifestKeyHolder.GetInt(112052)) = ManifestDataHolder.GetString2(62199)
                    totalParts(ManifestKeyHolder.GetInt(112056)) = IndexFormatter.ToText(e)
                    totalParts(ManifestKeyHolder.GetInt(112060)) = ManifestDataHolder.GetString2(62204)
                    totalParts(ManifestKeyHolder.GetInt(112064)) = IndexFormatter.ToText(e)
                    totalParts(ManifestKeyHolder.GetInt(112068)) = ManifestDataHolder.GetString2(44235)
                    totalParts(ManifestKeyHolder.GetInt(112072)) = IndexFormatter.ToText(e)
                    totalParts(ManifestKeyHolder.GetInt(112076)) = ManifestDataHolder.GetString2(44240)
                    totalParts(ManifestKeyHolder.GetInt(112080)) = IndexFormatter.ToText(e)
                    RangeValueWriter.SetRangeValues(totalRange, ArrayJoiner.JoinValues(totalParts))
                    ' This uses the same two-way _fillStep test as the export branch, applied only
                    ' to the single total cell.
                    If _fillStep = ManifestKeyHolder.GetInt(112084) Or _fillStep = ManifestKeyHolder.GetInt(112088) Then
                        NumberFormatSetter.ApplyFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44548), IndexFormatter.ToText(e)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(45514))
                    Else
                        NumberFormatSetter.ApplyFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44548), IndexFormatter.ToText(e)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(134339))
                    End If
                Next
            End If
            ' This block runs after whichever loop ran, or with no loop at all. It is keyed only
            ' on _reportType matching a stored string.
            If App.StringComparer.CompareString(_reportType, ManifestDataHolder.GetString2(127061), ManifestKeyHolder.GetInt(112096) <> 0) = 0 Then
                ' The row comes from the active cell, not from any loop. If the selection moved,
                ' the formulas land on that row.
                Dim activeRow As Integer = RangeRowInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(ExcelObj))
                ' The If(x, "") form turns a Nothing address into an empty string before the range
                ' lookup, and the same guard is used on each join below.
                Dim rowRange As OWC11.Range = RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), If(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexBoxer.ToText(activeRow)), ""), ValueUnwrapper.GetObject(Missing.Value))
                ' Three text pieces, each followed by the active row number, make up the first
                ' formula.
                Dim rowParts(ManifestKeyHolder.GetInt(112100) - 1) As String
                rowParts(ManifestKeyHolder.GetInt(112104)) = ManifestDataHolder.GetString2(134348)
                rowParts(ManifestKeyHolder.GetInt(112108)) = IndexBoxer.ToText(activeRow)
                rowParts(ManifestKeyHolder.GetInt(112112)) = ManifestDataHolder.GetString2(44212)
                rowParts(ManifestKeyHolder.GetInt(112116)) = IndexBoxer.ToText(activeRow)
                rowParts(ManifestKeyHolder.GetInt(112120)) = ManifestDataHolder.GetString2(44217)
                rowParts(ManifestKeyHolder.GetInt(112124)) = IndexBoxer.ToText(activeRow)
                RangeValueWriter.SetRangeValues(rowRange, If(ArrayJoiner.JoinValues(rowParts), ""))
                ' The second formula starts with the same five text pieces as the auto-fill total,
                ' then adds two more pairs, for seven pairs in all.
                Dim sumRange As OWC11.Range = RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), If(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3173), IndexBoxer.ToText(activeRow)), ""), ValueUnwrapper.GetObject(Missing.Value))
                Dim sumParts(ManifestKeyHolder.GetInt(112128) - 1) As String
                sumParts(ManifestKeyHolder.GetInt(112132)) = ManifestDataHolder.GetString2(62194)
                sumParts(ManifestKeyHolder.GetInt(112136)) = IndexBoxer.ToText(activeRow)
                sumParts(ManifestKeyHolder.GetInt(112140)) = ManifestDataHolder.GetString2(62199)
                sumParts(ManifestKeyHolder.GetInt(112144)) = IndexBoxer.ToText(activeRow)
                sumParts(ManifestKeyHolder.GetInt(112148)) = ManifestDataHolder.GetString2(62204)
                sumParts(ManifestKeyHolder.GetInt(112152)) = IndexBoxer.ToText(activeRow)
                sumParts(ManifestKeyHolder.GetInt(112156)) = ManifestDataHolder.GetString2(44235)
                sumParts(ManifestKeyHolder.GetInt(112160)) = IndexBoxer.ToText(activeRow)
                sumParts(ManifestKeyHolder.GetInt(112164)) = ManifestDataHolder.GetString2(44240)
                sumParts(ManifestKeyHolder.GetInt(112168)) = IndexBoxer.ToText(activeRow)
                sumParts(ManifestKeyHolder.GetInt(112172)) = ManifestDataHolder.GetString2(134353)
                sumParts(ManifestKeyHolder.GetInt(112176)) = IndexBoxer.ToText(activeRow)
                sumParts(ManifestKeyHolder.GetInt(112180)) = ManifestDataHolder.GetString2(134358)
                sumParts(ManifestKeyHolder.GetInt(112184)) = IndexBoxer.ToText(activeRow)
                ' Both report-row formulas are written as joined text, like the loop formulas.
                RangeValueWriter.SetRangeValues(sumRange, If(ArrayJoiner.JoinValues(sumParts), ""))
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' This runs only while _isApplicable is set. The order matters: the range step comes first,
    ''' then the recalculation, and then the layout pass reads and rewrites the recalculated cells.
    ''' </summary>
    Private Sub OnRefreshRequested(sender As Object, e As EventArgs)
        If _isApplicable Then
            ' The range runs from a fixed start address to the cell at column
            ' ColumnLetter(constant + _columnSpan) on row AppSettings.ScrollOffsetY. The end
            ' corner therefore grows with the column span and the row limit.
            RangeActivator.Process(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(134363), FilterBuilder.BuildFilter(ColumnLetter(ManifestKeyHolder.GetInt(112188) + _columnSpan), IndexFormatter.ToText(AppSettings.ScrollOffsetY))))
            RecalculateSheet()
            RefreshSheetLayout()

        End If
    End Sub

    ''' <summary>
    ''' Converts cell text to a Double by splitting it at a marker string and adjusting the head
    ''' part by a constant, based on the tail. Conversion errors are not caught here. When called
    ''' from RefreshSheetLayout, such an error ends that whole sweep.
    ''' </summary>
    Private Function ParseCellValue(cvalue As String) As Double

        Dim retvalue As Double
        ' The two ItemCount values take the unscaled path. Every other ItemCount first scales the
        ' value and divides the result at the end.
        If AppSettings.ItemCount = ManifestKeyHolder.GetInt(112192) Or AppSettings.ItemCount = ManifestKeyHolder.GetInt(112196) Then

            ' Text without the marker is converted as a whole and returned without adjustment.
            If StringMatcher.Contains(cvalue, ManifestDataHolder.GetString2(3022)) Then


                ' The whole value is compared with a threshold. At or above it, a qualifying tail
                ' adds a constant to the head. Below it, a qualifying tail subtracts a constant.
                If NumberConverter.Format(cvalue) >= ManifestKeyHolder.GetConstant(112200) Then


                    If NumberConverter.Format(StringSlicer.Substring(cvalue, CharIndexFinder.IndexOf(cvalue, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(112208) Then

                        ' The piece before that occurrence, as cut by SubstringExtractor, is
                        ' converted, and a constant is added when the tail reached the threshold.
                        retvalue = NumberConverter.Format(SubstringExtractor.Cut(cvalue, ManifestKeyHolder.GetInt(112216), CharIndexFinder.IndexOf(cvalue, ManifestDataHolder.GetString2(3022)))) + ManifestKeyHolder.GetConstant(112220)
                    Else
                        ' The tail is below its threshold, so the head is returned as converted,
                        ' with no adjustment.
                        retvalue = NumberConverter.Format(SubstringExtractor.Cut(cvalue, ManifestKeyHolder.GetInt(112228), CharIndexFinder.IndexOf(cvalue, ManifestDataHolder.GetString2(3022))))
                    End If
                Else

                    ' This is the below-threshold side. With the marker at index k, the tail is
                    ' the text from k and the head is the text cut from the start index up to k.
                    If NumberConverter.Format(StringSlicer.Substring(cvalue, CharIndexFinder.IndexOf(cvalue, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(112232) Then
                        ' A qualifying tail moves the result away from the head by subtracting the
                        ' constant.
                        retvalue = NumberConverter.Format(SubstringExtractor.Cut(cvalue, ManifestKeyHolder.GetInt(112240), CharIndexFinder.IndexOf(cvalue, ManifestDataHolder.GetString2(3022)))) - ManifestKeyHolder.GetConstant(112244)
                    Else
                        ' A tail under the threshold returns the head unchanged.
                        retvalue = NumberConverter.Format(SubstringExtractor.Cut(cvalue, ManifestKeyHolder.GetInt(112252), CharIndexFinder.IndexOf(cvalue, ManifestDataHolder.GetString2(3022))))
                    End If
                End If

                Return retvalue
            Else
                Return NumberConverter.Format(cvalue)
            End If
        Else

            ' The value is multiplied and turned back into text first, so the marker search below
            ' runs on the scaled text, not on the original input.
            cvalue = DoubleFormatter.ToText(NumberConverter.Format(cvalue) * ManifestKeyHolder.GetConstant(112256))

            ' This uses the same marker test as the first path, but on the scaled string.
            If StringMatcher.Contains(cvalue, ManifestDataHolder.GetString2(3022)) Then

                ' The same sign test is applied to the scaled value.
                If NumberConverter.Format(cvalue) >= ManifestKeyHolder.GetConstant(112264) Then

                    If NumberConverter.Format(StringSlicer.Substring(cvalue, CharIndexFinder.IndexOf(cvalue, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(112272) Then

                        ' The head is adjusted as in the first path and then divided by a constant
                        ' from ManifestKeyHolder. The order is adjustment first, then division.
                        retvalue = (NumberConverter.Format(SubstringExtractor.Cut(cvalue, ManifestKeyHolder.GetInt(112280), CharIndexFinder.IndexOf(cvalue, ManifestDataHolder.GetString2(3022)))) + ManifestKeyHolder.GetConstant(112284)) / ManifestKeyHolder.GetConstant(112292)
                    Else


                        ' The head is not adjusted and is only divided.
                        retvalue = NumberConverter.Format(SubstringExtractor.Cut(cvalue, ManifestKeyHolder.GetInt(112300), CharIndexFinder.IndexOf(cvalue, ManifestDataHolder.GetString2(3022)))) / ManifestKeyHolder.GetConstant(112304)


                    End If


                Else

                    ' This is the below-threshold side of the scaled path, with the tail taken
                    ' from the marker index as before.
                    If NumberConverter.Format(StringSlicer.Substring(cvalue, CharIndexFinder.IndexOf(cvalue, ManifestDataHolder.GetString2(3022)))) >= ManifestKeyHolder.GetConstant(112312) Then

                        ' The constant is subtracted from the head before the division.
                        retvalue = (NumberConverter.Format(SubstringExtractor.Cut(cvalue, ManifestKeyHolder.GetInt(112320), CharIndexFinder.IndexOf(cvalue, ManifestDataHolder.GetString2(3022)))) - ManifestKeyHolder.GetConstant(112324)) / ManifestKeyHolder.GetConstant(112332)
                    Else


                        ' The head is divided without adjustment.
                        retvalue = NumberConverter.Format(SubstringExtractor.Cut(cvalue, ManifestKeyHolder.GetInt(112340), CharIndexFinder.IndexOf(cvalue, ManifestDataHolder.GetString2(3022)))) / ManifestKeyHolder.GetConstant(112344)


                    End If
                End If


                Return retvalue



            Else
                ' Scaled text without the marker is converted and divided, so every return on this
                ' path divides by a constant.
                Return NumberConverter.Format(cvalue) / ManifestKeyHolder.GetConstant(112352)
            End If
        End If

    End Function

    ''' <summary>
    ''' Raised by the spreadsheet control for each executed command. Only the one command id from
    ''' ManifestKeyHolder triggers a layout pass, and any error from that pass is dropped.
    ''' </summary>
    Private Sub OnCommandExecuted(sender As Object, e As AxOWC11.ISpreadsheetEventSink_CommandExecuteEvent) Handles ExcelObj.CommandExecute
        Try
            If ConditionalEqualityChecker.AreEqual(e.command, ManifestKeyHolder.GetInt(112360), ManifestKeyHolder.GetInt(112364) <> 0) Then
                RefreshSheetLayout()
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub OnPlaceholderEvent(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Makes two passes over the sheet. The first formats the key column down to its first blank.
    ''' The second reads each column's header text to decide, per cell, whether to clear it,
    ''' reformat it or rewrite its value. Any exception stops the rest of the pass without notice.
    ''' </summary>
    Private Sub RefreshSheetLayout()
        Try
            ' When the sheet is protected, its flag is changed before any write in this method.
            ' The boolean passed comes from a ManifestKeyHolder value.
            If EnabledFlagReader.IsProtected(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj))) Then
                SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(112368) <> 0)
            End If

            Dim icol, irow As Integer
            Dim colName As String = ""
            ' The first pass stops at the first blank key cell, like the formula loops.
            For irow = ManifestKeyHolder.GetInt(112372) To AppSettings.ScrollOffsetY Step ManifestKeyHolder.GetInt(112380)
                If App.StringComparer.CompareString(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(irow)), ValueUnwrapper.GetObject(Missing.Value))))), "", ManifestKeyHolder.GetInt(112376) <> 0) = 0 Then
                    Exit For
                End If
                NumberFormatSetter.ApplyFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(irow)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(134368))
            Next

            ' The second pass has no blank-row stop. It visits every row up to ScrollOffsetY and
            ' every column up to _columnSpan plus a constant.
            For irow = ManifestKeyHolder.GetInt(112384) To AppSettings.ScrollOffsetY Step ManifestKeyHolder.GetInt(112448)
                For icol = ManifestKeyHolder.GetInt(112392) To _columnSpan + ManifestKeyHolder.GetInt(112388) Step ManifestKeyHolder.GetInt(112444)
                    ' Above the column threshold, the name is the ManifestDataHolder prefix
                    ' followed by a letter for the offset index. At or below it, the name is only
                    ' a letter, so the two ranges produce differently shaped addresses.
                    If icol > ManifestKeyHolder.GetInt(112396) Then
                        Dim offsetCol As Integer = icol - ManifestKeyHolder.GetInt(112400)
                        colName = FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(offsetCol + ManifestKeyHolder.GetInt(112404))))
                    Else
                        colName = ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(icol + ManifestKeyHolder.GetInt(112408)))
                    End If

                    ' The header row is named by a fixed string. This branch needs both the header
                    ' marker and an active selection wider than the given column count. If the
                    ' selection is narrower, the cell falls through to the later header tests.
                    If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(129509)) And RangeColumnInfoReader.GetCount(ActiveRangeGetter.GetActiveCell(ExcelObj)) > ManifestKeyHolder.GetInt(112412) Then
                        ' Empty cells are left alone, so blank rows inside this column are skipped
                        ' rather than parsed.
                        If App.StringComparer.CompareString(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, IndexFormatter.ToText(irow)), ValueUnwrapper.GetObject(Missing.Value))))), "", ManifestKeyHolder.GetInt(112416) <> 0) <> 0 Then
                            ' A cell whose text equals the stored string is cleared instead of
                            ' converted.
                            If App.StringComparer.CompareString(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, IndexFormatter.ToText(irow)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(6934), ManifestKeyHolder.GetInt(112420) <> 0) = 0 Then
                                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, IndexFormatter.ToText(irow)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), "")
                            ElseIf AppSettings.ItemCount = ManifestKeyHolder.GetInt(112424) Or AppSettings.ItemCount = ManifestKeyHolder.GetInt(112428) Then
                                NumberFormatSetter.ApplyFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, IndexFormatter.ToText(irow)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(45514))
                                ' The value is read, parsed by ParseCellValue and written back
                                ' into the same cell. Running the pass again parses the already
                                ' rewritten value.
                                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, IndexFormatter.ToText(irow)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ParseCellValue(StringConverter.ToText(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, IndexFormatter.ToText(irow)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))))
                            Else
                                NumberFormatSetter.ApplyFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, IndexFormatter.ToText(irow)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(134339))
                                ' The parsed number is formatted with a stored pattern and written
                                ' as text rather than as a Double.
                                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, IndexFormatter.ToText(irow)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), NumberFormatter.Format(ParseCellValue(StringConverter.ToText(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, IndexFormatter.ToText(irow)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))), ManifestDataHolder.GetString2(58274)))
                            End If
                        End If
                    ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(129925)) Then
                        NumberFormatSetter.ApplyFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, IndexFormatter.ToText(irow)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(134339))
                    ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(129776)) Or StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(129925)) Or StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(129799)) Then
                        ' Headers with any of three markers share one number format.
                        NumberFormatSetter.ApplyFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, IndexFormatter.ToText(irow)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(134383))
                    ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134400))) Then
                        NumberFormatSetter.ApplyFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, IndexFormatter.ToText(irow)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(6098))
                    ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(131630))) Then
                        NumberFormatSetter.ApplyFormat(ActiveRangeGetter.GetActiveCell(ExcelObj), ManifestDataHolder.GetString2(131752))
                    ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134443))) Then
                        NumberFormatSetter.ApplyFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, IndexFormatter.ToText(irow)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(134339))
                    ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(129668))) Then
                        ' The cell text is swapped between two stored strings. Text equal to the
                        ' first string becomes one value, text equal to the second becomes
                        ' another, and any other text is left unchanged.
                        If ConditionalEqualityChecker.AreEqual(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, IndexFormatter.ToText(irow)), ValueUnwrapper.GetObject(Missing.Value))), ManifestDataHolder.GetString2(45514), ManifestKeyHolder.GetInt(112432) <> 0) Then
                            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, IndexFormatter.ToText(irow)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ManifestDataHolder.GetString2(134460))
                        ElseIf ConditionalEqualityChecker.AreEqual(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, IndexFormatter.ToText(irow)), ValueUnwrapper.GetObject(Missing.Value))), ManifestDataHolder.GetString2(12221), ManifestKeyHolder.GetInt(112436) <> 0) Then
                            RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, IndexFormatter.ToText(irow)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ManifestDataHolder.GetString2(134471))
                        End If
                    ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(colName, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(129912)) Then
                        ' AppSettings.WindowY chooses between two formats. As in the branch above,
                        ' the format is applied to the active cell rather than to row irow.
                        If AppSettings.WindowY = ManifestKeyHolder.GetInt(112440) Then
                            NumberFormatSetter.ApplyFormat(ActiveRangeGetter.GetActiveCell(ExcelObj), ManifestDataHolder.GetString2(134339))
                        Else
                            NumberFormatSetter.ApplyFormat(ActiveRangeGetter.GetActiveCell(ExcelObj), ManifestDataHolder.GetString2(45514))
                        End If
                    End If
                Next
            Next

        Catch ex As Exception
        End Try
    End Sub
End Class
