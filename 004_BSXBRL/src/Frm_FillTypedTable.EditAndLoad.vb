' Handles edit and key events for a typed-table form hosted in an OWC11 spreadsheet control, and
' builds markup for the table from remotely loaded data. HandleEndEdit runs after a cell edit. It
' may cancel the edit; otherwise it picks a number format, or rewrites the entered value, from the
' text of a related cell whose address is derived from the selection's address.
' OnSpreadsheetKeyDown reacts to a configured set of keys: it marks the form dirty, then either
' calls ApplyRowMarkers or shows a balloon tooltip carrying the validation message. LoadTableData
' fills a DataSet through _remoteServer and joins two of its tables row by row. For each matching
' row it builds a record key, emits record markup once per key through AppendRecordHtml, guarded
' by _cellCache, and emits cell markup through AppendCellHtml into _rowsHtml. GetStatusCode turns
' a caption into one of two codes that LoadTableData branches on, using the lookup table in
' _dataSet.
Imports System.Reflection
Imports App

Partial Public Class Frm_FillTypedTable
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs after every committed cell edit. The first block applies only when _reportType matches
    ''' a configured report type. The second block applies only to selections larger than configured
    ''' row and column thresholds. That block reads a related cell and tests its normalized text
    ''' against a chain of marker strings. Only the first marker found decides what happens: it
    ''' either sets a number format on the selection or rewrites e.finalValue. Exceptions are logged
    ''' and passed to ErrorHandler.Recover, so nothing is thrown back into the spreadsheet control.
    ''' </summary>
    Private Sub HandleEndEdit(sender As Object, e As AxOWC11.ISpreadsheetEventSink_EndEditEvent) Handles ExcelObj.EndEdit
        Try
            ' The third argument to CompareString is a flag taken from a configured integer
            ' (nonzero becomes True), and a result of 0 is treated as a match. The same pattern is
            ' used for every comparison in this file.
            If App.StringComparer.CompareString(_reportType, ManifestDataHolder.GetString2(127061), ManifestKeyHolder.GetInt(112452) <> 0) = 0 Then
                ' WriteSectionFormulas runs before the cancel check below, so section formulas are
                ' rewritten even when the edit is then cancelled.
                Call WriteSectionFormulas()

                ' The selection is fetched again for each count, and VB's Or does not
                ' short-circuit, so all three counts are always read. Any one of them equal to its
                ' configured value cancels the edit.
                If RangeColumnInfoReader.GetColumnCount(ActiveRangeGetter.GetSelection(ExcelObj)) = ManifestKeyHolder.GetInt(112456) Or RangeColumnInfoReader.GetColumnCount(ActiveRangeGetter.GetSelection(ExcelObj)) = ManifestKeyHolder.GetInt(112460) Or RangeRowInfoReader.GetRowCount(ActiveRangeGetter.GetSelection(ExcelObj)) = ManifestKeyHolder.GetInt(112464) Then
                    ' e.cancel is a ByRef wrapper, so the flag has to be written through
                    ' ByRefSetter rather than assigned. Exit Sub then skips all the formatting
                    ' logic below.
                    ByRefSetter.SetValue(e.cancel, ManifestKeyHolder.GetInt(112468) <> 0)
                    Exit Sub
                End If
            End If

            ' Both dimensions must exceed their thresholds. And does not short-circuit, so both
            ' counts are read even when the first test already fails.
            If RangeColumnInfoReader.GetColumnCount(ActiveRangeGetter.GetSelection(ExcelObj)) > ManifestKeyHolder.GetInt(112472) And RangeRowInfoReader.GetRowCount(ActiveRangeGetter.GetSelection(ExcelObj)) > ManifestKeyHolder.GetInt(112476) Then
                Dim selection As OWC11.Range = ActiveRangeGetter.GetSelection(ExcelObj)
                Dim cellAddress As String
                ' Missing.Value is passed for each optional COM argument of the address call, so
                ' the control applies its own defaults for those parameters.
                Dim rowAbsolute As Object = ValueUnwrapper.GetObject(Missing.Value)
                Dim columnAbsolute As Object = ValueUnwrapper.GetObject(Missing.Value)
                Dim referenceStyle As Integer = ManifestKeyHolder.GetInt(112480)
                Dim external As Object = ValueUnwrapper.GetObject(Missing.Value)
                Dim relativeTo As Object = ValueUnwrapper.GetObject(Missing.Value)
                ' Only a slice of the local address, taken at configured offsets, is kept. Each
                ' branch below combines it with a fixed string to address the related cell it
                ' inspects.
                cellAddress = SubstringExtractor.Slice(RangeAddressReader.GetAddressLocal(selection, rowAbsolute, columnAbsolute, CType(referenceStyle, OWC11.XlReferenceStyle), external, relativeTo), ManifestKeyHolder.GetInt(112484), ManifestKeyHolder.GetInt(112488))

                ' Each branch reads and normalizes the related cell again and checks for a
                ' substring, not an exact value. Branch order therefore matters: a cell text
                ' containing an earlier marker never reaches a later branch.
                If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetCellText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(cellAddress, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(129509)) Then
                    Dim parsedValue As Double
                    ' AppSettings.ItemCount picks between two number formats. The
                    ' parse-and-write-back steps are the same in both arms.
                    If AppSettings.ItemCount = ManifestKeyHolder.GetInt(112492) Or AppSettings.ItemCount = ManifestKeyHolder.GetInt(112496) Then
                        NumberFormatSetter.SetNumberFormat(ActiveRangeGetter.GetSelection(ExcelObj), ManifestDataHolder.GetString2(45514))
                        ' The entered text is passed through ParseCellValue. The resulting Double
                        ' is turned back into text and written through the ByRef, so the cell
                        ' stores the parsed form instead of what was typed.
                        Dim finalValue As OWC11.ByRef = e.finalValue
                        parsedValue = ParseCellValue(StringConverter.ToText(EditValueCopier.GetValue(e.finalValue)))
                        ByRefSetter.SetValue(finalValue, DoubleBoxer.ToText(parsedValue))
                    Else
                        NumberFormatSetter.SetNumberFormat(ActiveRangeGetter.GetSelection(ExcelObj), ManifestDataHolder.GetString2(134339))
                        Dim finalValue As OWC11.ByRef = e.finalValue
                        parsedValue = ParseCellValue(StringConverter.ToText(EditValueCopier.GetValue(e.finalValue)))
                        ByRefSetter.SetValue(finalValue, DoubleBoxer.ToText(parsedValue))
                    End If
                    ' A refresh is issued only in this branch, because it is the only one that
                    ' rewrites the entered value as well as the format.
                    SpreadsheetRefresher.Refresh(ExcelObj)
                ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetCellText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(cellAddress, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(129031))) Then
                    ' Values no longer than a configured length are left as typed. For longer
                    ' values, a slice at configured offsets is compared with a marker string. When
                    ' they differ, the marker is combined with the value through
                    ' FilterBuilder.BuildFilter. A value whose slice already equals the marker is
                    ' kept as it is.
                    If CountChecker.GetLength(StringConverter2.AsString(KeyConverter.ToKey(EditValueCopier.GetValue(e.finalValue)))) > ManifestKeyHolder.GetInt(112500) Then
                        If App.StringComparer.CompareString(SubstringExtractor.Slice(KeyConverter.ToKey(EditValueCopier.GetValue(e.finalValue)), ManifestKeyHolder.GetInt(112504), ManifestKeyHolder.GetInt(112508)), ManifestDataHolder.GetString2(12688), ManifestKeyHolder.GetInt(112512) <> 0) <> 0 Then
                            ByRefSetter.SetValue(e.finalValue, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(12688), KeyConverter.ToKey(EditValueCopier.GetValue(e.finalValue))))
                        End If
                    End If
                ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetCellText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(cellAddress, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(129925)) Then
                    ' The chosen format is set on the whole current selection, not only on the
                    ' related cell that was inspected.
                    NumberFormatSetter.SetNumberFormat(ActiveRangeGetter.GetSelection(ExcelObj), ManifestDataHolder.GetString2(134339))
                ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetCellText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(cellAddress, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(129776)) Or StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetCellText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(cellAddress, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(129799)) Then
                    ' Two different markers lead to the same number format here. Both Contains
                    ' checks are evaluated, since Or does not short-circuit.
                    NumberFormatSetter.SetNumberFormat(ActiveRangeGetter.GetSelection(ExcelObj), ManifestDataHolder.GetString2(134383))
                ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetCellText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(cellAddress, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134400))) Then
                    NumberFormatSetter.SetNumberFormat(ActiveRangeGetter.GetSelection(ExcelObj), ManifestDataHolder.GetString2(6098))
                ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetCellText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(cellAddress, ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(131630))) Then
                    ' This branch and the next one build the related address with a different
                    ' fixed string from the other branches, so they inspect a different
                    ' neighbouring cell.
                    NumberFormatSetter.SetNumberFormat(ActiveRangeGetter.GetSelection(ExcelObj), ManifestDataHolder.GetString2(131752))
                ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetCellText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(cellAddress, ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134480))) Then
                    NumberFormatSetter.SetNumberFormat(ActiveRangeGetter.GetSelection(ExcelObj), ManifestDataHolder.GetString2(6098))
                ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetCellText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(cellAddress, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134616))) Then
                    NumberFormatSetter.SetNumberFormat(ActiveRangeGetter.GetSelection(ExcelObj), ManifestDataHolder.GetString2(134339))
                ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetCellText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(cellAddress, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(129912)) Then
                    ' For this marker the format depends on AppSettings.WindowY equalling a
                    ' configured value. The two possible formats are the same pair that the
                    ' ItemCount branch above chooses between.
                    If AppSettings.WindowY = ManifestKeyHolder.GetInt(112516) Then
                        NumberFormatSetter.SetNumberFormat(ActiveRangeGetter.GetSelection(ExcelObj), ManifestDataHolder.GetString2(134339))
                    Else
                        NumberFormatSetter.SetNumberFormat(ActiveRangeGetter.GetSelection(ExcelObj), ManifestDataHolder.GetString2(45514))
                    End If
                End If
            End If
        Catch ex As Exception
            ' Failures in any part of the handler, including COM calls on the selection, end up
            ' here, and the edit itself is not cancelled.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when the pressed key is one of six configured key codes; every other key is
    ''' ignored without side effects.
    ''' </summary>
    Private Sub OnSpreadsheetKeyDown(sender As Object, e As AxOWC11.ISpreadsheetEventSink_KeyDownEvent) Handles ExcelObj.KeyDown
        Try
            If e.keyCode = ManifestKeyHolder.GetInt(112520) Or e.keyCode = ManifestKeyHolder.GetInt(112524) Or e.keyCode = ManifestKeyHolder.GetInt(112528) Or e.keyCode = ManifestKeyHolder.GetInt(112532) Or e.keyCode = ManifestKeyHolder.GetInt(112536) Or e.keyCode = ManifestKeyHolder.GetInt(112540) Then

                ' _isDirty is set before the inner Try, so the form stays marked as changed even
                ' if building the tooltip fails.
                _isDirty = ManifestKeyHolder.GetInt(112544) <> 0

                Try
                    Dim selection As OWC11.Range = ActiveRangeGetter.GetSelection(ExcelObj)
                    Dim AddressLocal As String
                    Dim p As Point
                    Dim strDescription As String
                    Dim rowAbsolute As Object = ValueUnwrapper.GetObject(Missing.Value)
                    Dim columnAbsolute As Object = ValueUnwrapper.GetObject(Missing.Value)
                    Dim referenceStyle As Integer = ManifestKeyHolder.GetInt(112548)
                    Dim external As Object = ValueUnwrapper.GetObject(Missing.Value)
                    Dim relativeTo As Object = ValueUnwrapper.GetObject(Missing.Value)

                    ' The local address is cut twice: first from a configured start position, then
                    ' up to the first occurrence of a separator string. The remaining text serves
                    ' as the address prefix for the cell whose value feeds the tooltip.
                    AddressLocal = StringSlicer.Substring(RangeAddressReader.GetAddressLocal(selection, rowAbsolute, columnAbsolute, CType(referenceStyle, OWC11.XlReferenceStyle), external, relativeTo), ManifestKeyHolder.GetInt(112552))
                    AddressLocal = SubstringExtractor.Slice(AddressLocal, ManifestKeyHolder.GetInt(112556), IndexFinder.IndexOf(AddressLocal, ManifestDataHolder.GetString2(58819)))

                    ' The mouse position is read twice: X comes from the first read and Y from the
                    ' second. The tooltip is anchored at the combination of the two.
                    Dim mousePoint As Point = PointFactory.GetMousePosition()
                    Dim mouseX As Integer = XCoordinateReader.GetX(mousePoint)
                    mousePoint = PointFactory.GetMousePosition()
                    p = New Point(mouseX, YCoordinateReader.GetY(mousePoint))

                    ' GetValidationMessage decides the path. An empty message means there is
                    ' nothing to warn about, so row markers are refreshed instead of showing a
                    ' tooltip.
                    strDescription = GetValidationMessage()
                    If App.StringComparer.CompareString(strDescription, "", ManifestKeyHolder.GetInt(112560) <> 0) = 0 Then
                        Call ApplyRowMarkers()
                    Else
                        ' Balloon style, active state and icon all come from configured integers.
                        ' They are set before the text and before Show so the tooltip appears with
                        ' them already applied.
                        ToolTipBalloonToggler.SetFlag(TT_Sheet, ManifestKeyHolder.GetInt(112564) <> 0)
                        ToolTipActiveSetter.SetFlag(TT_Sheet, ManifestKeyHolder.GetInt(112568) <> 0)
                        ToolTipIconSetter.SetIcon(TT_Sheet, CType(ManifestKeyHolder.GetInt(112572), ToolTipIcon))
                        ' The tooltip text is the value of the related cell, read with
                        ' Missing.Value for the optional arguments and converted to a string.
                        ToolTipTextSetter.SetText(TT_Sheet, StringConverter.ToText(RangeValueReader.GetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(AddressLocal, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))
                        ' Binds the validation message to the spreadsheet control. Show then
                        ' receives an empty string, with Nothing for the window argument, and is
                        ' placed at point p.
                        ToolTipSheetBinder.Bind(TT_Sheet, ExcelObj, strDescription)
                        ToolTipShower.Show(TT_Sheet, "", Nothing, p)
                    End If
                Catch ex As Exception
                    ' The inner handler covers address parsing and tooltip display. A failure
                    ' there is logged without undoing the _isDirty change.
                    ErrorLogger.LogException(ex)
                    ErrorHandler.Recover()
                End Try
            End If
        Catch ex As Exception
            ' The outer handler covers reading e.keyCode and setting _isDirty.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up rows in a lookup table of _dataSet with a filter expression built around the
    ''' normalized caption. It takes the row at a configured index, reads one column, cleans and
    ''' normalizes that value, and compares it with two expected strings. The result is one of two
    ''' code strings, or an empty string when neither matches. If the filter matches no rows,
    ''' indexing the empty array throws IndexOutOfRangeException; nothing here catches it, so it
    ''' reaches the caller.
    ''' </summary>
    Private Function GetStatusCode(D_Caption As String) As String

        ' The caption is inserted straight into the filter expression between two fixed strings,
        ' so its text becomes part of the DataTable.Select syntax.
        If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(36402)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(134641), SessionState.ToStr(TextConverter.Normalize(D_Caption)), ManifestDataHolder.GetString2(12688)))(ManifestKeyHolder.GetInt(112576)), ManifestDataHolder.GetString2(134674)))))), ManifestDataHolder.GetString2(134695), ManifestKeyHolder.GetInt(112580) <> 0) = 0 Then
            ' LoadTableData compares the returned value with this code and the next one to decide
            ' its primary and secondary row texts.
            GetStatusCode = ManifestDataHolder.GetString2(3176)
        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(36402)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(134641), SessionState.ToStr(TextConverter.Normalize(D_Caption)), ManifestDataHolder.GetString2(12688)))(ManifestKeyHolder.GetInt(112584)), ManifestDataHolder.GetString2(134674)))))), ManifestDataHolder.GetString2(134710), ManifestKeyHolder.GetInt(112588) <> 0) = 0 Then
            GetStatusCode = ManifestDataHolder.GetString2(3179)
        Else
            GetStatusCode = ""
        End If
    End Function

    ''' <summary>
    ''' Appends one cell's markup to strC, chosen by the normalized strDatatype. LoadTableData
    ''' passes its arguments in this order: contextRef, recordKey, sheetName, cellType, unitCode,
    ''' _rowsHtml, cellValue, RowCount. So strOperator receives contextRef, strContextEntity_code
    ''' the record key, strrefContext_ID the sheet name, and strContextName the cell value. Each
    ''' branch fills a string array at configured positions and joins it with
    ''' ArrayJoiner.JoinValues.
    ''' </summary>
    Private Sub AppendCellHtml(ByVal strOperator As String, ByVal strContextEntity_code As String, ByVal strrefContext_ID As String, ByVal strDatatype As String, ByVal strUnit As String, ByRef strC As Text.StringBuilder, ByVal strContextName As String, ByRef RowCount As Integer)

        Dim operatorComparison As Integer = App.StringComparer.CompareString(strOperator, ManifestDataHolder.GetString2(134727), ManifestKeyHolder.GetInt(112592) <> 0)

        ' The first datatype branch is the only numeric one. The cell value goes through
        ' ParseCellValue and is then scaled, and AppSettings.TabWidth is also written into the
        ' markup.
        If App.StringComparer.CompareString(TextNormalizer.Normalize(strDatatype), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134871)), ManifestKeyHolder.GetInt(112596) <> 0) = 0 Then
            ' A VB array declared with upper bound n - 1 holds n elements, so the configured
            ' integer is the element count. The slot order comes from the configured positions,
            ' not from the order of these statements.
            Dim parts As String() = New String(ManifestKeyHolder.GetInt(112600) - 1) {}
            ' In every branch, fixed strings alternate with values. strrefContext_ID and
            ' strOperator appear both near the start and near the end of the fragment.
            parts(ManifestKeyHolder.GetInt(112604)) = ManifestDataHolder.GetString2(7060)
            parts(ManifestKeyHolder.GetInt(112608)) = strrefContext_ID
            parts(ManifestKeyHolder.GetInt(112612)) = ManifestDataHolder.GetString2(80676)
            parts(ManifestKeyHolder.GetInt(112616)) = strOperator
            parts(ManifestKeyHolder.GetInt(112620)) = ManifestDataHolder.GetString2(134916)
            parts(ManifestKeyHolder.GetInt(112624)) = IndexBoxer.ToText(RowCount)
            parts(ManifestKeyHolder.GetInt(112628)) = ManifestDataHolder.GetString2(134933)
            parts(ManifestKeyHolder.GetInt(112632)) = IndexBoxer.ToText(AppSettings.TabWidth)
            parts(ManifestKeyHolder.GetInt(112636)) = ManifestDataHolder.GetString2(134958)
            parts(ManifestKeyHolder.GetInt(112640)) = strContextEntity_code
            parts(ManifestKeyHolder.GetInt(112644)) = ManifestDataHolder.GetString2(134987)
            ' The parsed cell value is multiplied by the factor PowerCalculator.GetFactor returns
            ' for a configured constant and AppSettings.IndentLevel. The product is written as
            ' text.
            parts(ManifestKeyHolder.GetInt(112648)) = DoubleBoxer.ToText(ParseCellValue(TextConverter.Normalize(strContextName)) * PowerCalculator.GetFactor(ManifestKeyHolder.GetConstant(112652), DoubleCaster.ToDouble(AppSettings.IndentLevel)))
            parts(ManifestKeyHolder.GetInt(112660)) = ManifestDataHolder.GetString2(135020)
            parts(ManifestKeyHolder.GetInt(112664)) = strrefContext_ID
            parts(ManifestKeyHolder.GetInt(112668)) = ManifestDataHolder.GetString2(80676)
            parts(ManifestKeyHolder.GetInt(112672)) = strOperator
            parts(ManifestKeyHolder.GetInt(112676)) = ManifestDataHolder.GetString2(7063)
            ' The joined fragment is appended to the caller's builder, which is passed ByRef and
            ' is _rowsHtml when called from LoadTableData.
            Dim htm As Text.StringBuilder = TextBuilderAppender.AppendText(strC, ArrayJoiner.JoinValues(parts))
            Dim br As Text.StringBuilder
            ' A fixed separator string follows each fragment in this branch and the four branches
            ' after it.
            br = TextBuilderAppender.AppendText(strC, ManifestDataHolder.GetString2(58765))
        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(strDatatype), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135025)), ManifestKeyHolder.GetInt(112680) <> 0) = 0 Then
            Dim parts As String() = New String(ManifestKeyHolder.GetInt(112684) - 1) {}
            parts(ManifestKeyHolder.GetInt(112688)) = ManifestDataHolder.GetString2(7060)
            parts(ManifestKeyHolder.GetInt(112692)) = strrefContext_ID
            parts(ManifestKeyHolder.GetInt(112696)) = ManifestDataHolder.GetString2(80676)
            parts(ManifestKeyHolder.GetInt(112700)) = strOperator
            parts(ManifestKeyHolder.GetInt(112704)) = ManifestDataHolder.GetString2(134916)
            parts(ManifestKeyHolder.GetInt(112708)) = IndexBoxer.ToText(RowCount)
            parts(ManifestKeyHolder.GetInt(112712)) = ManifestDataHolder.GetString2(134958)
            parts(ManifestKeyHolder.GetInt(112716)) = strContextEntity_code
            parts(ManifestKeyHolder.GetInt(112720)) = ManifestDataHolder.GetString2(83024)
            parts(ManifestKeyHolder.GetInt(112724)) = SessionState.FormatValue(strContextName)
            parts(ManifestKeyHolder.GetInt(112728)) = ManifestDataHolder.GetString2(135020)
            parts(ManifestKeyHolder.GetInt(112732)) = strrefContext_ID
            parts(ManifestKeyHolder.GetInt(112736)) = ManifestDataHolder.GetString2(80676)
            parts(ManifestKeyHolder.GetInt(112740)) = strOperator
            parts(ManifestKeyHolder.GetInt(112744)) = ManifestDataHolder.GetString2(7063)
            Dim htm As Text.StringBuilder = TextBuilderAppender.AppendText(strC, ArrayJoiner.JoinValues(parts))
            Dim br As Text.StringBuilder
            br = TextBuilderAppender.AppendText(strC, ManifestDataHolder.GetString2(58765))
        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(strDatatype), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(133761)), ManifestKeyHolder.GetInt(112748) <> 0) = 0 Then
            Dim parts As String() = New String(ManifestKeyHolder.GetInt(112752) - 1) {}
            parts(ManifestKeyHolder.GetInt(112756)) = ManifestDataHolder.GetString2(7060)
            parts(ManifestKeyHolder.GetInt(112760)) = strrefContext_ID
            parts(ManifestKeyHolder.GetInt(112764)) = ManifestDataHolder.GetString2(80676)
            parts(ManifestKeyHolder.GetInt(112768)) = strOperator
            parts(ManifestKeyHolder.GetInt(112772)) = ManifestDataHolder.GetString2(134916)
            parts(ManifestKeyHolder.GetInt(112776)) = IndexBoxer.ToText(RowCount)
            parts(ManifestKeyHolder.GetInt(112780)) = ManifestDataHolder.GetString2(135068)
            parts(ManifestKeyHolder.GetInt(112784)) = strContextEntity_code
            parts(ManifestKeyHolder.GetInt(112788)) = ManifestDataHolder.GetString2(135127)
            parts(ManifestKeyHolder.GetInt(112792)) = SessionState.FormatValue(strContextName)
            parts(ManifestKeyHolder.GetInt(112796)) = ManifestDataHolder.GetString2(135020)
            parts(ManifestKeyHolder.GetInt(112800)) = strrefContext_ID
            parts(ManifestKeyHolder.GetInt(112804)) = ManifestDataHolder.GetString2(80676)
            parts(ManifestKeyHolder.GetInt(112808)) = strOperator
            parts(ManifestKeyHolder.GetInt(112812)) = ManifestDataHolder.GetString2(7063)
            Dim htm As Text.StringBuilder = TextBuilderAppender.AppendText(strC, ArrayJoiner.JoinValues(parts))
            Dim br As Text.StringBuilder
            br = TextBuilderAppender.AppendText(strC, ManifestDataHolder.GetString2(58765))
        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(strDatatype), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135176)), ManifestKeyHolder.GetInt(112816) <> 0) = 0 Then
            Dim parts As String() = New String(ManifestKeyHolder.GetInt(112820) - 1) {}
            parts(ManifestKeyHolder.GetInt(112824)) = ManifestDataHolder.GetString2(7060)
            parts(ManifestKeyHolder.GetInt(112828)) = strrefContext_ID
            parts(ManifestKeyHolder.GetInt(112832)) = ManifestDataHolder.GetString2(80676)
            parts(ManifestKeyHolder.GetInt(112836)) = strOperator
            parts(ManifestKeyHolder.GetInt(112840)) = ManifestDataHolder.GetString2(134916)
            parts(ManifestKeyHolder.GetInt(112844)) = IndexBoxer.ToText(RowCount)
            parts(ManifestKeyHolder.GetInt(112848)) = ManifestDataHolder.GetString2(135217)
            parts(ManifestKeyHolder.GetInt(112852)) = strContextEntity_code
            parts(ManifestKeyHolder.GetInt(112856)) = ManifestDataHolder.GetString2(135272)
            parts(ManifestKeyHolder.GetInt(112860)) = SessionState.FormatValue(strContextName)
            parts(ManifestKeyHolder.GetInt(112864)) = ManifestDataHolder.GetString2(135020)
            parts(ManifestKeyHolder.GetInt(112868)) = strrefContext_ID
            parts(ManifestKeyHolder.GetInt(112872)) = ManifestDataHolder.GetString2(80676)
            parts(ManifestKeyHolder.GetInt(112876)) = strOperator
            parts(ManifestKeyHolder.GetInt(112880)) = ManifestDataHolder.GetString2(7063)
            Dim htm As Text.StringBuilder = TextBuilderAppender.AppendText(strC, ArrayJoiner.JoinValues(parts))
            Dim br As Text.StringBuilder
            br = TextBuilderAppender.AppendText(strC, ManifestDataHolder.GetString2(58765))
        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(strDatatype), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135311)), ManifestKeyHolder.GetInt(112884) <> 0) = ManifestKeyHolder.GetInt(112888) Or App.StringComparer.CompareString(TextNormalizer.Normalize(strDatatype), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135336)), ManifestKeyHolder.GetInt(112892) <> 0) = ManifestKeyHolder.GetInt(112896) Then
            Dim parts As String() = New String(ManifestKeyHolder.GetInt(112900) - 1) {}
            parts(ManifestKeyHolder.GetInt(112904)) = ManifestDataHolder.GetString2(7060)
            parts(ManifestKeyHolder.GetInt(112908)) = strrefContext_ID
            parts(ManifestKeyHolder.GetInt(112912)) = ManifestDataHolder.GetString2(80676)
            parts(ManifestKeyHolder.GetInt(112916)) = strOperator
            parts(ManifestKeyHolder.GetInt(112920)) = ManifestDataHolder.GetString2(134916)
            parts(ManifestKeyHolder.GetInt(112924)) = IndexBoxer.ToText(RowCount)
            parts(ManifestKeyHolder.GetInt(112928)) = ManifestDataHolder.GetString2(135068)
            parts(ManifestKeyHolder.GetInt(112932)) = strContextEntity_code
            parts(ManifestKeyHolder.GetInt(112936)) = ManifestDataHolder.GetString2(135375)
            parts(ManifestKeyHolder.GetInt(112940)) = SessionState.FormatValue(strContextName)
            parts(ManifestKeyHolder.GetInt(112944)) = ManifestDataHolder.GetString2(135020)
            parts(ManifestKeyHolder.GetInt(112948)) = strrefContext_ID
            parts(ManifestKeyHolder.GetInt(112952)) = ManifestDataHolder.GetString2(80676)
            parts(ManifestKeyHolder.GetInt(112956)) = strOperator
            parts(ManifestKeyHolder.GetInt(112960)) = ManifestDataHolder.GetString2(7063)
            Dim htm As Text.StringBuilder = TextBuilderAppender.AppendText(strC, ArrayJoiner.JoinValues(parts))
            Dim br As Text.StringBuilder
            br = TextBuilderAppender.AppendText(strC, ManifestDataHolder.GetString2(58765))
        ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(strDatatype), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135410)), ManifestKeyHolder.GetInt(112964) <> 0) = 0 Then
            Dim parts As String() = New String(ManifestKeyHolder.GetInt(112968) - 1) {}
            parts(ManifestKeyHolder.GetInt(112972)) = ManifestDataHolder.GetString2(7060)
            parts(ManifestKeyHolder.GetInt(112976)) = strrefContext_ID
            parts(ManifestKeyHolder.GetInt(112980)) = ManifestDataHolder.GetString2(80676)
            parts(ManifestKeyHolder.GetInt(112984)) = strOperator
            parts(ManifestKeyHolder.GetInt(112988)) = ManifestDataHolder.GetString2(134916)
            parts(ManifestKeyHolder.GetInt(112992)) = IndexBoxer.ToText(RowCount)
            parts(ManifestKeyHolder.GetInt(112996)) = ManifestDataHolder.GetString2(135217)
            parts(ManifestKeyHolder.GetInt(113000)) = strContextEntity_code
            parts(ManifestKeyHolder.GetInt(113004)) = ManifestDataHolder.GetString2(135375)
            parts(ManifestKeyHolder.GetInt(113008)) = SessionState.FormatValue(strContextName)
            parts(ManifestKeyHolder.GetInt(113012)) = ManifestDataHolder.GetString2(135020)
            parts(ManifestKeyHolder.GetInt(113016)) = strrefContext_ID
            parts(ManifestKeyHolder.GetInt(113020)) = ManifestDataHolder.GetString2(80676)
            parts(ManifestKeyHolder.GetInt(113024)) = strOperator
            parts(ManifestKeyHolder.GetInt(113028)) = ManifestDataHolder.GetString2(7063)
            Dim htm As Text.StringBuilder = TextBuilderAppender.AppendText(strC, ArrayJoiner.JoinValues(parts))
            Dim br As Text.StringBuilder
            br = TextBuilderAppender.AppendText(strC, ManifestDataHolder.GetString2(58765))
        Else
            ' Uses the same fixed strings as the second branch, and no separator is appended after
            ' this fragment.
            Dim parts As String() = New String(ManifestKeyHolder.GetInt(113032) - 1) {}
            parts(ManifestKeyHolder.GetInt(113036)) = ManifestDataHolder.GetString2(7060)
            parts(ManifestKeyHolder.GetInt(113040)) = strrefContext_ID
            parts(ManifestKeyHolder.GetInt(113044)) = ManifestDataHolder.GetString2(80676)
            parts(ManifestKeyHolder.GetInt(113048)) = strOperator
            parts(ManifestKeyHolder.GetInt(113052)) = ManifestDataHolder.GetString2(134916)
            parts(ManifestKeyHolder.GetInt(113056)) = IndexBoxer.ToText(RowCount)
            parts(ManifestKeyHolder.GetInt(113060)) = ManifestDataHolder.GetString2(134958)
            parts(ManifestKeyHolder.GetInt(113064)) = strContextEntity_code
            parts(ManifestKeyHolder.GetInt(113068)) = ManifestDataHolder.GetString2(83024)
            parts(ManifestKeyHolder.GetInt(113072)) = SessionState.FormatValue(strContextName)
            parts(ManifestKeyHolder.GetInt(113076)) = ManifestDataHolder.GetString2(135020)
            parts(ManifestKeyHolder.GetInt(113080)) = strrefContext_ID
            parts(ManifestKeyHolder.GetInt(113084)) = ManifestDataHolder.GetString2(80676)
            parts(ManifestKeyHolder.GetInt(113088)) = strOperator
            parts(ManifestKeyHolder.GetInt(113092)) = ManifestDataHolder.GetString2(7063)
            Dim htm As Text.StringBuilder = TextBuilderAppender.AppendText(strC, ArrayJoiner.JoinValues(parts))
        End If

    End Sub

    ''' <summary>
    ''' Loads two tables through _remoteServer into a fresh DataSet and loops over the rows of the
    ''' first table. For each one it selects the matching rows of the second table. For every match
    ''' it reads lookups from _dataSet, builds a record key, writes record markup once per key, and
    ''' writes cell markup for every row. At the end the accumulated cell markup is appended to
    ''' _headerHtml. Any exception stops the whole load at the outer handler.
    ''' </summary>
    Private Sub LoadTableData()

        Dim qualifiedName As String
        Dim rowNumber As Integer
        Dim primaryText As String
        Dim secondaryText As String
        Dim elementPath As String
        Dim recordKey As String
        Dim prefix As String
        Dim unitCode As String
        Dim fullPath As String
        Dim elementName As String
        Dim elementId As String
        Dim RowCount As Integer
        Dim tables As System.Data.DataSet
        Dim sheetName As String
        Dim cellType As String
        Dim cellValue As String
        Dim contextRef As String
        Dim trimmedPrefix As String
        Dim tableRows As IEnumerator = Nothing

        Try
            qualifiedName = ""
            elementPath = ""
            recordKey = ""
            prefix = ""
            unitCode = ""
            fullPath = ""
            elementName = ""
            elementId = ""
            ' RowCount starts at a configured value and is increased before each AppendCellHtml
            ' call. The first cell therefore receives the start value plus one step.
            RowCount = ManifestKeyHolder.GetInt(113096)
            sheetName = ""
            cellType = ""
            cellValue = ""
            contextRef = ""
            ' A new DataSet is created on each load. Both GetDataSet calls fill it under the two
            ' table names that are looked up further down.
            tables = DataSetFactory.Create()
            trimmedPrefix = ""

            ' The connection is initialised again before each GetDataSet call. Each call uses a
            ' connection string built from AppSettings.ConnectionString, AppSettings.CompanyId and
            ' a fixed string, and a different configured final argument.
            _remoteServer.InitialiseConn(AppSettings.Connection, FilterBuilder3.BuildFilter(AppSettings.ConnectionString, AppSettings.CompanyId, ManifestDataHolder.GetString2(45517)), AppPaths2.GetSource(), ManifestKeyHolder.GetInt(113100))

            _remoteServer.GetDataSet(AppSettings.Connection, ManifestDataHolder.GetString2(135453), AppSettings.ConnectionStatus, tables, ManifestDataHolder.GetString2(135538))

            _remoteServer.InitialiseConn(AppSettings.Connection, FilterBuilder3.BuildFilter(AppSettings.ConnectionString, AppSettings.CompanyId, ManifestDataHolder.GetString2(45517)), AppPaths2.GetSource(), ManifestKeyHolder.GetInt(113104))

            _remoteServer.GetDataSet(AppSettings.Connection, ManifestDataHolder.GetString2(135573), AppSettings.ConnectionStatus, tables, ManifestDataHolder.GetString2(13055))

            Try
                ' The outer loop walks the rows of the first loaded table through an explicit
                ' enumerator. The Finally block below disposes the enumerator even if the loop
                ' throws.
                tableRows = EnumeratorFactory4.GetEnumerator(RowCollectionProvider.GetRows(TableLookup.GetTable(DataSetAccessor.GetTables(tables), ManifestDataHolder.GetString2(135538))))
                While EnumeratorMoveNext.MoveNext(tableRows)
                    Dim tableRow As DataRow = DirectCast(EnumeratorCurrent.GetCurrent(tableRows), DataRow)
                    ' The join between the tables: the second table is filtered with an expression
                    ' built from a fixed string, a column value of the current outer row, and a
                    ' closing string.
                    Dim matchingRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(tables), ManifestDataHolder.GetString2(13055)), StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(135628), RowFieldReader.GetColumnValue(tableRow, ManifestDataHolder.GetString2(135649))), ManifestDataHolder.GetString2(12688))))

                    ' Visits each matching row in order, from the configured start index up to the
                    ' array length.
                    Dim index As Integer = ManifestKeyHolder.GetInt(113108)
                    While index < matchingRows.Length
                        Dim dataRow As DataRow = matchingRows(index)

                        elementPath = KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(135666)))
                        elementName = KeyConverter.ToKey(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(135666)))
                        ' elementName is the text following the first occurrence of a separator in
                        ' the element path, shifted by a configured offset. The same value feeds
                        ' the contextRef lookup and GetStatusCode.
                        elementName = StringSlicer.Substring(elementName, IndexFinder.IndexOf(elementName, ManifestDataHolder.GetString2(12799)) + ManifestKeyHolder.GetInt(113112))

                        ' sheetName, cellType and prefix come from the _dataSet row selected by
                        ' _currentIndex, so they are the same for every iteration. If no row
                        ' matches, indexing the empty result throws and the load ends at the outer
                        ' catch.
                        sheetName = StringConverter.ToText(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(36402)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(128367), IndexFormatter.ToText(_currentIndex), ManifestDataHolder.GetString2(135689)))(ManifestKeyHolder.GetInt(113116)), ManifestDataHolder.GetString2(135764)))
                        cellType = StringConverter.ToText(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(36402)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(128367), IndexFormatter.ToText(_currentIndex), ManifestDataHolder.GetString2(135689)))(ManifestKeyHolder.GetInt(113120)), ManifestDataHolder.GetString2(21216)))
                        ' contextRef is the only lookup here keyed by elementName, so it can
                        ' differ from one matching row to the next.
                        contextRef = KeyConverter.ToKey(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(36402)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(135783), SessionState.ToStr(elementName), ManifestDataHolder.GetString2(135810)))(ManifestKeyHolder.GetInt(113124)), ManifestDataHolder.GetString2(135817)))
                        unitCode = GetStatusCode(elementName)
                        prefix = StringConverter.ToText(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(36402)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(128367), IndexFormatter.ToText(_currentIndex), ManifestDataHolder.GetString2(135689)))(ManifestKeyHolder.GetInt(113128)), ManifestDataHolder.GetString2(27604)))
                        ' elementId combines a fixed string with the part of the element path that
                        ' runs from a configured start up to the first occurrence of another
                        ' separator.
                        elementId = FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(45514), SubstringExtractor.Slice(elementPath, ManifestKeyHolder.GetInt(113132), IndexFinder.IndexOf(elementPath, ManifestDataHolder.GetString2(44174))))
                        cellValue = StringConverter.ToText(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(21383)))
                        ' The row number column is unwrapped, converted to Double, rounded and
                        ' then narrowed with CInt, so fractional values are accepted.
                        rowNumber = CInt(IntegerConverter.Round(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dataRow, ManifestDataHolder.GetString2(135836))))))
                        ' trimmedPrefix is the prefix with a configured number of characters
                        ' removed from its length.
                        trimmedPrefix = SubstringExtractor.Slice(prefix, ManifestKeyHolder.GetInt(113136), CountChecker.GetLength(prefix) - ManifestKeyHolder.GetInt(113140))

                        ' The record key joins, at configured positions, the normalized status
                        ' code, the normalized AppSettings.Original, a fixed string, the same
                        ' trimmed prefix, and elementId. Two matching rows with the same code,
                        ' prefix and element therefore share one key.
                        Dim keyParts As String() = New String(ManifestKeyHolder.GetInt(113144) - 1) {}
                        keyParts(ManifestKeyHolder.GetInt(113148)) = TextConverter.Normalize(unitCode)
                        keyParts(ManifestKeyHolder.GetInt(113152)) = TextConverter.Normalize(AppSettings.Original)
                        keyParts(ManifestKeyHolder.GetInt(113156)) = ManifestDataHolder.GetString2(59025)
                        keyParts(ManifestKeyHolder.GetInt(113160)) = SubstringExtractor.Slice(prefix, ManifestKeyHolder.GetInt(113164), CountChecker.GetLength(prefix) - ManifestKeyHolder.GetInt(113168))
                        keyParts(ManifestKeyHolder.GetInt(113172)) = elementId
                        recordKey = ArrayJoiner.JoinValues(keyParts)

                        ' The status code from GetStatusCode selects the row texts. For one code,
                        ' both texts are built from rowNumber with two different suffixes. For the
                        ' other code, only the primary text is built, using the second suffix, and
                        ' the secondary text is empty.
                        If App.StringComparer.CompareString(unitCode, ManifestDataHolder.GetString2(3179), ManifestKeyHolder.GetInt(113176) <> 0) = 0 Then
                            primaryText = FilterBuilder.BuildFilter(IndexBoxer.ToText(rowNumber), ManifestDataHolder.GetString2(135847))
                            secondaryText = FilterBuilder.BuildFilter(IndexBoxer.ToText(rowNumber), ManifestDataHolder.GetString2(135860))
                        ElseIf App.StringComparer.CompareString(unitCode, ManifestDataHolder.GetString2(3176), ManifestKeyHolder.GetInt(113180) <> 0) = 0 Then
                            primaryText = FilterBuilder.BuildFilter(IndexBoxer.ToText(rowNumber), ManifestDataHolder.GetString2(135860))
                            secondaryText = ""
                        End If

                        ' qualifiedName is prefix plus elementId. fullPath adds the sheet name and
                        ' a separator in front of it, and is passed only to AppendRecordHtml.
                        qualifiedName = FilterBuilder.BuildFilter(prefix, elementId)
                        fullPath = FilterBuilder3.BuildFilter(sheetName, ManifestDataHolder.GetString2(80676), qualifiedName)

                        ' _cellCache is not cleared in this method, so record markup for a given
                        ' key is written only the first time that key is seen. For example, two
                        ' matching rows that produce the same recordKey yield one record entry but
                        ' two cell entries.
                        If Not KeyChecker.ContainsKey(_cellCache, recordKey) Then
                            HashAdder.AddEntry(_cellCache, recordKey, recordKey)
                            AppendRecordHtml(unitCode, recordKey, primaryText, secondaryText, fullPath, qualifiedName, trimmedPrefix)
                        End If

                        ' RowCount grows for every matching row, including rows whose record was
                        ' skipped as a duplicate. This keeps the cell numbering continuous.
                        RowCount = RowCount + ManifestKeyHolder.GetInt(113184)
                        ' Cell markup is always written into _rowsHtml, using the values gathered
                        ' above for this row.
                        AppendCellHtml(contextRef, recordKey, sheetName, cellType, unitCode, _rowsHtml, cellValue, RowCount)

                        index = index + ManifestKeyHolder.GetInt(113188)
                    End While
                End While
            Finally
                ' Only enumerators that implement IDisposable are disposed; TryCast yields the
                ' disposable reference.
                If TypeOf tableRows Is IDisposable Then
                    ComponentDisposer.DisposeUtil(TryCast(tableRows, IDisposable))
                End If
            End Try

            ' This runs only when both loops finish without an exception. It appends the
            ' accumulated cell markup to _headerHtml and stores the result in _messageBuilder.
            _messageBuilder = _headerHtml.Append(_rowsHtml)

        Catch ex As Exception
            ' Any failure ends up here: connection, missing lookup rows, or parsing. Markup
            ' already added to _rowsHtml and keys already added to _cellCache stay in place, and
            ' _messageBuilder is left unchanged.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try

    End Sub

End Class
