' Builds and formats a spreadsheet report of tangible assets, looks up rates in a table fetched
' from a remote server, and writes computed totals back to that server. RefreshAll drives the
' report build in a fixed order and ends with FormatReportSheet, which in turn calls
' FormatRowFonts. FindRateValue and FindAltRateValue query _assetTable, which only LoadDataTable
' fills, so a lookup made before a successful load falls into its catch and returns an empty
' string. ExportSheetValuesToServer reads codes from _acquisitionData and amounts from
' _currentData and _summaryDataSet, then sends six statements through _remoteServer2. Option
' Compare Text makes the string comparisons written with = in this file ignore case.
Option Compare Text
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports Ionic.Zip
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpreadsheet.Commands
Imports System.Data.Sql
Imports DevExpress.XtraSpreadsheet.Services
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraSpreadsheet.Formulas.Utils
Imports DevExpress.Office.Services
Imports DevExpress.Utils.Office
Imports System.Drawing
Imports WeifenLuo.WinFormsUI.Docking
Imports System.Math
Imports App

Partial Public Class Frm_TangibleAsstets
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets ReportName, and for two of the three cases also _connectionString, from the current
    ''' AppSettings values. The branches are tested in order and only the first match runs. When
    ''' nothing matches, both fields keep their previous values. Any exception is swallowed without
    ''' a message.
    ''' </summary>
    Public Sub sendOption()
        Try
            ' This first test reads DefaultDateFormat while the later two read ProviderName. When
            ' it matches, only ReportName changes and _connectionString keeps whatever it held
            ' before.
            If AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(42025) Then
                ReportName = ManifestDataHolder.GetString2(42034)
            ElseIf AppSettings.ProviderName = ManifestDataHolder.GetString2(42057) Then
                ReportName = ManifestDataHolder.GetString2(42074)
                _connectionString = ManifestDataHolder.GetString2(29596)
            ElseIf AppSettings.ProviderName = ManifestDataHolder.GetString2(42105) Then
                ReportName = ManifestDataHolder.GetString2(42126)
                _connectionString = ManifestDataHolder.GetString2(29392)
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the asset table from _remoteServer and decompresses it with an integer taken from
    ''' ManifestKeyHolder. On failure the exception text is shown and _assetTable keeps its previous
    ''' contents, because the assignment never happens.
    ''' </summary>
    Private Sub LoadDataTable()
        Try

            _assetTable = WebControlCS.DataSetCodec.DecompressDataTable(_remoteServer.GetDataTableNew(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(42161), AppSettings.LastMessage), ManifestKeyHolder.GetInt(38148))

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Picks a column index from the current combo selection, filters _assetTable by the value and
    ''' that index, and returns one cleaned field from a matching row. It returns an empty string
    ''' when too few rows match, and also on any exception, which includes _assetTable still being
    ''' Nothing.
    ''' </summary>
    Private Function FindRateValue(xValue As String) As String
        Try
            Dim iCol As Integer = ManifestKeyHolder.GetInt(38152)
            If WebCombo1.SelectedValue = ManifestDataHolder.GetString2(25800) Then
                ' Val reads only the leading numeric part of the setting, so "3" gives 3 and a
                ' non-numeric text gives 0 before CInt converts it.
                iCol = CInt(Val(AppSettings.DefaultDateFormat))
            Else
                iCol = CInt(Val(AppSettings.DefaultNumberFormat))
            End If
            ' The filter text is assembled by concatenation: a fixed prefix, the value after
            ' SessionState.ToStr, a middle fragment, then the column index as text.
            Dim dtR() As DataRow = _assetTable.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(xValue) & ManifestDataHolder.GetString2(42244) & iCol.ToString)
            If dtR.Length > ManifestKeyHolder.GetInt(38160) Then
                Return SessionState.Clean(dtR(ManifestKeyHolder.GetInt(38164)).Item(ManifestDataHolder.GetString2(42269)))

            Else
                Return ""

            End If
        Catch ex As Exception
            FindRateValue = ""
        End Try

    End Function

    ''' <summary>
    ''' Runs exactly the same column choice and row filter as FindRateValue but returns a different
    ''' field of the matched row. Keep the two filters identical when changing either one.
    ''' </summary>
    Private Function FindAltRateValue(xValue As String) As String
        Try
            Dim iCol As Integer = ManifestKeyHolder.GetInt(38168)
            If WebCombo1.SelectedValue = ManifestDataHolder.GetString2(25800) Then
                iCol = CInt(Val(AppSettings.DefaultDateFormat))
            Else
                iCol = CInt(Val(AppSettings.DefaultNumberFormat))
            End If
            Dim dtR() As DataRow = _assetTable.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(xValue) & ManifestDataHolder.GetString2(42244) & iCol.ToString)
            If dtR.Length > ManifestKeyHolder.GetInt(38176) Then
                Return SessionState.Clean(dtR(ManifestKeyHolder.GetInt(38180)).Item(ManifestDataHolder.GetString2(42294)))

            Else
                Return ""

            End If
        Catch ex As Exception
            FindAltRateValue = ""
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds the whole report in order: copy the used range, apply workbook formatting, lay out
    ''' labels, load sheet data, reset the combo and headers, reset the step, format the report
    ''' sheet, hide the group box, then lock the file. An exception stops every later step and shows
    ''' its message, and the Finally block restores the default cursor in either case.
    ''' </summary>
    Private Sub RefreshAll()
        Try
            Call CopyUsedRangeFromWorkbook()
            Call ApplyWorkbookFormatting()
            Call LayoutLabels()
            Call LoadSheetData()
            ' The combo selection set here decides which column index FindRateValue and
            ' FindAltRateValue use in later lookups.
            WebCombo1.SelectedIndex = ManifestKeyHolder.GetInt(38184)
            Call FillReportHeaders(ManifestKeyHolder.GetInt(38188))
            Call ResetStep(ManifestKeyHolder.GetInt(38192))
            Call FormatReportSheet()
            AiGroupBox.Visible = False
            Call SetGroupEnable(AiGroupBox)
            ' Locking runs last, after every write to the sheet made by the calls above.
            CommFunc.LockFile(ExcelObj)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Sends computed totals to the server in two passes. Six integer codes are read first, each by
    ''' filtering a table of _acquisitionData, taking one row and converting a column with Val and
    ''' CInt. If any filter returns no row, the indexing throws, the catch shows the message and no
    ''' statement is sent at all.
    ''' </summary>
    Private Sub ExportSheetValuesToServer()
        Try
            Dim codeA As Integer = CInt(Val(_acquisitionData.Tables(ManifestKeyHolder.GetInt(38200)).Select(ManifestDataHolder.GetString2(42329))(ManifestKeyHolder.GetInt(38204)).Item(ManifestDataHolder.GetString2(26016))))
            Dim codeB As Integer = CInt(Val(_acquisitionData.Tables(ManifestKeyHolder.GetInt(38208)).Select(ManifestDataHolder.GetString2(42505))(ManifestKeyHolder.GetInt(38212)).Item(ManifestDataHolder.GetString2(26016))))
            Dim codeC As Integer = CInt(Val(_acquisitionData.Tables(ManifestKeyHolder.GetInt(38216)).Select(ManifestDataHolder.GetString2(42628))(ManifestKeyHolder.GetInt(38220)).Item(ManifestDataHolder.GetString2(26016))))
            Dim codeD As Integer = CInt(Val(_acquisitionData.Tables(ManifestKeyHolder.GetInt(38224)).Select(ManifestDataHolder.GetString2(42782))(ManifestKeyHolder.GetInt(38228)).Item(ManifestDataHolder.GetString2(26016))))
            Dim codeE As Integer = CInt(Val(_acquisitionData.Tables(ManifestKeyHolder.GetInt(38232)).Select(ManifestDataHolder.GetString2(42946))(ManifestKeyHolder.GetInt(38236)).Item(ManifestDataHolder.GetString2(26016))))
            Dim codeF As Integer = CInt(Val(_acquisitionData.Tables(ManifestKeyHolder.GetInt(38240)).Select(ManifestDataHolder.GetString2(43057))(ManifestKeyHolder.GetInt(38244)).Item(ManifestDataHolder.GetString2(26016))))

            Dim valueB As Double = ManifestKeyHolder.GetConstant(38248)
            Dim valueC As Double = ManifestKeyHolder.GetConstant(38256)
            Dim summaryB As Double = ManifestKeyHolder.GetConstant(38264)
            Dim summaryC As Double = ManifestKeyHolder.GetConstant(38272)
            Dim valueE As Double = ManifestKeyHolder.GetConstant(38280)
            Dim valueF As Double = ManifestKeyHolder.GetConstant(38288)

            ' Codes B, C, E and F are each looked up in _currentData. A matching row's amount goes
            ' through SessionState.Clean and ComputeAdjustedValue, otherwise a fallback constant
            ' is used. Codes A and D are never looked up as amounts; they only name the targets of
            ' the statements below.
            If _currentData.Tables(ManifestKeyHolder.GetInt(38296)).Select(ManifestDataHolder.GetString2(43199) & codeB).Length > ManifestKeyHolder.GetInt(38300) Then
                valueB = ComputeAdjustedValue(SessionState.Clean(_currentData.Tables(ManifestKeyHolder.GetInt(38304)).Select(ManifestDataHolder.GetString2(43199) & codeB)(ManifestKeyHolder.GetInt(38308)).Item(ManifestDataHolder.GetString2(43218))))
            Else
                valueB = ManifestKeyHolder.GetConstant(38312)
            End If
            If _currentData.Tables(ManifestKeyHolder.GetInt(38320)).Select(ManifestDataHolder.GetString2(43199) & codeC).Length > ManifestKeyHolder.GetInt(38324) Then
                valueC = ComputeAdjustedValue(SessionState.Clean(_currentData.Tables(ManifestKeyHolder.GetInt(38328)).Select(ManifestDataHolder.GetString2(43199) & codeC)(ManifestKeyHolder.GetInt(38332)).Item(ManifestDataHolder.GetString2(43218))))
            Else
                valueC = ManifestKeyHolder.GetConstant(38336)
            End If
            If _currentData.Tables(ManifestKeyHolder.GetInt(38344)).Select(ManifestDataHolder.GetString2(43199) & codeE).Length > ManifestKeyHolder.GetInt(38348) Then
                valueE = ComputeAdjustedValue(SessionState.Clean(_currentData.Tables(ManifestKeyHolder.GetInt(38352)).Select(ManifestDataHolder.GetString2(43199) & codeE)(ManifestKeyHolder.GetInt(38356)).Item(ManifestDataHolder.GetString2(43218))))
            Else
                valueE = ManifestKeyHolder.GetConstant(38360)
            End If
            If _currentData.Tables(ManifestKeyHolder.GetInt(38368)).Select(ManifestDataHolder.GetString2(43199) & codeF).Length > ManifestKeyHolder.GetInt(38372) Then
                valueF = ComputeAdjustedValue(SessionState.Clean(_currentData.Tables(ManifestKeyHolder.GetInt(38376)).Select(ManifestDataHolder.GetString2(43199) & codeF)(ManifestKeyHolder.GetInt(38380)).Item(ManifestDataHolder.GetString2(43218))))
            Else
                valueF = ManifestKeyHolder.GetConstant(38384)
            End If
            ' The summary amounts for codes C and B come from _summaryDataSet by the same rule: an
            ' adjusted amount when a row exists, a fallback constant when none does.
            If _summaryDataSet.Tables(ManifestKeyHolder.GetInt(38392)).Select(ManifestDataHolder.GetString2(43199) & codeC).Length > ManifestKeyHolder.GetInt(38396) Then
                summaryC = ComputeAdjustedValue(SessionState.Clean(_summaryDataSet.Tables(ManifestKeyHolder.GetInt(38400)).Select(ManifestDataHolder.GetString2(43199) & codeC)(ManifestKeyHolder.GetInt(38404)).Item(ManifestDataHolder.GetString2(43218))))
            Else
                summaryC = ManifestKeyHolder.GetConstant(38408)
            End If
            If _summaryDataSet.Tables(ManifestKeyHolder.GetInt(38416)).Select(ManifestDataHolder.GetString2(43199) & codeB).Length > ManifestKeyHolder.GetInt(38420) Then
                summaryB = ComputeAdjustedValue(SessionState.Clean(_summaryDataSet.Tables(ManifestKeyHolder.GetInt(38424)).Select(ManifestDataHolder.GetString2(43199) & codeB)(ManifestKeyHolder.GetInt(38428)).Item(ManifestDataHolder.GetString2(43218))))
            Else
                summaryB = ManifestKeyHolder.GetConstant(38432)
            End If

            ' Numeric sums are concatenated into the statement text using the invariant culture's
            ' number format.
            Dim strSQL As String = ""

            ' First pass, four statements. One prefix targets code D with E+F and then code A with
            ' B+C. A second prefix targets code D with B+C and then code A with the summary sum.
            ' For example, valueE 1200.5 plus valueF 300 is written as 1500.5.
            strSQL = ManifestDataHolder.GetString2(43233) & codeD & ManifestDataHolder.GetString2(43338) & (valueE + valueF).ToString(System.Globalization.CultureInfo.InvariantCulture) & ManifestDataHolder.GetString2(43345)
            ' A message appears unless the call returns the expected integer and LastMessage is
            ' blank. And is not short-circuiting, so both sides are evaluated. A failure does not
            ' stop the statements that follow, so each one is still attempted.
            If Not CBool(_remoteServer2.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strSQL, AppSettings.LastMessage, Nothing) = ManifestKeyHolder.GetInt(38464) And Trim(AppSettings.LastMessage) = "") Then
                MessageBox.Show(AppSettings.LastMessage)
            End If

            strSQL = ManifestDataHolder.GetString2(43233) & codeA & ManifestDataHolder.GetString2(43338) & (valueB + valueC).ToString(System.Globalization.CultureInfo.InvariantCulture) & ManifestDataHolder.GetString2(43345)
            If Not CBool(_remoteServer2.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strSQL, AppSettings.LastMessage, Nothing) = ManifestKeyHolder.GetInt(38504) And Trim(AppSettings.LastMessage) = "") Then
                MessageBox.Show(AppSettings.LastMessage)
            End If

            ' Uses the second prefix, so it targets code D with the B+C sum rather than the E+F
            ' sum sent with the first prefix.
            strSQL = ManifestDataHolder.GetString2(43348) & codeD & ManifestDataHolder.GetString2(43338) & (valueB + valueC).ToString(System.Globalization.CultureInfo.InvariantCulture) & ManifestDataHolder.GetString2(43345)
            If Not CBool(_remoteServer2.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strSQL, AppSettings.LastMessage, Nothing) = ManifestKeyHolder.GetInt(38544) And Trim(AppSettings.LastMessage) = "") Then
                MessageBox.Show(AppSettings.LastMessage)
            End If

            strSQL = ManifestDataHolder.GetString2(43348) & codeA & ManifestDataHolder.GetString2(43338) & (summaryB + summaryC).ToString(System.Globalization.CultureInfo.InvariantCulture) & ManifestDataHolder.GetString2(43345)
            If Not CBool(_remoteServer2.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strSQL, AppSettings.LastMessage, Nothing) = ManifestKeyHolder.GetInt(38584) And Trim(AppSettings.LastMessage) = "") Then
                MessageBox.Show(AppSettings.LastMessage)
            End If

            ' From here on, row presence is checked in _currentData and _summaryDataSet while the
            ' amount is read from _summaryDataSet. The fallback is used unless both hold a row
            ' for the code.
            If _currentData.Tables(ManifestKeyHolder.GetInt(38600)).Select(ManifestDataHolder.GetString2(43199) & codeB).Length > ManifestKeyHolder.GetInt(38604) AndAlso _summaryDataSet.Tables(ManifestKeyHolder.GetInt(38608)).Select(ManifestDataHolder.GetString2(43199) & codeB).Length > ManifestKeyHolder.GetInt(38604) Then
                valueB = ComputeAdjustedValue(SessionState.Clean(_summaryDataSet.Tables(ManifestKeyHolder.GetInt(38608)).Select(ManifestDataHolder.GetString2(43199) & codeB)(ManifestKeyHolder.GetInt(38612)).Item(ManifestDataHolder.GetString2(43218))))
            Else
                valueB = ManifestKeyHolder.GetConstant(38616)
            End If
            If _currentData.Tables(ManifestKeyHolder.GetInt(38624)).Select(ManifestDataHolder.GetString2(43199) & codeC).Length > ManifestKeyHolder.GetInt(38628) AndAlso _summaryDataSet.Tables(ManifestKeyHolder.GetInt(38632)).Select(ManifestDataHolder.GetString2(43199) & codeC).Length > ManifestKeyHolder.GetInt(38628) Then
                valueC = ComputeAdjustedValue(SessionState.Clean(_summaryDataSet.Tables(ManifestKeyHolder.GetInt(38632)).Select(ManifestDataHolder.GetString2(43199) & codeC)(ManifestKeyHolder.GetInt(38636)).Item(ManifestDataHolder.GetString2(43218))))
            Else
                valueC = ManifestKeyHolder.GetConstant(38640)
            End If
            If _currentData.Tables(ManifestKeyHolder.GetInt(38648)).Select(ManifestDataHolder.GetString2(43199) & codeE).Length > ManifestKeyHolder.GetInt(38652) AndAlso _summaryDataSet.Tables(ManifestKeyHolder.GetInt(38656)).Select(ManifestDataHolder.GetString2(43199) & codeE).Length > ManifestKeyHolder.GetInt(38652) Then
                valueE = ComputeAdjustedValue(SessionState.Clean(_summaryDataSet.Tables(ManifestKeyHolder.GetInt(38656)).Select(ManifestDataHolder.GetString2(43199) & codeE)(ManifestKeyHolder.GetInt(38660)).Item(ManifestDataHolder.GetString2(43218))))
            Else
                valueE = ManifestKeyHolder.GetConstant(38664)
            End If
            If _currentData.Tables(ManifestKeyHolder.GetInt(38672)).Select(ManifestDataHolder.GetString2(43199) & codeF).Length > ManifestKeyHolder.GetInt(38676) AndAlso _summaryDataSet.Tables(ManifestKeyHolder.GetInt(38680)).Select(ManifestDataHolder.GetString2(43199) & codeF).Length > ManifestKeyHolder.GetInt(38676) Then
                valueF = ComputeAdjustedValue(SessionState.Clean(_summaryDataSet.Tables(ManifestKeyHolder.GetInt(38680)).Select(ManifestDataHolder.GetString2(43199) & codeF)(ManifestKeyHolder.GetInt(38684)).Item(ManifestDataHolder.GetString2(43218))))
            Else
                valueF = ManifestKeyHolder.GetConstant(38688)
            End If

            ' Second pass: the second prefix is sent again for codes D and A, now with the
            ' summary-based amounts recomputed above. Because these run after the first pass,
            ' their values are the last ones sent for those codes with that prefix.
            strSQL = ManifestDataHolder.GetString2(43348) & codeD & ManifestDataHolder.GetString2(43338) & (valueE + valueF).ToString(System.Globalization.CultureInfo.InvariantCulture) & ManifestDataHolder.GetString2(43345)
            If Not CBool(_remoteServer2.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strSQL, AppSettings.LastMessage, Nothing) = ManifestKeyHolder.GetInt(38720) And Trim(AppSettings.LastMessage) = "") Then
                MessageBox.Show(AppSettings.LastMessage)
            End If

            strSQL = ManifestDataHolder.GetString2(43348) & codeA & ManifestDataHolder.GetString2(43338) & (valueB + valueC).ToString(System.Globalization.CultureInfo.InvariantCulture) & ManifestDataHolder.GetString2(43345)
            ' For this final statement only LastMessage decides whether a message appears; the
            ' returned value is not compared.
            Dim result As Object = _remoteServer2.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strSQL, AppSettings.LastMessage, Nothing)
            If Trim(AppSettings.LastMessage) <> "" Then
                MessageBox.Show(AppSettings.LastMessage)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes six label cells, sets a property named by a looked-up string on a stepped run of
    ''' columns, and styles one header range: fill, font color, size and name, row height, border
    ''' color and vertical alignment. It then sets wrap text on one column and the window's
    ''' gridline, heading and freeze-pane options, and finishes with FormatRowFonts. Cell addresses
    ''' are built by joining a column text and a row number.
    ''' </summary>
    Private Sub FormatReportSheet()
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & ManifestKeyHolder.GetInt(38760)).Value = ManifestDataHolder.GetString2(43472)
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43489) & ManifestKeyHolder.GetInt(38764)).Value = ManifestDataHolder.GetString2(43492)
        ' Four of the six labels pass through UpperCaseConverter.ReadValue before being written;
        ' the first two are written as fetched.
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43513) & ManifestKeyHolder.GetInt(38768)).Value = UpperCaseConverter.ReadValue(ManifestDataHolder.GetString2(43516))
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(3179) & ManifestKeyHolder.GetInt(38772)).Value = UpperCaseConverter.ReadValue(ManifestDataHolder.GetString2(43577))
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43634) & ManifestKeyHolder.GetInt(38776)).Value = UpperCaseConverter.ReadValue(ManifestDataHolder.GetString2(43637))
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43682) & ManifestKeyHolder.GetInt(38780)).Value = UpperCaseConverter.ReadValue(ManifestDataHolder.GetString2(43685))

        ' The loop bounds are inclusive, so a start of 2, an end of 8 and a step of 3 would visit
        ' columns 2, 5 and 8. CallByName with CallType.Let assigns the property by name at run
        ' time.
        For col As Integer = ManifestKeyHolder.GetInt(38784) To ManifestKeyHolder.GetInt(38812) Step ManifestKeyHolder.GetInt(38808)
            CallByName(Excel_AI.ActiveSheet.Columns(col), ManifestDataHolder.GetString2(43724), CallType.Let, ManifestKeyHolder.GetInt(38796))
        Next

        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(43752)).Interior.Color = ManifestDataHolder.GetString2(43757)
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(43752)).Font.Color = ManifestDataHolder.GetString2(43772)
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(43752)).Font.Size = ManifestKeyHolder.GetConstant(38816)
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(43752)).Font.Name = ManifestDataHolder.GetString2(25327)
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(43752)).RowHeight = ManifestKeyHolder.GetConstant(38824)
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(43752)).Borders.Color = RGB(ManifestKeyHolder.GetInt(38832), ManifestKeyHolder.GetInt(38836), ManifestKeyHolder.GetInt(38840))
        ' The integer is cast to the OWC11 vertical-alignment enum that the sheet expects.
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(43752)).Cells.VerticalAlignment = CType(ManifestKeyHolder.GetInt(38844), OWC11.XlVAlign)
        ' CBool turns any nonzero integer into True and zero into False; the three window settings
        ' below use the same rule.
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43513) & ManifestKeyHolder.GetInt(38848)).EntireColumn.WrapText = CBool(ManifestKeyHolder.GetInt(38852))
        Excel_AI.ActiveWindow.DisplayGridlines = CBool(ManifestKeyHolder.GetInt(38856))
        Excel_AI.ActiveWindow.DisplayColumnHeadings = CBool(ManifestKeyHolder.GetInt(38860))
        Excel_AI.ActiveWindow.FreezePanes = CBool(ManifestKeyHolder.GetInt(38864))
        Call FormatRowFonts()
    End Sub

    ''' <summary>
    ''' For each row in an inclusive stepped range, writes into one column a formula whose text is
    ''' built from two fragments with the row number inserted twice, so each formula refers to its
    ''' own row. It also sets that cell's font color. Row 7, for example, gives prefix &amp; 7 &amp;
    ''' middle fragment &amp; 7.
    ''' </summary>
    Private Sub FormatRowFonts()
        For row As Integer = ManifestKeyHolder.GetInt(38868) To ManifestKeyHolder.GetInt(38876) Step ManifestKeyHolder.GetInt(38872)
            Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43682) & row).Formula = ManifestDataHolder.GetString2(43787) & row & ManifestDataHolder.GetString2(43792) & row
            Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43682) & row).Font.Color = ManifestDataHolder.GetString2(43797)
        Next
    End Sub

End Class
