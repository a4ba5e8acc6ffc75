' Fills cells of three spreadsheet controls with formula text, copies a template sheet from an
' Excel workbook into ExcelObj, and on a save click reads the rows back and sends them to
' `_dataServer`. FillFormulas and CopyTemplateSheet build each formula by joining fixed text
' pieces with a row number or column letters, then write the joined string into a computed cell
' address. The save handler first calls FillFormulas, so the formula columns it later reads are in
' place. It then submits each qualifying row, then may export and reload the LookupData and
' `_assetData` datasets. LookupFirstKeyValue, LookupSecondKeyValue and BuildSelectedItems read
' those two datasets, so they only give real values after the datasets have been filled.
Imports System.Data.OleDb
Imports System.Reflection
Imports App

Partial Public Class Frm_InTangibleAsstets
    Inherits Form

    ''' <summary>
    ''' Writes four formula strings into four columns of ExcelObj for each row of the loop, then
    ''' writes four fixed strings into AxSpreadsheet1. Rows written before an error keep their
    ''' formulas; the catch only reports the message.
    ''' </summary>
    Private Sub FillFormulas(Optional ByVal mode As Integer = 1)
        Try
            ' The start, end and step all come from EnumLookup, and each pass handles one row,
            ' named by rowIndex.
            For rowIndex As Integer = EnumLookup.GetInt(27140) To EnumLookup.GetInt(27340) Step EnumLookup.GetInt(27336)
                ' The cell address comes from a fixed column piece combined with the row text, so
                ' each pass targets the same column on a new row.
                Dim totalRange As OWC11.Range = RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44174), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value))
                ' In VB, an array declared as (n - 1) holds n slots, so the slot count is exactly
                ' the EnumLookup value, and every index assigned below must fall inside it.
                Dim totalParts(EnumLookup.GetInt(27144) - 1) As String
                ' Fixed text pieces alternate with the row text, so every reference in the joined
                ' formula names the current row. For example, on the row whose text is 12, each
                ' row slot holds 12.
                totalParts(EnumLookup.GetInt(27148)) = ManifestDataHolder.GetString2(44177)
                totalParts(EnumLookup.GetInt(27152)) = IndexFormatter.ToText(rowIndex)
                totalParts(EnumLookup.GetInt(27156)) = ManifestDataHolder.GetString2(44182)
                totalParts(EnumLookup.GetInt(27160)) = IndexFormatter.ToText(rowIndex)
                totalParts(EnumLookup.GetInt(27164)) = ManifestDataHolder.GetString2(44187)
                totalParts(EnumLookup.GetInt(27168)) = IndexFormatter.ToText(rowIndex)
                totalParts(EnumLookup.GetInt(27172)) = ManifestDataHolder.GetString2(44192)
                totalParts(EnumLookup.GetInt(27176)) = IndexFormatter.ToText(rowIndex)
                totalParts(EnumLookup.GetInt(27180)) = ManifestDataHolder.GetString2(44197)
                totalParts(EnumLookup.GetInt(27184)) = IndexFormatter.ToText(rowIndex)
                totalParts(EnumLookup.GetInt(27188)) = ManifestDataHolder.GetString2(44202)
                totalParts(EnumLookup.GetInt(27192)) = IndexFormatter.ToText(rowIndex)
                totalParts(EnumLookup.GetInt(27196)) = ManifestDataHolder.GetString2(44207)
                totalParts(EnumLookup.GetInt(27200)) = IndexFormatter.ToText(rowIndex)
                totalParts(EnumLookup.GetInt(27204)) = ManifestDataHolder.GetString2(44212)
                totalParts(EnumLookup.GetInt(27208)) = IndexFormatter.ToText(rowIndex)
                totalParts(EnumLookup.GetInt(27212)) = ManifestDataHolder.GetString2(44217)
                totalParts(EnumLookup.GetInt(27216)) = IndexFormatter.ToText(rowIndex)
                totalParts(EnumLookup.GetInt(27220)) = ManifestDataHolder.GetString2(44222)
                totalParts(EnumLookup.GetInt(27224)) = IndexFormatter.ToText(rowIndex)
                ' The slots are joined into one string and written as the range's value in one
                ' call. Any slot left unassigned would add nothing to the joined text.
                RangeValueWriter.SetRangeValues(totalRange, ArrayJoiner.JoinValues(totalParts))

                ' The second formula has a smaller array of its own, built with the same
                ' text-then-row pattern and written to another column of the same row.
                Dim secondRange As OWC11.Range = RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44227), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value))
                Dim secondParts(EnumLookup.GetInt(27228) - 1) As String
                secondParts(EnumLookup.GetInt(27232)) = ManifestDataHolder.GetString2(44230)
                secondParts(EnumLookup.GetInt(27236)) = IndexFormatter.ToText(rowIndex)
                secondParts(EnumLookup.GetInt(27240)) = ManifestDataHolder.GetString2(44235)
                secondParts(EnumLookup.GetInt(27244)) = IndexFormatter.ToText(rowIndex)
                secondParts(EnumLookup.GetInt(27248)) = ManifestDataHolder.GetString2(44240)
                secondParts(EnumLookup.GetInt(27252)) = IndexFormatter.ToText(rowIndex)
                secondParts(EnumLookup.GetInt(27256)) = ManifestDataHolder.GetString2(44245)
                secondParts(EnumLookup.GetInt(27260)) = IndexFormatter.ToText(rowIndex)
                secondParts(EnumLookup.GetInt(27264)) = ManifestDataHolder.GetString2(44250)
                secondParts(EnumLookup.GetInt(27268)) = IndexFormatter.ToText(rowIndex)
                secondParts(EnumLookup.GetInt(27272)) = ManifestDataHolder.GetString2(44255)
                secondParts(EnumLookup.GetInt(27276)) = IndexFormatter.ToText(rowIndex)
                RangeValueWriter.SetRangeValues(secondRange, ArrayJoiner.JoinValues(secondParts))

                ' The third formula uses three text pieces, each followed by the row number.
                Dim thirdRange As OWC11.Range = RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44260), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value))
                Dim thirdParts(EnumLookup.GetInt(27280) - 1) As String
                thirdParts(EnumLookup.GetInt(27284)) = ManifestDataHolder.GetString2(44263)
                thirdParts(EnumLookup.GetInt(27288)) = IndexFormatter.ToText(rowIndex)
                thirdParts(EnumLookup.GetInt(27292)) = ManifestDataHolder.GetString2(44268)
                thirdParts(EnumLookup.GetInt(27296)) = IndexFormatter.ToText(rowIndex)
                thirdParts(EnumLookup.GetInt(27300)) = ManifestDataHolder.GetString2(44273)
                thirdParts(EnumLookup.GetInt(27304)) = IndexFormatter.ToText(rowIndex)
                RangeValueWriter.SetRangeValues(thirdRange, ArrayJoiner.JoinValues(thirdParts))

                ' The fourth formula reuses the opening text piece of the first formula, so both
                ' start the same way.
                Dim fourthRange As OWC11.Range = RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44278), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value))
                Dim fourthParts(EnumLookup.GetInt(27308) - 1) As String
                fourthParts(EnumLookup.GetInt(27312)) = ManifestDataHolder.GetString2(44177)
                fourthParts(EnumLookup.GetInt(27316)) = IndexFormatter.ToText(rowIndex)
                fourthParts(EnumLookup.GetInt(27320)) = ManifestDataHolder.GetString2(44281)
                fourthParts(EnumLookup.GetInt(27324)) = IndexFormatter.ToText(rowIndex)
                fourthParts(EnumLookup.GetInt(27328)) = ManifestDataHolder.GetString2(44286)
                fourthParts(EnumLookup.GetInt(27332)) = IndexFormatter.ToText(rowIndex)
                RangeValueWriter.SetRangeValues(fourthRange, ArrayJoiner.JoinValues(fourthParts))
            Next
            ' These four writes sit outside the loop, so they run once per call and not once per
            ' row. They target AxSpreadsheet1 rather than ExcelObj.
            RangeValueWriter.SetRangeValues(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), ManifestDataHolder.GetString2(44291), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(44296))
            RangeValueWriter.SetRangeValues(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), ManifestDataHolder.GetString2(44315), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(44320))
            RangeValueWriter.SetRangeValues(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), ManifestDataHolder.GetString2(44345), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(44350))
            RangeValueWriter.SetRangeValues(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), ManifestDataHolder.GetString2(1189), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(44369))
        Catch ex As Exception
            ' An error skips every write after it, including the four AxSpreadsheet1 cells.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Starts an Excel instance through COM and opens a workbook stored under the application path.
    ''' It copies the used range of one of the workbook's sheets and pastes it into ExcelObj, then
    ''' closes Excel. Afterwards it writes a two-column formula for each column in a bounded band.
    ''' </summary>
    Private Sub CopyTemplateSheet()
        Dim excelApp As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim template As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Try
            ' The Excel application type is resolved from a CLSID held as a string and then
            ' instantiated. This gives a separate Excel process that must be quit.
            excelApp = CType(TypeInstanceFactory.CreateInstance(ComTypeResolver.GetTypeFromClsid(New Guid(ManifestDataHolder.GetString2(44382)))), Microsoft.Office.Interop.Excel.Application)
            ' In Excel's Workbooks.Open, the seventh argument is IgnoreReadOnlyRecommended and the
            ' eleventh is Notify. Each is set from an EnumLookup value compared with zero, and
            ' every other argument is passed as missing.
            template = excelApp.Workbooks.Open(FilterBuilder.BuildFilter(AppPaths2.GetAppPath(), ManifestDataHolder.GetString2(44455)), ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(Missing.Value), EnumLookup.GetInt(27344) <> 0, ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(Missing.Value), EnumLookup.GetInt(27348) <> 0, ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(Missing.Value))
            ' Range.Copy with a missing destination puts the range on the clipboard. The paste
            ' below relies on the clipboard still holding it, so nothing may use the clipboard in
            ' between.
            Dim copied As Object = CType(template.Sheets(EnumLookup.GetInt(27352)), Microsoft.Office.Interop.Excel.Worksheet).UsedRange.Copy(ValueUnwrapper.GetObject(Missing.Value))
            ' The same check-then-set pattern on the sheet's flag runs again in the save handler
            ' for all three sheets. Here it runs before the paste into ExcelObj.
            If EnabledFlagReader.IsEnabled(ComObjectAccess.GetTarget(SheetAccessor.GetWorksheet(ExcelObj))) Then
                SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetTarget(SheetAccessor.GetWorksheet(ExcelObj)), EnumLookup.GetInt(27356) <> 0)
            End If
            ' The same fixed address is selected before and after the paste, and the paste goes to
            ' that address.
            ComRangeSelector.SelectRange(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(43747), ValueUnwrapper.GetObject(Missing.Value)))
            RangePaster.Paste(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(43747), ValueUnwrapper.GetObject(Missing.Value)))
            ComRangeSelector.SelectRange(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), ManifestDataHolder.GetString2(43747), ValueUnwrapper.GetObject(Missing.Value)))
            AlertBeeper.Run()
            ' The workbook is closed and both references are cleared. Because of that, the Finally
            ' block skips its close and quit on the normal path and only acts when an error came
            ' first.
            DirectCast(template, Microsoft.Office.Interop.Excel._Workbook).Close(ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(Missing.Value))
            template = Nothing
            excelApp.Quit()
            excelApp = Nothing
            ' The loop bound is the column count of the used range. The cap below stops the loop
            ' earlier when that count is larger.
            For column As Integer = EnumLookup.GetInt(27360) To RangeItemCounter.GetCount(ColumnsAccessor.GetColumns(UsedRangeProvider.GetUsedRange(SheetAccessor.GetWorksheet(ExcelObj)))) Step EnumLookup.GetInt(27432)
                If column > EnumLookup.GetInt(27364) Then
                    Exit For
                End If
                ' Only columns strictly between the two bounds get a formula. Columns at or below
                ' the lower bound, or at or above the upper one, are passed over.
                If column > EnumLookup.GetInt(27368) And column < EnumLookup.GetInt(27372) Then
                    Dim sheet As OWC11.Worksheet = SheetAccessor.GetWorksheet(ExcelObj)
                    ' The column number is shifted by two EnumLookup offsets before conversion to
                    ' a character. Because the offsets are fixed, stepping the column by one moves
                    ' the converter's argument by one too.
                    Dim columnChar As Char = ColumnIndexConverter.ToColumnChar(EnumLookup.GetInt(27376) + column - EnumLookup.GetInt(27380))
                    Dim firstColumn As String = CharToString.Convert(columnChar)
                    Dim separator As String = ManifestDataHolder.GetString2(44486)
                    ' A second character is computed with its own offsets and is joined with the
                    ' first through the separator. The target therefore spans two columns named
                    ' from the same column number.
                    columnChar = ColumnIndexConverter.ToColumnChar(EnumLookup.GetInt(27384) + column - EnumLookup.GetInt(27388))
                    ' The address is built from the first character, the separator, the second
                    ' character and a fixed suffix, in that order.
                    Dim target As OWC11.Range = RangeAccessor.GetRange(sheet, FilterBuilder2.BuildFilter(firstColumn, separator, CharToString.Convert(columnChar), ManifestDataHolder.GetString2(44493)), ValueUnwrapper.GetObject(Missing.Value))
                    ' The formula is three fixed text pieces with two column letters between them.
                    ' Each letter is computed from the column number with its own pair of offsets.
                    Dim formulaParts(EnumLookup.GetInt(27392) - 1) As String
                    formulaParts(EnumLookup.GetInt(27396)) = ManifestDataHolder.GetString2(44498)
                    formulaParts(EnumLookup.GetInt(27400)) = ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(EnumLookup.GetInt(27404) + column - EnumLookup.GetInt(27408)))
                    formulaParts(EnumLookup.GetInt(27412)) = ManifestDataHolder.GetString2(44509)
                    formulaParts(EnumLookup.GetInt(27416)) = ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(EnumLookup.GetInt(27420) + column - EnumLookup.GetInt(27424)))
                    formulaParts(EnumLookup.GetInt(27428)) = ManifestDataHolder.GetString2(44514)
                    ' The joined formula is written into the two-column target in one call.
                    RangeValueWriter.SetRangeValues(target, ArrayJoiner.JoinValues(formulaParts))
                End If
            Next
        Catch ex As Exception
            ' Any failure, from starting Excel to writing formulas, is shown as a message. Excel
            ' cleanup then happens in Finally.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Reached with template or excelApp still set only when an error happened before the
            ' normal close. The workbook is then closed before Excel is quit.
            If template IsNot Nothing Then
                DirectCast(template, Microsoft.Office.Interop.Excel._Workbook).Close(ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(Missing.Value))
            End If
            If excelApp IsNot Nothing Then
                excelApp.Quit()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the save button click. It resets the running totals, rebuilds formulas and headers,
    ''' shows a wait form and validates. It then submits each filled row, may export and reload
    ''' data, and reconnects. Each ending shown here, whether a validation failure, normal
    ''' completion or a caught error, closes the wait form.
    ''' </summary>
    Private Sub OnFormLoad3(ByVal sender As Object, ByVal e As EventArgs) Handles btn_save.Click
        ' Both totals, the net value and the equipment index are reset before any row is read, so
        ' each save starts from the same values.
        _totalAmountOne = EnumLookup.GetConstant(27436)
        _totalAmountTwo = EnumLookup.GetConstant(27444)
        _netValue = EnumLookup.GetConstant(27452)
        _equipmentIndex = EnumLookup.GetInt(27460)
        ' FillFormulas must run before the row loop, because several columns read below are the
        ' same columns FillFormulas writes into.
        FillFormulas(EnumLookup.GetInt(27464))
        ResetGrid(EnumLookup.GetInt(27468))
        FormatHeaderRows()
        ' The wait form is kept in AppSettings so it can be closed from any of this handler's
        ' exits.
        AppSettings.WaitForm = New frm_wait()
        FormShower.Show(AppSettings.WaitForm)
        ' DoEvents lets the wait form paint before the long work blocks the UI thread.
        PendingEventsProcessor.DoEvents()
        ' The same check-then-set is applied in turn to ExcelObj, Excel_AI and AxSpreadsheet1
        ' before validation reads them.
        If EnabledFlagReader.IsEnabled(ComObjectAccess.GetTarget(SheetAccessor.GetWorksheet(ExcelObj))) Then
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetTarget(SheetAccessor.GetWorksheet(ExcelObj)), EnumLookup.GetInt(27472) <> 0)
        End If
        If EnabledFlagReader.IsEnabled(ComObjectAccess.GetTarget(SheetAccessor.GetWorksheet(Excel_AI))) Then
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetTarget(SheetAccessor.GetWorksheet(Excel_AI)), EnumLookup.GetInt(27476) <> 0)
        End If
        If EnabledFlagReader.IsEnabled(ComObjectAccess.GetTarget(SheetAccessor.GetWorksheet(AxSpreadsheet1))) Then
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetTarget(SheetAccessor.GetWorksheet(AxSpreadsheet1)), EnumLookup.GetInt(27480) <> 0)
        End If
        ' On failed validation the wait form is closed and nothing is saved or submitted.
        If Not ValidateWorkbook() Then
            FormCloser.Close(AppSettings.WaitForm)
            Return
        End If
        ' `_assetKeys` gets a fresh list before SaveAssets, so keys from an earlier save don't
        ' carry over.
        _assetKeys = ListFactory.CreateStyle()
        Dim saveResult As Object = SaveAssets(_dataServer)
        ' Any exception in this block skips everything after it at once: the remaining rows,
        ' the export, the reloads, ConnectServer and the message. The wait form is closed and
        ' the error shown instead.
        Try
            Dim query As String
            ' `changed` starts from an EnumLookup value and is set again after each submitted row.
            ' The export condition further down reads it.
            Dim changed As Boolean = EnumLookup.GetInt(27484) <> 0
            Dim row As Integer = EnumLookup.GetInt(27488)
            ' The row loop runs only when the key column on one fixed row compares as unequal to
            ' the empty string. An empty first key cell therefore skips every row.
            If AppHelpers.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(EnumLookup.GetInt(27492))), ValueUnwrapper.GetObject(Missing.Value)))))), "", EnumLookup.GetInt(27496) <> 0) <> 0 Then
                For row = EnumLookup.GetInt(27500) To EnumLookup.GetInt(27552) Step EnumLookup.GetInt(27548)
                    ' A row is submitted only when the count of its key cell's text exceeds a
                    ' threshold. Rows at or below it are skipped without adding anything.
                    If CountChecker.Count(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)))))) > EnumLookup.GetInt(27504) Then
                        Dim values As ArrayList = ListFactory.CreateStyle()
                        ' The first value is the key cell's text after StrConv with an EnumLookup
                        ' style, passed through FILTER_Part.
                        ListIndexer.Add(values, FILTER_Part(TextCaseConverter.Convert(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)))), CType(EnumLookup.GetInt(27508), VbStrConv), EnumLookup.GetInt(27512))))
                        ' For the second value, one fixed piece is removed from the cell text
                        ' before numeric cleanup.
                        ListIndexer.Add(values, CleanNumericText(StringReplacer.Replace(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)))), ManifestDataHolder.GetString2(44521), "")))
                        ' The position of each Add fixes that value's position in the list
                        ' SubmitReport receives. Inserting or reordering an Add shifts every later
                        ' field.
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44524), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44527), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44530), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44533), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ' This column, and those read at 186, 188 and 189, are the four columns
                        ' FillFormulas writes formulas into.
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44174), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44539), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44542), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44545), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44548), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44551), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44227), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44554), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44260), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44278), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        Dim assetList As ArrayList = ListFactory.CreateStyle()
                        ' The asset list is looked up by the row's key text, and two of its items
                        ' are added at fixed positions. The list created just above is replaced by
                        ' this result.
                        assetList = LoadAssetList(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)))))
                        ListIndexer.Add(values, ValueUnwrapper.GetObject(IndexedItemReader.GetItem(assetList, EnumLookup.GetInt(27516))))
                        ListIndexer.Add(values, ValueUnwrapper.GetObject(IndexedItemReader.GetItem(assetList, EnumLookup.GetInt(27520))))
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44557), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44560), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ' When `_reportTitle` matches one fixed title, the next column is added
                        ' only for two specific keys, and any other key adds an empty string
                        ' instead. For any other title the column is added for every row. Adding
                        ' the empty string keeps the value count the same in both cases.
                        If AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(_reportTitle), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(42126)), EnumLookup.GetInt(27524) <> 0) = 0 Then
                            If AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(44563))), EnumLookup.GetInt(27528) <> 0) = EnumLookup.GetInt(27532) Or AppHelpers.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value)))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(44668))), EnumLookup.GetInt(27536) <> 0) = EnumLookup.GetInt(27540) Then
                                ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44795), IndexBoxer.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                            Else
                                ListIndexer.Add(values, "")
                            End If
                        Else
                            ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44795), IndexBoxer.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        End If
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3176), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3173), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3179), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        ' When the check box is ticked, three more values are read from Excel_AI
                        ' on the same row. The list then carries three more entries than when it
                        ' is unticked.
                        If CheckBoxStateReader.IsChecked(IncludeAdjustmentsCheck) Then
                            ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                            ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3179), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                            ListIndexer.Add(values, CleanNumericText(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(Missing.Value))))))
                        End If
                        ' SubmitReport is called once for each qualifying row with that row's own
                        ' list. A later failure does not undo rows already submitted.
                        SubmitReport(_dataServer, values)
                        changed = EnumLookup.GetInt(27544) <> 0
                    End If
                Next
            End If
            ' Export runs when a comparison between the formatted AppSettings.Original value and a
            ' constant gives the expected flag and at least one row was submitted. It also runs,
            ' whether or not any row was submitted, when Original equals a fixed string. For
            ' example, with no row submitted, only the second branch can export.
            If If(Not (NumberConverter.Format(AppSettings.Original) >= EnumLookup.GetConstant(27556)), 1, 0) = EnumLookup.GetInt(27564) And changed Then
                ExportSheetData(_dataServer)
                SaveDepreciationRows(_dataServer)
            ElseIf AppHelpers.StringComparer.CompareString(AppSettings.Original, ManifestDataHolder.GetString2(42025), EnumLookup.GetInt(27568) <> 0) = 0 Then
                ExportSheetData(_dataServer)
                SaveDepreciationRows(_dataServer)
            End If
            ' This is the same comparison as the ElseIf above. Only in that case are the datasets
            ' reloaded, and LookupData and `_assetData`, which the lookup functions read, are
            ' replaced here.
            If AppHelpers.StringComparer.CompareString(AppSettings.Original, ManifestDataHolder.GetString2(42025), EnumLookup.GetInt(27572) <> 0) = 0 Then
                ' The command and four datasets are replaced with new instances before filling, so
                ' rows from an earlier load aren't mixed in.
                _command = CommandFactory.Create()
                _assetData = DataSetFactory.Create()
                _addedData = DataSetFactory.Create()
                RemoteResult = DataSetFactory.Create()
                query = ManifestDataHolder.GetString2(44800)
                ' Each GetDataSet call takes the connection, a query, the connection status, the
                ' dataset to fill and the name of the table to fill.
                _dataServer.GetDataSet(AppSettings.Connection, query, AppSettings.ConnectionStatus, LookupData, ManifestDataHolder.GetString2(44861))
                query = ManifestDataHolder.GetString2(44894)
                _dataServer.GetDataSet(AppSettings.Connection, query, AppSettings.ConnectionStatus, _assetData, ManifestDataHolder.GetString2(44953))
                query = ManifestDataHolder.GetString2(44984)
                _dataServer.GetDataSet(AppSettings.Connection, query, AppSettings.ConnectionStatus, _addedData, ManifestDataHolder.GetString2(45037))
                query = ManifestDataHolder.GetString2(45062)
                _dataServer.GetDataSet(AppSettings.Connection, query, AppSettings.ConnectionStatus, RemoteResult, ManifestDataHolder.GetString2(45131))
                ' The last query combines a fixed piece with `_reportTitle`. It fills
                ' `_detailData`, which is not recreated here, into a table named after
                ' `_reportTitle`.
                query = FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(45172), _reportTitle)
                _dataServer.GetDataSet(AppSettings.Connection, query, AppSettings.ConnectionStatus, _detailData, _reportTitle)
                ' LoadAssets runs only after all five datasets are filled.
                LoadAssets()
            End If
            ' ConnectServer runs whether or not the export or reload branches ran.
            ConnectServer()
            FormCloser.Close(AppSettings.WaitForm)
            Dim answer As MsgBoxResult = MessageBoxHelper.Show(ManifestDataHolder.GetString2(45201), CType(EnumLookup.GetInt(27576), MsgBoxStyle), Nothing)
            ' SaveFlag is set only after the message box is closed, on the path that reached the
            ' end without error.
            AppSettings.SaveFlag = EnumLookup.GetInt(27580) <> 0
        Catch ex As Exception
            ' On error, the wait form is closed first so the message isn't hidden behind it.
            FormCloser.Close(AppSettings.WaitForm)
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Selects rows from the first table of LookupData with a filter that wraps the key between two
    ''' fixed pieces. It takes one row by index and converts one of its columns to an integer.
    ''' </summary>
    Private Function LookupFirstKeyValue(ByVal key As String) As Integer
        Dim result As Integer
        Try
            ' No matching rows, an index past the end, a filter the key makes invalid, or a value
            ' that won't convert all lead to the catch.
            result = IntConverter.ToInteger(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(LookupData), EnumLookup.GetInt(27584)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(45226), key, ManifestDataHolder.GetString2(12688)))(EnumLookup.GetInt(27588)), ManifestDataHolder.GetString2(26016)))
        Catch ex As Exception
            ' The fallback value comes from EnumLookup, so callers can't tell a failed lookup from
            ' a stored value that happens to be equal.
            result = EnumLookup.GetInt(27592)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Does the same lookup as LookupFirstKeyValue, with the same filter and column, but on the
    ''' first table of `_assetData`, and with its own fallback.
    ''' </summary>
    Private Function LookupSecondKeyValue(ByVal key As String) As Integer
        Dim result As Integer
        Try
            result = IntConverter.ToInteger(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(_assetData), EnumLookup.GetInt(27596)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(45226), key, ManifestDataHolder.GetString2(12688)))(EnumLookup.GetInt(27600)), ManifestDataHolder.GetString2(26016)))
        Catch ex As Exception
            result = EnumLookup.GetInt(27604)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Sets four shared fields from the two lookup functions, two keys per dataset. It then builds
    ''' a list of ids from LookupData rows that match `_primaryEnd` and SelectedRecordId and skips
    ''' rows tied to an excluded id.
    ''' </summary>
    Private Function BuildSelectedItems() As String
        Dim items As String = ""
        ' SelectedRecordId and `_primaryEnd` come from LookupData, while `_secondaryStart` and
        ' `_currentYearId` use the same two keys against `_assetData`.
        SelectedRecordId = LookupFirstKeyValue(ManifestDataHolder.GetString2(45243))
        _primaryEnd = LookupFirstKeyValue(ManifestDataHolder.GetString2(45282))
        _secondaryStart = LookupSecondKeyValue(ManifestDataHolder.GetString2(45243))
        _currentYearId = LookupSecondKeyValue(ManifestDataHolder.GetString2(45282))
        Dim excludedId As Integer = LookupFirstKeyValue(ManifestDataHolder.GetString2(45365))
        Try
            Dim table As DataTable = TableAccess.GetTable(DataSetAccessor.GetTables(LookupData), EnumLookup.GetInt(27608))
            ' The filter places `_primaryEnd` and SelectedRecordId between fixed pieces, so only
            ' rows tied to both values are selected.
            Dim filterParts(EnumLookup.GetInt(27612) - 1) As String
            filterParts(EnumLookup.GetInt(27616)) = ManifestDataHolder.GetString2(45430)
            filterParts(EnumLookup.GetInt(27620)) = IndexFormatter.ToText(_primaryEnd)
            filterParts(EnumLookup.GetInt(27624)) = ManifestDataHolder.GetString2(45457)
            filterParts(EnumLookup.GetInt(27628)) = IndexFormatter.ToText(SelectedRecordId)
            filterParts(EnumLookup.GetInt(27632)) = ManifestDataHolder.GetString2(45498)
            Dim rows As DataRow() = RowSelector2.Select(table, ArrayJoiner.JoinValues(filterParts))
            For Each row As DataRow In rows
                ' A row is skipped when its column's text matches excludedId's text under
                ' StringMatcher.Contains. Every other row adds its id column followed by a fixed
                ' separator.
                If Not StringMatcher.Contains(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(45505))), IndexBoxer.ToText(excludedId)) Then
                    items = FilterBuilder3.BuildFilter(items, KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016))), ManifestDataHolder.GetString2(4555))
                End If
            Next
        Catch ex As Exception
        End Try
        ' The closing piece is added after the Try, so it is still added when the selection failed
        ' or matched no rows. In those cases the result holds only that piece.
        items = FilterBuilder.BuildFilter(items, ManifestDataHolder.GetString2(45514))
        Return items
    End Function

End Class
