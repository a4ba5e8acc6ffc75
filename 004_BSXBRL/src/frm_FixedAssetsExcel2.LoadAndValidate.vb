' Fills spreadsheet cells from a server dataset, fetches import data, lays out and fills the
' summary labels, and checks spreadsheet cell text column by column. OnFormShown2 sets ReportType
' and, for two provider cases, _fileName; LoadReportSheet later builds its query from ReportType,
' writes one result row into AxSpreadsheet1 and appends a copy of a result table to _cacheDataSet.
' The checking loops and SumColumnValues read ExcelObj one cell at a time. Each cell address is
' built by joining a column string with a row number turned into text. FormLoaded runs
' LoadFormData, WriteHeaders, UpdateLabelTexts and FormatDataRows in that order, so the totals
' shown reflect whatever the first two calls left in the sheet. UpdateLabelTexts gets each label
' value from SumColumnValues.
Imports System.Reflection
Imports App

Partial Public Class frm_FixedAssetsExcel2
    Inherits System.Windows.Forms.Form

#Region "Private subrutine"
    ''' <summary>
    ''' Queries the server with a filter built from ReportType, so ReportType should already be set
    ''' by OnFormShown2. The method then copies one result table into _cacheDataSet and writes
    ''' twelve fields of a single result row into twelve cells of AxSpreadsheet1. Any exception ends
    ''' the method with no message, and cells after the failing one keep their previous contents.
    ''' </summary>
    Private Sub LoadReportSheet(ByVal RS As RemoteClass.RemoteServer)
        Try
            Dim strsql As String = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(45172), ReportType, ManifestDataHolder.GetString2(58285))

            Dim RSYBINFO As DataSet = DataSetFactory.CreateDataSet()
            ' RSYBINFO is handed to the server call to receive the result tables, and it is read
            ' back right after. The two AppSettings values are passed through unchanged.
            RS.GetDataSet(AppSettings.ReportSubtitle, strsql, AppSettings.LastMessage, RSYBINFO, ReportType)

            ' This tests only for Nothing. An empty result with no tables or no rows reaches the
            ' RowAt call below and throws there, which the outer Try catches.
            If RSYBINFO IsNot Nothing Then
                Dim xRow As DataRow

                ' This inner Try keeps a failure while renaming or copying the table from stopping
                ' the cell writes that follow.
                Try
                    DataTableNameSetter.SetTableName(TableAccess.TableAt(DataSetAccessor.GetTables(RSYBINFO), ManifestKeyHolder.GetInt(301592)), ManifestDataHolder.GetString2(58431))
                    ' The table is looked up by the name it was just given, and a copy is added to
                    ' _cacheDataSet, so the table inside RSYBINFO itself stays where it is.
                    TableAdder.AddTable(DataSetAccessor.GetTables(_cacheDataSet), DataTableDuplicator.CopyTable(TableLookup.GetTable(DataSetAccessor.GetTables(RSYBINFO), ManifestDataHolder.GetString2(58431))))
                Catch ex As Exception
                End Try

                ' The source row is fixed by stored table and row indexes rather than by any
                ' search. Every cell write below reads its field from this same row.
                xRow = DataRowAccessor.RowAt(RowCollectionProvider.GetRows(TableAccess.TableAt(DataSetAccessor.GetTables(RSYBINFO), ManifestKeyHolder.GetInt(301596))), ManifestKeyHolder.GetInt(301600))

                ' The range address joins a column string and a stored row number as text. Missing
                ' is passed as the second corner, so the range is that single address. The field
                ' value is turned into text by ToKey and passed through ComputeAdjustedValue
                ' before it is written.
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(ManifestKeyHolder.GetInt(301604))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(xRow, ManifestDataHolder.GetString2(46634)))))
                ' Each following line repeats the same pattern with its own column string, row
                ' constant and field name. The same column strings are the ones the checking loops
                ' read from ExcelObj, so a new column has to be added both here and in those
                ' loops.
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(ManifestKeyHolder.GetInt(301608))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(xRow, ManifestDataHolder.GetString2(46671)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(ManifestKeyHolder.GetInt(301612))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(xRow, ManifestDataHolder.GetString2(46756)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3179), IndexFormatter.ToText(ManifestKeyHolder.GetInt(301616))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(xRow, ManifestDataHolder.GetString2(46818)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(ManifestKeyHolder.GetInt(301620))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(xRow, ManifestDataHolder.GetString2(46857)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(ManifestKeyHolder.GetInt(301624))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(xRow, ManifestDataHolder.GetString2(46977)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44524), IndexFormatter.ToText(ManifestKeyHolder.GetInt(301628))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(xRow, ManifestDataHolder.GetString2(47103)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44527), IndexFormatter.ToText(ManifestKeyHolder.GetInt(301632))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(xRow, ManifestDataHolder.GetString2(47251)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3176), IndexFormatter.ToText(ManifestKeyHolder.GetInt(301636))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(xRow, ManifestDataHolder.GetString2(47652)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44530), IndexFormatter.ToText(ManifestKeyHolder.GetInt(301640))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(xRow, ManifestDataHolder.GetString2(47625)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44533), IndexFormatter.ToText(ManifestKeyHolder.GetInt(301644))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(xRow, ManifestDataHolder.GetString2(47685)))))
                RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(AxSpreadsheet1), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(ManifestKeyHolder.GetInt(301648))), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ComputeAdjustedValue(KeyConverter.ToKey(RowFieldReader.GetColumnValue(xRow, ManifestDataHolder.GetString2(47778)))))
            End If

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' ImportData is replaced by a new empty DataSet before the query runs. If the fetch fails,
    ''' ImportData stays empty instead of holding an earlier result, and the error text is shown to
    ''' the user.
    ''' </summary>
    Private Sub FetchSheetData(ByVal RS As RemoteClass.RemoteServer)
        Try
            ImportData = DataSetFactory.CreateDataSet()

            Dim RSQuery As String
            ' CompareString returns 0 on a match. Its third argument is a Boolean made from a
            ' stored number. The value of DefaultDateFormat picks which of two stored query texts
            ' is sent.
            If App.StringComparer.CompareString(AppSettings.DefaultDateFormat, ManifestDataHolder.GetString2(42025), ManifestKeyHolder.GetInt(301652) <> 0) = 0 Then
                RSQuery = ManifestDataHolder.GetString2(58436)
            Else
                RSQuery = ManifestDataHolder.GetString2(58487)
            End If
            RS.GetDataSet(AppSettings.ReportSubtitle, RSQuery, AppSettings.LastMessage, ImportData, ManifestDataHolder.GetString2(45816))
        Catch ex As Exception
            SessionState.ShowError(ExceptionFormatter.FormatMessage(ex))
        End Try

    End Sub


#End Region
#Region "Form Event"
    ''' <summary>
    ''' FormLoaded has no Handles clause. The order matters: the label totals read the sheet, so
    ''' UpdateLabelTexts runs after LoadFormData and WriteHeaders, and FormatDataRows runs last.
    ''' </summary>
    Private Sub FormLoaded(ByVal sender As Object, ByVal e As EventArgs)

        LoadFormData()
        WriteHeaders(ManifestKeyHolder.GetInt(301656))
        ' The argument picks which labels are totalled. With 0 all eight column labels are
        ' refreshed, and with one of the other stored values only its matching label is refreshed.
        ' The four trailing labels are refreshed in every case.
        UpdateLabelTexts(ManifestKeyHolder.GetInt(301660))
        FormatDataRows()

    End Sub

#End Region

    ''' <summary>
    ''' Walks the rows between two stored bounds. A row is checked only when the text in its first
    ''' column is longer than a stored threshold. Eleven further columns are then each tested with
    ''' IsValidNumericList, and each failing cell gets its font recoloured. Cell contents are never
    ''' changed, and no code here resets the colour of cells that now pass.
    ''' </summary>
    Private Sub OnValidateClick(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        For rowIndex As Integer = ManifestKeyHolder.GetInt(301664) To ManifestKeyHolder.GetInt(301680) Step ManifestKeyHolder.GetInt(301676)
            ' This is the row-presence test shared by every loop in this class: the first-column
            ' value is turned into a key and then a string, and its length is compared with the
            ' threshold. Rows that fail the test are skipped without any check.
            If CountChecker.GetLength(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)))))) > ManifestKeyHolder.GetInt(301668) Then
                ' Each check reads the cell with RangeValueReader and turns it into text, then
                ' marks that same cell if the text fails IsValidNumericList. The next ten pairs
                ' differ only in the column string.
                If Not IsValidNumericList(StringConverter.ToText(RangeValueReader.ReadValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    MarkInvalidCell(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                If Not IsValidNumericList(StringConverter.ToText(RangeValueReader.ReadValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    MarkInvalidCell(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43513), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                If Not IsValidNumericList(StringConverter.ToText(RangeValueReader.ReadValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3179), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    MarkInvalidCell(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3179), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                If Not IsValidNumericList(StringConverter.ToText(RangeValueReader.ReadValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    MarkInvalidCell(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43634), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                If Not IsValidNumericList(StringConverter.ToText(RangeValueReader.ReadValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    MarkInvalidCell(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43682), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                If Not IsValidNumericList(StringConverter.ToText(RangeValueReader.ReadValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44524), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    MarkInvalidCell(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44524), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                If Not IsValidNumericList(StringConverter.ToText(RangeValueReader.ReadValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44527), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    MarkInvalidCell(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44527), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                If Not IsValidNumericList(StringConverter.ToText(RangeValueReader.ReadValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3176), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    MarkInvalidCell(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(3176), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                If Not IsValidNumericList(StringConverter.ToText(RangeValueReader.ReadValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44530), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    MarkInvalidCell(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44530), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                If Not IsValidNumericList(StringConverter.ToText(RangeValueReader.ReadValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44533), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    MarkInvalidCell(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44533), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                If Not IsValidNumericList(StringConverter.ToText(RangeValueReader.ReadValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    MarkInvalidCell(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(44536), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                ' Changing the loop variable inside the For body skips rows. For example, with a
                ' step of 1 and an added amount of 1, checking row 5 makes the next row visited 7.
                ' A row whose first column fails the length test advances only by the step.
                rowIndex += ManifestKeyHolder.GetInt(301672)
            End If
        Next
        ' The closing message is shown after every pass, whatever the number of marked cells.
        MessageBoxHelper.Show(ManifestDataHolder.GetString2(58544), CType(ManifestKeyHolder.GetInt(301684), MsgBoxStyle), Nothing)
    End Sub

    ''' <summary>
    ''' Sets the font colour of one cell to the colour from AlertStyle. Excel's Font.Color takes an
    ''' OLE colour number, so the value is converted first.
    ''' </summary>
    Private Sub MarkInvalidCell(ByVal cell As Microsoft.Office.Interop.Excel.Range)
        cell.Font.Color = ColorFactory5.ToOle(AlertStyle.GetColor())
    End Sub

    ''' <summary>
    ''' Uses the same row walk but without the extra skip, so every row at the step is visited. It
    ''' tests the first column's own text, and when that fails it marks the second-column cell of
    ''' the same row. There is no Try here, so any exception from reading or converting a cell
    ''' leaves this method.
    ''' </summary>
    Private Sub ProcessCellValues()
        For rowIndex As Integer = ManifestKeyHolder.GetInt(301688) To ManifestKeyHolder.GetInt(301700) Step ManifestKeyHolder.GetInt(301696)
            If CountChecker.GetLength(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)))))) > ManifestKeyHolder.GetInt(301692) Then
                If Not IsValidNumericList(StringConverter.ToText(RangeValueReader.ReadValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    MarkInvalidCell(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                Else
                    ' When the first column passes, the second-column text has a stored substring
                    ' removed, is mapped by NormalizeCellText, and is converted to an integer.
                    ' NormalizeCellText turns empty or marker text into fixed number text before
                    ' this conversion.
                    Dim codeValue As Integer = CodeConverter.ToInt(NormalizeCellText(StringReplacer.Replace(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)))), ManifestDataHolder.GetString2(44521), "")))
                End If
            End If
        Next
        MessageBoxHelper.Show(ManifestDataHolder.GetString2(58575), CType(ManifestKeyHolder.GetInt(301704), MsgBoxStyle), Nothing)
    End Sub

    ''' <summary>
    ''' Same shape as ProcessCellValues without the else branch: the first-column text is tested,
    ''' and the second-column cell is recoloured on failure. Like OnValidateClick, it adds to
    ''' rowIndex after each checked row, so the row right after a checked row can be skipped.
    ''' </summary>
    Private Sub MarkEmptyCells()
        For rowIndex As Integer = ManifestKeyHolder.GetInt(301708) To ManifestKeyHolder.GetInt(301724) Step ManifestKeyHolder.GetInt(301720)
            If CountChecker.GetLength(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)))))) > ManifestKeyHolder.GetInt(301712) Then
                If Not IsValidNumericList(StringConverter.ToText(RangeValueReader.ReadValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))) Then
                    MarkInvalidCell(CType(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43489), IndexFormatter.ToText(rowIndex)), ValueUnwrapper.GetObject(Missing.Value)), Microsoft.Office.Interop.Excel.Range))
                End If
                rowIndex += ManifestKeyHolder.GetInt(301716)
            End If
        Next
        MessageBoxHelper.Show(ManifestDataHolder.GetString2(58650), CType(ManifestKeyHolder.GetInt(301728), MsgBoxStyle), Nothing)
    End Sub

