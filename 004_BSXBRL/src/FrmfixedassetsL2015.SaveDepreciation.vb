' Loads a fixed-asset table from the asset server, looks up per-year values in it, builds and
' formats a worksheet on the Excel_AI spreadsheet control, and writes computed sums back through
' DataServer. LoadFixedAssetTable fills _resultTable, which GetAssetValue and GetAssetName then
' filter by year and by a number chosen from WebCombo1. Both lookups return an empty string when
' no row matches or anything throws. InitializeReport runs the sheet-building steps in a fixed
' order and closes the process form in its Finally block. SaveAssetDepreciation reads row indexes
' from _assetData, takes amounts from PostingSet and ClassDataSet, and sends six statements in
' sequence, showing a reported message after any of them.
Imports App
Imports System.Globalization

Partial Public Class FrmfixedassetsL2015
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' FieldLabel comes from the first branch that matches: the DefaultDateFormat test is checked
    ''' before the two ProviderName tests. When none match, FieldLabel keeps its previous value. Any
    ''' exception is caught and dropped without a message.
    ''' </summary>
    Public Sub sendOption()
        Try
            If AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(42025) Then
                FieldLabel = ManifestDataHolder.GetString2(42034)
            ElseIf AppSettings.ProviderName = ManifestDataHolder.GetString2(42057) Then
                FieldLabel = ManifestDataHolder.GetString2(42074)
            ElseIf AppSettings.ProviderName = ManifestDataHolder.GetString2(42105) Then
                FieldLabel = ManifestDataHolder.GetString2(42126)
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub LoadFixedAssetTable()
        Try
            ' The server returns a compressed table that DecompressDataTable unpacks, with a
            ' second argument read from ManifestKeyHolder. On failure the message is shown and
            ' _resultTable keeps what it held before. Later Select calls in GetAssetValue and
            ' GetAssetName then run on that older table, or throw and return an empty string if it
            ' was never set.
            _resultTable = WebControlCS.DataSetCodec.DecompressDataTable(_assetServer.GetDataTableNew(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(42161), AppSettings.LastMessage), ManifestKeyHolder.GetInt(50048))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns one column of the first _resultTable row whose filter matches both the given year
    ''' and a number taken from the format settings.
    ''' </summary>
    Private Function GetAssetValue(ByVal strYear As String) As String
        Try
            Dim drrSelect As DataRow()
            Dim cTol As Integer = ManifestKeyHolder.GetInt(50052)
            ' The number comes from DefaultDateFormat when WebCombo1 shows one particular entry,
            ' and from DefaultNumberFormat otherwise, so the starting value of cTol is always
            ' replaced. CInt(CDbl(...)) turns text such as 12 into 12 and rounds fractional text
            ' to the nearest integer, ties to even. Non-numeric text throws, and the function
            ' returns an empty string.
            If WebCombo1.Text = ManifestDataHolder.GetString2(25800) Then
                cTol = CInt(CDbl(AppSettings.DefaultDateFormat))
            Else
                cTol = CInt(CDbl(AppSettings.DefaultNumberFormat))

            End If
            ' The year is inserted into the DataTable.Select filter as text, so its characters
            ' become part of the expression. An expression that fails to parse throws, and the
            ' catch returns an empty string.
            drrSelect = _resultTable.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(strYear) & ManifestDataHolder.GetString2(42244) & cTol.ToString)
            ' Only the first match is read, at the index held in ManifestKeyHolder, and only after
            ' the match count passes the held threshold. Its cell goes through SessionState.Clean
            ' before being returned.
            If drrSelect.Length > ManifestKeyHolder.GetInt(50060) Then
                Return SessionState.Clean(drrSelect(ManifestKeyHolder.GetInt(50064))(ManifestDataHolder.GetString2(42269)))
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds exactly the same filter as GetAssetValue, so for the same year and combo entry both
    ''' functions read the same row and differ only in the column they return.
    ''' </summary>
    Private Function GetAssetName(ByVal strYear As String) As String
        Try
            Dim drrSelect As DataRow()
            Dim cTol As Integer = ManifestKeyHolder.GetInt(50068)
            If WebCombo1.Text = ManifestDataHolder.GetString2(25800) Then
                cTol = CInt(CDbl(AppSettings.DefaultDateFormat))
            Else
                cTol = CInt(CDbl(AppSettings.DefaultNumberFormat))

            End If
            drrSelect = _resultTable.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(strYear) & ManifestDataHolder.GetString2(42244) & cTol.ToString)
            If drrSelect.Length > ManifestKeyHolder.GetInt(50076) Then
                Return SessionState.Clean(drrSelect(ManifestKeyHolder.GetInt(50080))(ManifestDataHolder.GetString2(42294)))
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Runs the setup steps in this order. An exception skips every remaining step and shows its
    ''' message, and the Finally still closes the process form through OpenAndCloseProcessForm.
    ''' </summary>
    Private Sub InitializeReport()
        Try
            Call FormatReportSheets()
            Call GenerateReport()
            Call LayoutLabels()
            Call RefreshAssetWorkbook()
            ' The combo's selected index is set before FillAssetSheets and HandleStep run.
            ' BuildWorkbookLayout follows them, so its writes go to whatever sheet is active after
            ' those steps.
            WebCombo1.SelectedIndex = ManifestKeyHolder.GetInt(50084)
            Call FillAssetSheets(ManifestKeyHolder.GetInt(50088))
            Call HandleStep(ManifestKeyHolder.GetInt(50092))
            Call BuildWorkbookLayout()
            ' The group box is shown only when the held value is nonzero. AuditWinXP and sheet
            ' protection come last, after all content is written.
            AiGroupBox.Visible = ManifestKeyHolder.GetInt(50096) <> 0
            Call AuditWinXP(AiGroupBox)
            Call protectSheet(ExcelObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            Call OpenAndCloseProcessForm(Me, OpenCloseProcessForm.Close)
        End Try
    End Sub

    ''' <summary>
    ''' Computes sums of amounts and sends them in two passes. The first pass fills A1, A2, A5 and
    ''' A6 from PostingSet and A3 and A4 from ClassDataSet, each looked up by a row index, and then
    ''' sends four statements. The second pass refills A1, A2, A5 and A6 from ClassDataSet and sends
    ''' two more.
    ''' </summary>
    Private Sub SaveAssetDepreciation()
        ' An exception at any step ends the method with its message shown, and nothing here
        ' undoes statements already sent before it.
        Try
            ' Each row index is the first row of a Select on _assetData. If a Select finds
            ' nothing, indexing throws, the catch shows its message and no statement is sent. A stored
            ' "12.0" becomes 12 through CInt(CDbl(...)).
            Dim rowindex1 As Integer = CInt(CDbl(_assetData.Tables(ManifestKeyHolder.GetInt(50100)).Select(ManifestDataHolder.GetString2(42329))(ManifestKeyHolder.GetInt(50104))(ManifestDataHolder.GetString2(26016))))
            Dim rowindex2 As Integer = CInt(CDbl(_assetData.Tables(ManifestKeyHolder.GetInt(50108)).Select(ManifestDataHolder.GetString2(42505))(ManifestKeyHolder.GetInt(50112))(ManifestDataHolder.GetString2(26016))))
            Dim rowindex3 As Integer = CInt(CDbl(_assetData.Tables(ManifestKeyHolder.GetInt(50116)).Select(ManifestDataHolder.GetString2(42628))(ManifestKeyHolder.GetInt(50120))(ManifestDataHolder.GetString2(26016))))
            Dim rowindex4 As Integer = CInt(CDbl(_assetData.Tables(ManifestKeyHolder.GetInt(50124)).Select(ManifestDataHolder.GetString2(42782))(ManifestKeyHolder.GetInt(50128))(ManifestDataHolder.GetString2(26016))))
            Dim rowindex5 As Integer = CInt(CDbl(_assetData.Tables(ManifestKeyHolder.GetInt(50132)).Select(ManifestDataHolder.GetString2(42946))(ManifestKeyHolder.GetInt(50136))(ManifestDataHolder.GetString2(26016))))
            Dim rowindex6 As Integer = CInt(CDbl(_assetData.Tables(ManifestKeyHolder.GetInt(50140)).Select(ManifestDataHolder.GetString2(43057))(ManifestKeyHolder.GetInt(50144))(ManifestDataHolder.GetString2(26016))))

            ' Every one of these starting values is replaced in the first pass below, either by a
            ' parsed cell or by another held constant.
            Dim A1 As Double = ManifestKeyHolder.GetConstant(50148)
            Dim A2 As Double = ManifestKeyHolder.GetConstant(50156)
            Dim A3 As Double = ManifestKeyHolder.GetConstant(50164)
            Dim A4 As Double = ManifestKeyHolder.GetConstant(50172)
            Dim A5 As Double = ManifestKeyHolder.GetConstant(50180)
            Dim A6 As Double = ManifestKeyHolder.GetConstant(50188)

            ' Each lookup filters by a row index and, when the match count passes the held
            ' threshold, parses the first match's cell through SessionState.Clean and
            ' ParseAssetValue. rowindex2 feeds A1 here and A3 from ClassDataSet further down, and
            ' rowindex3 feeds both A2 and A4 the same way.
            If PostingSet.Tables(ManifestKeyHolder.GetInt(50196)).Select(ManifestDataHolder.GetString2(43199) & rowindex2).Length > ManifestKeyHolder.GetInt(50200) Then
                A1 = ParseAssetValue(SessionState.Clean(PostingSet.Tables(ManifestKeyHolder.GetInt(50204)).Select(ManifestDataHolder.GetString2(43199) & rowindex2)(ManifestKeyHolder.GetInt(50208))(ManifestDataHolder.GetString2(43218))))
            Else
                A1 = ManifestKeyHolder.GetConstant(50212)
            End If
            If PostingSet.Tables(ManifestKeyHolder.GetInt(50220)).Select(ManifestDataHolder.GetString2(43199) & rowindex3).Length > ManifestKeyHolder.GetInt(50224) Then
                A2 = ParseAssetValue(SessionState.Clean(PostingSet.Tables(ManifestKeyHolder.GetInt(50228)).Select(ManifestDataHolder.GetString2(43199) & rowindex3)(ManifestKeyHolder.GetInt(50232))(ManifestDataHolder.GetString2(43218))))
            Else
                A2 = ManifestKeyHolder.GetConstant(50236)
            End If
            If PostingSet.Tables(ManifestKeyHolder.GetInt(50244)).Select(ManifestDataHolder.GetString2(43199) & rowindex5).Length > ManifestKeyHolder.GetInt(50248) Then
                A5 = ParseAssetValue(SessionState.Clean(PostingSet.Tables(ManifestKeyHolder.GetInt(50252)).Select(ManifestDataHolder.GetString2(43199) & rowindex5)(ManifestKeyHolder.GetInt(50256))(ManifestDataHolder.GetString2(43218))))
            Else
                A5 = ManifestKeyHolder.GetConstant(50260)
            End If
            If PostingSet.Tables(ManifestKeyHolder.GetInt(50268)).Select(ManifestDataHolder.GetString2(43199) & rowindex6).Length > ManifestKeyHolder.GetInt(50272) Then
                A6 = ParseAssetValue(SessionState.Clean(PostingSet.Tables(ManifestKeyHolder.GetInt(50276)).Select(ManifestDataHolder.GetString2(43199) & rowindex6)(ManifestKeyHolder.GetInt(50280))(ManifestDataHolder.GetString2(43218))))
            Else
                A6 = ManifestKeyHolder.GetConstant(50284)
            End If
            If ClassDataSet.Tables(ManifestKeyHolder.GetInt(50292)).Select(ManifestDataHolder.GetString2(43199) & rowindex3).Length > ManifestKeyHolder.GetInt(50296) Then
                A4 = ParseAssetValue(SessionState.Clean(ClassDataSet.Tables(ManifestKeyHolder.GetInt(50300)).Select(ManifestDataHolder.GetString2(43199) & rowindex3)(ManifestKeyHolder.GetInt(50304))(ManifestDataHolder.GetString2(43218))))
            Else
                A4 = ManifestKeyHolder.GetConstant(50308)
            End If
            If ClassDataSet.Tables(ManifestKeyHolder.GetInt(50316)).Select(ManifestDataHolder.GetString2(43199) & rowindex2).Length > ManifestKeyHolder.GetInt(50320) Then
                A3 = ParseAssetValue(SessionState.Clean(ClassDataSet.Tables(ManifestKeyHolder.GetInt(50324)).Select(ManifestDataHolder.GetString2(43199) & rowindex2)(ManifestKeyHolder.GetInt(50328))(ManifestDataHolder.GetString2(43218))))
            Else
                A3 = ManifestKeyHolder.GetConstant(50332)
            End If

            ' rowindex1 and rowindex4 are never used for lookups and appear only as targets in the
            ' statements. Each statement joins one of two prefixes, a row index, a fixed middle
            ' piece, a sum and a fixed ending.
            Dim [cstr] As String = ""
            ' The sum is a Double joined into the statement text with invariant-culture
            ' formatting. A5 = 1200.5 and A6 = 300 give "1500.5" under any culture.
            [cstr] = ManifestDataHolder.GetString2(43233) & rowindex4 & ManifestDataHolder.GetString2(43338) & (A5 + A6).ToString(CultureInfo.InvariantCulture) & ManifestDataHolder.GetString2(43345)
            ' A write counts as successful only when the returned value equals the held count and
            ' LastMessage is blank after the call. Otherwise LastMessage is shown and the method
            ' still goes on to the next statement.
            If Not (DataServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, [cstr], AppSettings.LastMessage, Nothing) = ManifestKeyHolder.GetInt(50364) And Trim(AppSettings.LastMessage) = "") Then
                MessageBox.Show(AppSettings.LastMessage)
            End If
            ' A1 + A2 is used twice in this pass: here with rowindex1, and next with rowindex4
            ' under the other prefix. With A1 = 100 and A2 = 50, both statements carry 150.
            [cstr] = ManifestDataHolder.GetString2(43233) & rowindex1 & ManifestDataHolder.GetString2(43338) & (A1 + A2).ToString(CultureInfo.InvariantCulture) & ManifestDataHolder.GetString2(43345)
            If Not (DataServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, [cstr], AppSettings.LastMessage, Nothing) = ManifestKeyHolder.GetInt(50404) And Trim(AppSettings.LastMessage) = "") Then
                MessageBox.Show(AppSettings.LastMessage)
            End If

            [cstr] = ManifestDataHolder.GetString2(43348) & rowindex4 & ManifestDataHolder.GetString2(43338) & (A1 + A2).ToString(CultureInfo.InvariantCulture) & ManifestDataHolder.GetString2(43345)
            If Not (DataServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, [cstr], AppSettings.LastMessage, Nothing) = ManifestKeyHolder.GetInt(50444) And Trim(AppSettings.LastMessage) = "") Then
                MessageBox.Show(AppSettings.LastMessage)
            End If
            ' The sum A3 + A4 goes only into this statement. A3 and A4 are not read again after
            ' it.
            [cstr] = ManifestDataHolder.GetString2(43348) & rowindex1 & ManifestDataHolder.GetString2(43338) & (A3 + A4).ToString(CultureInfo.InvariantCulture) & ManifestDataHolder.GetString2(43345)
            If Not (DataServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, [cstr], AppSettings.LastMessage, Nothing) = ManifestKeyHolder.GetInt(50484) And Trim(AppSettings.LastMessage) = "") Then
                MessageBox.Show(AppSettings.LastMessage)
            End If

            ' The second pass refills A1, A2, A5 and A6 from ClassDataSet, but only where
            ' PostingSet also has a row for the same index. A row present in ClassDataSet alone
            ' gives the held constant instead, and AndAlso skips the ClassDataSet Select when
            ' PostingSet has no match.
            If PostingSet.Tables(ManifestKeyHolder.GetInt(50500)).Select(ManifestDataHolder.GetString2(43199) & rowindex2).Length > ManifestKeyHolder.GetInt(50504) AndAlso ClassDataSet.Tables(ManifestKeyHolder.GetInt(50508)).Select(ManifestDataHolder.GetString2(43199) & rowindex2).Length > ManifestKeyHolder.GetInt(50504) Then
                A1 = ParseAssetValue(SessionState.Clean(ClassDataSet.Tables(ManifestKeyHolder.GetInt(50508)).Select(ManifestDataHolder.GetString2(43199) & rowindex2)(ManifestKeyHolder.GetInt(50512))(ManifestDataHolder.GetString2(43218))))
            Else
                A1 = ManifestKeyHolder.GetConstant(50516)
            End If
            If PostingSet.Tables(ManifestKeyHolder.GetInt(50524)).Select(ManifestDataHolder.GetString2(43199) & rowindex3).Length > ManifestKeyHolder.GetInt(50528) AndAlso ClassDataSet.Tables(ManifestKeyHolder.GetInt(50532)).Select(ManifestDataHolder.GetString2(43199) & rowindex3).Length > ManifestKeyHolder.GetInt(50528) Then
                A2 = ParseAssetValue(SessionState.Clean(ClassDataSet.Tables(ManifestKeyHolder.GetInt(50532)).Select(ManifestDataHolder.GetString2(43199) & rowindex3)(ManifestKeyHolder.GetInt(50536))(ManifestDataHolder.GetString2(43218))))
            Else
                A2 = ManifestKeyHolder.GetConstant(50540)
            End If
            If PostingSet.Tables(ManifestKeyHolder.GetInt(50548)).Select(ManifestDataHolder.GetString2(43199) & rowindex5).Length > ManifestKeyHolder.GetInt(50552) AndAlso ClassDataSet.Tables(ManifestKeyHolder.GetInt(50556)).Select(ManifestDataHolder.GetString2(43199) & rowindex5).Length > ManifestKeyHolder.GetInt(50552) Then
                A5 = ParseAssetValue(SessionState.Clean(ClassDataSet.Tables(ManifestKeyHolder.GetInt(50556)).Select(ManifestDataHolder.GetString2(43199) & rowindex5)(ManifestKeyHolder.GetInt(50560))(ManifestDataHolder.GetString2(43218))))
            Else
                A5 = ManifestKeyHolder.GetConstant(50564)
            End If
            If PostingSet.Tables(ManifestKeyHolder.GetInt(50572)).Select(ManifestDataHolder.GetString2(43199) & rowindex6).Length > ManifestKeyHolder.GetInt(50576) AndAlso ClassDataSet.Tables(ManifestKeyHolder.GetInt(50580)).Select(ManifestDataHolder.GetString2(43199) & rowindex6).Length > ManifestKeyHolder.GetInt(50576) Then
                A6 = ParseAssetValue(SessionState.Clean(ClassDataSet.Tables(ManifestKeyHolder.GetInt(50580)).Select(ManifestDataHolder.GetString2(43199) & rowindex6)(ManifestKeyHolder.GetInt(50584))(ManifestDataHolder.GetString2(43218))))
            Else
                A6 = ManifestKeyHolder.GetConstant(50588)
            End If

            ' Uses the same prefix and rowindex4 target as the earlier A1 + A2 statement and is
            ' sent after it, now carrying the recomputed A5 + A6.
            [cstr] = ManifestDataHolder.GetString2(43348) & rowindex4 & ManifestDataHolder.GetString2(43338) & (A5 + A6).ToString(CultureInfo.InvariantCulture) & ManifestDataHolder.GetString2(43345)
            If Not (DataServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, [cstr], AppSettings.LastMessage, Nothing) = ManifestKeyHolder.GetInt(50620) And Trim(AppSettings.LastMessage) = "") Then
                MessageBox.Show(AppSettings.LastMessage)
            End If
            [cstr] = ManifestDataHolder.GetString2(43348) & rowindex1 & ManifestDataHolder.GetString2(43338) & (A1 + A2).ToString(CultureInfo.InvariantCulture) & ManifestDataHolder.GetString2(43345)
            ' Unlike the writes above, only LastMessage is checked for this last statement, so a
            ' failure that leaves it blank shows no message.
            DataServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, [cstr], AppSettings.LastMessage, Nothing)
            If Trim(AppSettings.LastMessage) <> "" Then
                MessageBox.Show(AppSettings.LastMessage)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#Region "Excel"
    ''' <summary>
    ''' Writes six header cells on the active sheet. Each address is joined from a column string and
    ''' a row number held in ManifestKeyHolder, and the last four labels are upper-cased through
    ''' UpperCaseConverter. There is no Try here, so when this is called from InitializeReport an
    ''' exception is shown there and the steps after it are skipped.
    ''' </summary>
    Private Sub BuildWorkbookLayout()
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & ManifestKeyHolder.GetInt(50660)).Value = ManifestDataHolder.GetString2(43472)
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43489) & ManifestKeyHolder.GetInt(50664)).Value = ManifestDataHolder.GetString2(43492)
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43513) & ManifestKeyHolder.GetInt(50668)).Value = UpperCaseConverter.ToUpper(ManifestDataHolder.GetString2(43516))
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(3179) & ManifestKeyHolder.GetInt(50672)).Value = UpperCaseConverter.ToUpper(ManifestDataHolder.GetString2(43577))
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43634) & ManifestKeyHolder.GetInt(50676)).Value = UpperCaseConverter.ToUpper(ManifestDataHolder.GetString2(43637))
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43682) & ManifestKeyHolder.GetInt(50680)).Value = UpperCaseConverter.ToUpper(ManifestDataHolder.GetString2(69075))

        ' CallByName sets a column property, named by a held string, late-bound with CallType.Let.
        ' The bounds and step are evaluated once before the loop, and a start past the end with a
        ' positive step touches no column.
        For col As Integer = ManifestKeyHolder.GetInt(50684) To ManifestKeyHolder.GetInt(50712) Step ManifestKeyHolder.GetInt(50708)
            CallByName(Excel_AI.ActiveSheet.Columns(col), ManifestDataHolder.GetString2(43724), CallType.Let, ManifestKeyHolder.GetInt(50696))
        Next

        ' All formatting below targets the same two-corner range, rebuilt on each line. The
        ' vertical alignment value is cast to OWC11.XlVAlign, so the held integer has to be one of
        ' that enumeration's values.
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(43752)).Interior.Color = ManifestDataHolder.GetString2(43757)
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(43752)).Font.Color = ManifestDataHolder.GetString2(43772)
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(43752)).Font.Size = ManifestKeyHolder.GetConstant(50716)
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(43752)).Font.Name = ManifestDataHolder.GetString2(25327)
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(43752)).RowHeight = ManifestKeyHolder.GetConstant(50724)
        ' RGB packs its components as red + green * 256 + blue * 65536, so components 0, 128, 0
        ' would give 32768.
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(43752)).Borders.Color = RGB(ManifestKeyHolder.GetInt(50732), ManifestKeyHolder.GetInt(50736), ManifestKeyHolder.GetInt(50740))
        Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43747), ManifestDataHolder.GetString2(43752)).Cells.VerticalAlignment = CType(ManifestKeyHolder.GetInt(50744), OWC11.XlVAlign)

        ' Gridlines, column headings and frozen panes are each turned on only when their held
        ' value is nonzero.
        Excel_AI.ActiveWindow.DisplayGridlines = ManifestKeyHolder.GetInt(50748) <> 0
        Excel_AI.ActiveWindow.DisplayColumnHeadings = ManifestKeyHolder.GetInt(50752) <> 0
        Excel_AI.ActiveWindow.FreezePanes = ManifestKeyHolder.GetInt(50756) <> 0

        Call FormatDataRows()
    End Sub

    ''' <summary>
    ''' For each row from the held start to the held end at the held step, writes a formula into the
    ''' column used for the last header cell and sets that cell's font color. The row number is
    ''' placed after each of three text pieces, so row 7 yields a formula with 7 in three places.
    ''' </summary>
    Private Sub FormatDataRows()
        For row As Integer = ManifestKeyHolder.GetInt(50760) To ManifestKeyHolder.GetInt(50796) Step ManifestKeyHolder.GetInt(50792)
            Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43682) & row).Formula = ManifestDataHolder.GetString2(44177) & row & ManifestDataHolder.GetString2(44182) & row & ManifestDataHolder.GetString2(43792) & row
            Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43682) & row).Font.Color = ManifestDataHolder.GetString2(43797)
        Next
    End Sub
#End Region

End Class