#Region "Form Posision"
    ''' <summary>
    ''' Places the summary labels as header/value pairs. The x position of a header is headerLeft
    ''' plus spacing times its own stored multiplier, and a value label uses valueLeft the same way.
    ''' For example, with headerLeft 10, spacing 20 and multiplier 3, the label lands at x 70. The
    ''' value labels are cleared here and filled later by UpdateLabelTexts.
    ''' </summary>
    Private Sub LayoutInfoLabels()
        Try
            ' Both sides are turned into numbers before comparing. lbl_Info is shown and moved
            ' only when the DefaultDateFormat setting is at least the stored value; otherwise it
            ' keeps its designer state.
            If NumberConverter.Format(AppSettings.DefaultDateFormat) >= NumberConverter.Format(ManifestDataHolder.GetString2(108612)) Then
                VisibilitySetter.SetVisible(lbl_Info, ManifestKeyHolder.GetInt(301732) <> 0)
                LocationSetter.SetLocation(lbl_Info, New Point(ManifestKeyHolder.GetInt(301736), ManifestKeyHolder.GetInt(301740)))
            End If
            ' Label131 is the label OnMouseMoveShowInfo writes into, and its visibility is set
            ' here from a stored flag.
            VisibilitySetter.SetVisible(Label131, ManifestKeyHolder.GetInt(301744) <> 0)

            LocationSetter.SetLocation(Label3, New Point(ManifestKeyHolder.GetInt(301748), ManifestKeyHolder.GetInt(301752)))
            ControlWidthSetter.Apply(Label3, ManifestKeyHolder.GetInt(301756))

            LocationSetter.SetLocation(Label23, New Point(ManifestKeyHolder.GetInt(301760), ManifestKeyHolder.GetInt(301764)))
            LabelTextSetter.SetText(Label23, "")
            ControlWidthSetter.Apply(Label23, ManifestKeyHolder.GetInt(301768))

            ' These three stored numbers are shared by every pair below. Only the multiplier and
            ' the y value differ from pair to pair, so changing spacing moves all pairs at once.
            Dim headerLeft As Integer = ManifestKeyHolder.GetInt(301772), valueLeft As Integer = ManifestKeyHolder.GetInt(301776), spacing As Integer = ManifestKeyHolder.GetInt(301780)
            LocationSetter.SetLocation(Label4, New Point(headerLeft + spacing * ManifestKeyHolder.GetInt(301784), ManifestKeyHolder.GetInt(301788)))
            ControlWidthSetter.Apply(Label4, ManifestKeyHolder.GetInt(301792))
            LocationSetter.SetLocation(Label22, New Point(valueLeft + spacing * ManifestKeyHolder.GetInt(301796), ManifestKeyHolder.GetInt(301800)))
            LabelTextSetter.SetText(Label22, "")
            ControlWidthSetter.Apply(Label22, ManifestKeyHolder.GetInt(301804))

            LocationSetter.SetLocation(Label5, New Point(headerLeft + spacing * ManifestKeyHolder.GetInt(301808), ManifestKeyHolder.GetInt(301812)))
            ControlWidthSetter.Apply(Label5, ManifestKeyHolder.GetInt(301816))
            LocationSetter.SetLocation(Label21, New Point(valueLeft + spacing * ManifestKeyHolder.GetInt(301820), ManifestKeyHolder.GetInt(301824)))
            LabelTextSetter.SetText(Label21, "")
            ControlWidthSetter.Apply(Label21, ManifestKeyHolder.GetInt(301828))

            LocationSetter.SetLocation(Label6, New Point(headerLeft + spacing * ManifestKeyHolder.GetInt(301832), ManifestKeyHolder.GetInt(301836)))
            ControlWidthSetter.Apply(Label6, ManifestKeyHolder.GetInt(301840))
            ' Here the width is applied before the text is cleared, unlike in the other pairs.
            ' Both calls touch separate properties, so the result is the same.
            LocationSetter.SetLocation(Label20, New Point(valueLeft + spacing * ManifestKeyHolder.GetInt(301844), ManifestKeyHolder.GetInt(301848)))
            ControlWidthSetter.Apply(Label20, ManifestKeyHolder.GetInt(301852))
            LabelTextSetter.SetText(Label20, "")

            LocationSetter.SetLocation(Label7, New Point(headerLeft + spacing * ManifestKeyHolder.GetInt(301856), ManifestKeyHolder.GetInt(301860)))
            ControlWidthSetter.Apply(Label7, ManifestKeyHolder.GetInt(301864))
            LocationSetter.SetLocation(Label19, New Point(valueLeft + spacing * ManifestKeyHolder.GetInt(301868), ManifestKeyHolder.GetInt(301872)))
            LabelTextSetter.SetText(Label19, "")
            ControlWidthSetter.Apply(Label19, ManifestKeyHolder.GetInt(301876))

            LocationSetter.SetLocation(Label8, New Point(headerLeft + spacing * ManifestKeyHolder.GetInt(301880), ManifestKeyHolder.GetInt(301884)))
            ControlWidthSetter.Apply(Label8, ManifestKeyHolder.GetInt(301888))
            LocationSetter.SetLocation(Label18, New Point(valueLeft + spacing * ManifestKeyHolder.GetInt(301892), ManifestKeyHolder.GetInt(301896)))
            LabelTextSetter.SetText(Label18, "")
            ControlWidthSetter.Apply(Label18, ManifestKeyHolder.GetInt(301900))

            LocationSetter.SetLocation(Label9, New Point(headerLeft + spacing * ManifestKeyHolder.GetInt(301904), ManifestKeyHolder.GetInt(301908)))
            ControlWidthSetter.Apply(Label9, ManifestKeyHolder.GetInt(301912))
            LocationSetter.SetLocation(Label17, New Point(valueLeft + spacing * ManifestKeyHolder.GetInt(301916), ManifestKeyHolder.GetInt(301920)))
            LabelTextSetter.SetText(Label17, "")
            ControlWidthSetter.Apply(Label17, ManifestKeyHolder.GetInt(301924))

            LocationSetter.SetLocation(Label10, New Point(headerLeft + spacing * ManifestKeyHolder.GetInt(301928), ManifestKeyHolder.GetInt(301932)))
            ControlWidthSetter.Apply(Label10, ManifestKeyHolder.GetInt(301936))
            LocationSetter.SetLocation(Label16, New Point(valueLeft + spacing * ManifestKeyHolder.GetInt(301940), ManifestKeyHolder.GetInt(301944)))
            LabelTextSetter.SetText(Label16, "")
            ControlWidthSetter.Apply(Label16, ManifestKeyHolder.GetInt(301948))

            LocationSetter.SetLocation(Label11, New Point(headerLeft + spacing * ManifestKeyHolder.GetInt(301952), ManifestKeyHolder.GetInt(301956)))
            ControlWidthSetter.Apply(Label11, ManifestKeyHolder.GetInt(301960))
            LocationSetter.SetLocation(Label15, New Point(valueLeft + spacing * ManifestKeyHolder.GetInt(301964), ManifestKeyHolder.GetInt(301968)))
            LabelTextSetter.SetText(Label15, "")
            ControlWidthSetter.Apply(Label15, ManifestKeyHolder.GetInt(301972))

            LocationSetter.SetLocation(Label12, New Point(headerLeft + spacing * ManifestKeyHolder.GetInt(301976), ManifestKeyHolder.GetInt(301980)))
            ControlWidthSetter.Apply(Label12, ManifestKeyHolder.GetInt(301984))
            LocationSetter.SetLocation(Label27, New Point(valueLeft + spacing * ManifestKeyHolder.GetInt(301988), ManifestKeyHolder.GetInt(301992)))
            LabelTextSetter.SetText(Label27, "")
            ControlWidthSetter.Apply(Label27, ManifestKeyHolder.GetInt(301996))

            LocationSetter.SetLocation(Label13, New Point(headerLeft + spacing * ManifestKeyHolder.GetInt(302000), ManifestKeyHolder.GetInt(302004)))
            ControlWidthSetter.Apply(Label13, ManifestKeyHolder.GetInt(302008))
            LocationSetter.SetLocation(Label28, New Point(valueLeft + spacing * ManifestKeyHolder.GetInt(302012), ManifestKeyHolder.GetInt(302016)))
            LabelTextSetter.SetText(Label28, "")
            ControlWidthSetter.Apply(Label28, ManifestKeyHolder.GetInt(302020))

            LocationSetter.SetLocation(Label14, New Point(headerLeft + spacing * ManifestKeyHolder.GetInt(302024), ManifestKeyHolder.GetInt(302028)))
            ControlWidthSetter.Apply(Label14, ManifestKeyHolder.GetInt(302032))
            LocationSetter.SetLocation(Label29, New Point(valueLeft + spacing * ManifestKeyHolder.GetInt(302036), ManifestKeyHolder.GetInt(302040)))
            LabelTextSetter.SetText(Label29, "")
            ControlWidthSetter.Apply(Label29, ManifestKeyHolder.GetInt(302044))

        Catch ex As Exception
            ' A layout failure stops the remaining placements, and the error is shown with a
            ' stored prefix in front of the exception text.
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(422194), ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub
#End Region

#Region "Form Event"

    ''' <summary>
    ''' On each mouse move over ExcelObj, writes the pointer's X coordinate after a stored prefix
    ''' into Label131.
    ''' </summary>
    Private Sub OnMouseMoveShowInfo(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ExcelObj.MouseMove

        LabelTextSetter.SetText(Label131, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(67122), MousePositionReader.GetX(e).ToString()))

    End Sub

    ''' <summary>
    ''' Runs on the form's Load event. It sets the window state and sheet protection from stored
    ''' values and gives both group boxes the same tag. It then picks ReportType and _fileName,
    ''' loads the saved form state, shades cells, and copies AI sheet data only when AiCheckBox is
    ''' checked.
    ''' </summary>
    Private Sub OnFormShown2(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        WindowStateSetter.SetWindowState(Me, CType(ManifestKeyHolder.GetInt(302048), FormWindowState))
        SheetProtectionSetter.Apply(ExcelObj, ManifestKeyHolder.GetInt(302052) <> 0)
        ComponentTagSetter.SetTag(GroupBox1, ManifestDataHolder.GetString2(58699))
        ComponentTagSetter.SetTag(GroupBox2, ManifestDataHolder.GetString2(58699))


        ' A match on DefaultDateFormat wins over both provider tests, and that branch sets
        ' ReportType but leaves _fileName as it was. When nothing matches, both fields keep their
        ' earlier values, and LoadReportSheet builds its query from whatever ReportType holds.
        If App.StringComparer.CompareString(AppSettings.DefaultDateFormat, ManifestDataHolder.GetString2(42025), ManifestKeyHolder.GetInt(302056) <> 0) = 0 Then
            ReportType = ManifestDataHolder.GetString2(42034)
        ElseIf App.StringComparer.CompareString(AppSettings.ProviderName, ManifestDataHolder.GetString2(42057), ManifestKeyHolder.GetInt(302060) <> 0) = 0 Then
            ReportType = ManifestDataHolder.GetString2(13338)
            _fileName = ManifestDataHolder.GetString2(23327)
        ElseIf App.StringComparer.CompareString(AppSettings.ProviderName, ManifestDataHolder.GetString2(42105), ManifestKeyHolder.GetInt(302064) <> 0) = 0 Then
            ReportType = ManifestDataHolder.GetString2(13402)
            _fileName = ManifestDataHolder.GetString2(23425)
        End If

        LoadFormState()

        ShadeCells()


        If CheckBoxStateReader.IsChecked(AiCheckBox) Then
            ' The same sender and event arguments are forwarded, so CopyAiSheetData runs as if
            ' raised by this Load event.
            CopyAiSheetData(ValueUnwrapper.GetObject(sender), e)
        End If

    End Sub


    ''' <summary>
    ''' Despite its name, this handles the Close button's Click and only closes the form.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Click

        FormCloser.CloseForm(Me)

    End Sub

    Private Sub OnBeforeContextMenu(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_BeforeContextMenuEvent) Handles ExcelObj.BeforeContextMenu
        ' Writes Nothing into the event's menu argument, which the spreadsheet control uses when
        ' building its context menu.
        ByRefSetter.SetValue(e.menu, Nothing)
    End Sub


#End Region

    ''' <summary>
    ''' Refreshes the total labels from SumColumnValues, where each stored number passed in is a
    ''' column number. Eight labels depend on myIndex, as described in FormLoaded, and Label27,
    ''' Label20, Label28 and Label29 are recalculated on every call. Any failure shows the error
    ''' with a stored prefix and leaves the labels that were not yet reached unchanged.
    ''' </summary>
    Private Sub UpdateLabelTexts(ByVal myIndex As Integer)
        Try
            If myIndex = 0 Then
                LabelTextSetter.SetText(Label23, StringConverter.ToText(SumColumnValues(ManifestKeyHolder.GetInt(302068))))
                LabelTextSetter.SetText(Label22, StringConverter.ToText(SumColumnValues(ManifestKeyHolder.GetInt(302072))))
                LabelTextSetter.SetText(Label21, StringConverter.ToText(SumColumnValues(ManifestKeyHolder.GetInt(302076))))
                LabelTextSetter.SetText(Label19, StringConverter.ToText(SumColumnValues(ManifestKeyHolder.GetInt(302080))))
                LabelTextSetter.SetText(Label18, StringConverter.ToText(SumColumnValues(ManifestKeyHolder.GetInt(302084))))
                LabelTextSetter.SetText(Label17, StringConverter.ToText(SumColumnValues(ManifestKeyHolder.GetInt(302088))))
                LabelTextSetter.SetText(Label16, StringConverter.ToText(SumColumnValues(ManifestKeyHolder.GetInt(302092))))
                LabelTextSetter.SetText(Label15, StringConverter.ToText(SumColumnValues(ManifestKeyHolder.GetInt(302096))))
            ElseIf myIndex = ManifestKeyHolder.GetInt(302100) Then
                LabelTextSetter.SetText(Label23, StringConverter.ToText(SumColumnValues(ManifestKeyHolder.GetInt(302104))))
            ElseIf myIndex = ManifestKeyHolder.GetInt(302108) Then
                LabelTextSetter.SetText(Label22, StringConverter.ToText(SumColumnValues(ManifestKeyHolder.GetInt(302112))))
            ElseIf myIndex = ManifestKeyHolder.GetInt(302116) Then
                LabelTextSetter.SetText(Label21, StringConverter.ToText(SumColumnValues(ManifestKeyHolder.GetInt(302120))))
            ElseIf myIndex = ManifestKeyHolder.GetInt(302124) Then
                LabelTextSetter.SetText(Label19, StringConverter.ToText(SumColumnValues(ManifestKeyHolder.GetInt(302128))))
            ElseIf myIndex = ManifestKeyHolder.GetInt(302132) Then
                LabelTextSetter.SetText(Label18, StringConverter.ToText(SumColumnValues(ManifestKeyHolder.GetInt(302136))))
            ElseIf myIndex = ManifestKeyHolder.GetInt(302140) Then
                LabelTextSetter.SetText(Label17, StringConverter.ToText(SumColumnValues(ManifestKeyHolder.GetInt(302144))))
            ElseIf myIndex = ManifestKeyHolder.GetInt(302148) Then
                LabelTextSetter.SetText(Label16, StringConverter.ToText(SumColumnValues(ManifestKeyHolder.GetInt(302152))))
            ElseIf myIndex = ManifestKeyHolder.GetInt(302156) Then
                LabelTextSetter.SetText(Label15, StringConverter.ToText(SumColumnValues(ManifestKeyHolder.GetInt(302160))))
            End If

            LabelTextSetter.SetText(Label27, StringConverter.ToText(SumColumnValues(ManifestKeyHolder.GetInt(302164))))
            LabelTextSetter.SetText(Label20, StringConverter.ToText(SumColumnValues(ManifestKeyHolder.GetInt(302168))))

            LabelTextSetter.SetText(Label28, StringConverter.ToText(SumColumnValues(ManifestKeyHolder.GetInt(302172))))
            LabelTextSetter.SetText(Label29, StringConverter.ToText(SumColumnValues(ManifestKeyHolder.GetInt(302176))))
            ' Pending events are processed once, after all label texts for this call are set.
            PendingEventsProcessor.Run()
        Catch ex As Exception
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(422231), ExceptionFormatter.FormatMessage(ex)))
        End Try

    End Sub


    ''' <summary>
    ''' Adds up column X over a fixed row range, counting only rows whose first column passes the
    ''' same length test as the checking loops. X is a column number, turned into the column part of
    ''' the address by the two converters. Each cell's text goes through a case conversion with a
    ''' stored VbStrConv mode and then FILTER_Part before being turned into a Double.
    ''' </summary>
    Private Function SumColumnValues(ByVal X As Integer) As Object
        Dim mytotal As Double = ManifestKeyHolder.GetConstant(302180)
        For r As Integer = ManifestKeyHolder.GetInt(302188) To ManifestKeyHolder.GetInt(302220) Step ManifestKeyHolder.GetInt(302216)
            If CountChecker.GetLength(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(r)), ValueUnwrapper.GetObject(Missing.Value)))))) > ManifestKeyHolder.GetInt(302192) Then
                ' The case conversion mode and the extra argument to FILTER_Part are both stored
                ' numbers. The filtered text, not the raw cell value, is what is summed.
                Dim x1 As String = StringConverter2.AsString(FILTER_Part(TextCaseConverter.Convert(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumnChar(X)), IndexFormatter.ToText(r)), ValueUnwrapper.GetObject(Missing.Value)))), CType(ManifestKeyHolder.GetInt(302196), VbStrConv), ManifestKeyHolder.GetInt(302200))))
                Dim s1 As Double = DoubleValueConverter.ToDouble(ValueUnwrapper.GetObject(ConditionalText.Choose(App.StringComparer.CompareString(x1, "", ManifestKeyHolder.GetInt(302204) <> 0) = ManifestKeyHolder.GetInt(302208), ManifestKeyHolder.GetInt(302212), x1)))
                mytotal += s1

            End If
        Next

        ' The Double total is returned as Object, and callers turn it into label text with
        ' StringConverter.ToText.
        Return mytotal
    End Function

    ''' <summary>
    ''' Cleans the text through SessionState.Clean and then maps it. Empty text becomes one fixed
    ''' number as text, a stored marker string becomes another, and anything else has a stored
    ''' substring removed. The result is meant for an integer conversion, as in ProcessCellValues.
    ''' </summary>
    Private Function NormalizeCellText(ByVal X As String) As String
        Dim result As String
        Dim Str As String = StringConverter2.AsString(SessionState.Clean(X))
        If App.StringComparer.CompareString(Str, "", ManifestKeyHolder.GetInt(302224) <> 0) = 0 Then
            result = IndexFormatter.ToText(ManifestKeyHolder.GetInt(302228))
        ElseIf App.StringComparer.CompareString(Str, ManifestDataHolder.GetString2(6934), ManifestKeyHolder.GetInt(302232) <> 0) = 0 Then
            result = IndexFormatter.ToText(ManifestKeyHolder.GetInt(302236))
        Else
            result = StringReplacer.Replace(Str, ManifestDataHolder.GetString2(4555), "")
        End If
        Return result
    End Function


End Class
