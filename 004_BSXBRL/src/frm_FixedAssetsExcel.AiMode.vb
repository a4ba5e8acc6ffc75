' Keeps a second spreadsheet control, Excel_AI, working alongside the main sheet ExcelObj; the
' group box grp_AI and the checkbox chk_AI show and hide it. CopyCellsToAi copies two columns from
' ExcelObj into the same cells of Excel_AI, and OnExportClick copies two Excel_AI columns back
' into two other ExcelObj columns, then refreshes labels and hides the group. Unchecking chk_AI,
' once entered data is found, asks the user and can clear both sheets. Selection and key handlers
' switch a worksheet flag by the active cell's column. LoadDataFromServer fills SummaryData from
' two server queries and writes it as XML under the server path.
Imports System.IO
Imports System.Reflection

Partial Public Class frm_FixedAssetsExcel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that ToggleAiMode can attach to its CheckedChanged event through a
    ''' Handles clause.
    ''' </summary>
    Friend WithEvents chk_AI As CheckBox
    ''' <summary>
    ''' The panel that ToggleAiMode, OnExportClick and ResetAiOptions show and hide; its visibility
    ''' also decides whether CopyCellsToAi does anything.
    ''' </summary>
    Friend WithEvents grp_AI As GroupBox

    ''' <summary>
    ''' Turns amount text into a Double. The form's ColumnCount picks one of two paths. In both, a
    ''' marker string from GetString2(3022) is located, and threshold tests pick the slice before it
    ''' either as is or shifted by a constant. The ColumnCount-mismatch path also scales the value
    ''' first and divides every result at the end.
    ''' </summary>
    Private Function ParseAmount(ByVal amount As String) As Double
        ' VB's Or evaluates both comparisons; either matching value sends the text down the
        ' unscaled path.
        If ColumnCount = App.ManifestKeyHolder.GetInt(292436) Or ColumnCount = App.ManifestKeyHolder.GetInt(292440) Then
            If App.StringMatcher.Contains(amount, App.ManifestDataHolder.GetString2(3022)) Then
                If App.NumberConverter.Format(amount) >= App.ManifestKeyHolder.GetConstant(292444) Then
                    ' Substring from the marker's index gives the tail of the text starting at the
                    ' marker, and that tail is converted and compared with its own threshold.
                    If App.NumberConverter.Format(App.StringSlicer.Substring(amount, App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(292452) Then
                        ' The sliced part is converted and a constant added; the same
                        ' slice-by-marker-index call recurs in every marked branch.
                        ParseAmount = App.NumberConverter.Format(App.SubstringExtractor.Slice(amount, App.ManifestKeyHolder.GetInt(292460), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(292464)
                    Else
                        ' Tail below its threshold: the sliced part is returned without a shift.
                        ParseAmount = App.NumberConverter.Format(App.SubstringExtractor.Slice(amount, App.ManifestKeyHolder.GetInt(292472), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022))))
                    End If
                ElseIf App.NumberConverter.Format(App.StringSlicer.Substring(amount, App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(292476) Then
                    ' Whole value below the first threshold but tail at or above its own: the
                    ' sliced part minus a constant.
                    ParseAmount = App.NumberConverter.Format(App.SubstringExtractor.Slice(amount, App.ManifestKeyHolder.GetInt(292484), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(292488)
                Else
                    ' Both tests fail: the sliced part is returned unshifted.
                    ParseAmount = App.NumberConverter.Format(App.SubstringExtractor.Slice(amount, App.ManifestKeyHolder.GetInt(292496), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022))))
                End If
            Else
                ' No marker present, so the entire text is converted and returned unchanged.
                ParseAmount = App.NumberConverter.Format(amount)
            End If
        Else
            ' The parameter is overwritten with the scaled value as text, so the marker search and
            ' both thresholds below test the scaled text, not the caller's input.
            amount = App.DoubleFormatter.ToText(App.NumberConverter.Format(amount) * App.ManifestKeyHolder.GetConstant(292500))
            If App.StringMatcher.Contains(amount, App.ManifestDataHolder.GetString2(3022)) Then
                If App.NumberConverter.Format(amount) >= App.ManifestKeyHolder.GetConstant(292508) Then
                    If App.NumberConverter.Format(App.StringSlicer.Substring(amount, App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(292516) Then
                        ParseAmount = (App.NumberConverter.Format(App.SubstringExtractor.Slice(amount, App.ManifestKeyHolder.GetInt(292524), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(292528)) / App.ManifestKeyHolder.GetConstant(292536)
                    Else
                        ' Unshifted slice, still divided back by a constant.
                        ParseAmount = App.NumberConverter.Format(App.SubstringExtractor.Slice(amount, App.ManifestKeyHolder.GetInt(292544), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(292548)
                    End If
                ElseIf App.NumberConverter.Format(App.StringSlicer.Substring(amount, App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(292556) Then
                    ParseAmount = (App.NumberConverter.Format(App.SubstringExtractor.Slice(amount, App.ManifestKeyHolder.GetInt(292564), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(292568)) / App.ManifestKeyHolder.GetConstant(292576)
                Else
                    ' Both tests fail: the slice only divided.
                    ParseAmount = App.NumberConverter.Format(App.SubstringExtractor.Slice(amount, App.ManifestKeyHolder.GetInt(292584), App.CharIndexFinder.IndexOf(amount, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(292588)
                End If
            Else
                ' No marker after scaling: the scaled number is divided directly.
                ParseAmount = App.NumberConverter.Format(amount) / App.ManifestKeyHolder.GetConstant(292596)
            End If
        End If
    End Function

    ''' <summary>
    ''' The Reset button runs the workbook formatting pass first, then rewrites the asset rows with
    ''' a fixed argument.
    ''' </summary>
    Private Sub OnAiRefresh(sender As Object, e As EventArgs) Handles btn_Reset.Click
        FormatWorkbook()
        WriteAssetRows(App.ManifestKeyHolder.GetInt(292604))
    End Sub

    Private Sub UpdateSheetProtection(sender As Object, e As EventArgs) Handles AxSpreadsheet1.SelectionChange
        ' The active cell's column is resolved once per comparison; a match with any of the four
        ' configured columns sets the flag one way.
        If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(292608) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(292612) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(292616) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(292620) Then
            App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.Access(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.ManifestKeyHolder.GetInt(292624) <> 0)
            Return
        End If
        ' Every other column gets the flag value from a different configured constant.
        App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.Access(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.ManifestKeyHolder.GetInt(292628) <> 0)
    End Sub

    Private Sub LoadDataFromServer(sender As Object, e As EventArgs) Handles btn_LoadData.Click
        ' A new RemoteServer instance on each click; the connection is set up twice with different
        ' final arguments.
        Dim client As New RemoteClass.RemoteServer
        Try
            ' The connection key comes from the report file name, user name and a fixed string
            ' joined by FilterBuilder3.
            client.InitialiseConn(App.AppSettings.ReportSubtitle, App.FilterBuilder3.BuildFilter(App.AppSettings.ReportFileName, App.AppSettings.UserName, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetServerPath(), App.ManifestKeyHolder.GetInt(292632))
            ' SummaryData is replaced on each click, so tables from an earlier load are not kept.
            SummaryData = App.DataSetFactory.Create()
            ' The query includes FilePath, so the rows fetched depend on the file this form was
            ' opened with.
            Dim strquery As String = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(45172), FilePath, App.ManifestDataHolder.GetString2(58051))
            client.GetDataSet(App.AppSettings.ReportSubtitle, strquery, App.AppSettings.LastMessage, SummaryData, App.ManifestDataHolder.GetString2(74323))
            ' The connection is set up again with a different final argument before the second
            ' query runs.
            client.InitialiseConn(App.AppSettings.ReportSubtitle, App.FilterBuilder3.BuildFilter(App.AppSettings.ReportFileName, App.AppSettings.UserName, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetServerPath(), App.ManifestKeyHolder.GetInt(292636))
            strquery = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(45172), FilePath, App.ManifestDataHolder.GetString2(58285))
            client.GetDataSet(App.AppSettings.ReportSubtitle, strquery, App.AppSettings.LastMessage, SummaryData, App.ManifestDataHolder.GetString2(58431))
            If Not App.PathExistenceChecker.Check(App.FilterBuilder.BuildFilter(App.AppPaths2.GetServerPath(), App.ManifestDataHolder.GetString2(74328))) Then
                Dim dirInfo As DirectoryInfo = App.DirectoryLocator.GetDirectory(App.FilterBuilder.BuildFilter(App.AppPaths2.GetServerPath(), App.ManifestDataHolder.GetString2(74328)))
            Else
                ' The boolean from the constant is passed to DeleteDirectory along with the folder
                ' path.
                App.DirectoryDeleter.DeleteDirectory(App.FilterBuilder.BuildFilter(App.AppPaths2.GetServerPath(), App.ManifestDataHolder.GetString2(74328)), App.ManifestKeyHolder.GetInt(292640) <> 0)
                Dim dirInfo As DirectoryInfo = App.DirectoryLocator.GetDirectory(App.FilterBuilder.BuildFilter(App.AppPaths2.GetServerPath(), App.ManifestDataHolder.GetString2(74328)))
            End If
            ' Both tables are written together, after the folder step, to a path under the server
            ' path.
            App.DataXmlWriter.WriteData(SummaryData, App.FilterBuilder.BuildFilter(App.AppPaths2.GetServerPath(), App.ManifestDataHolder.GetString2(419235)))
        Catch ex As Exception
            ' Any failure in the connect, query, folder or write steps is only shown to the user;
            ' steps after the failing one do not run.
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Copies entered values from Excel_AI back into ExcelObj, then hides the group.
    ''' </summary>
    Private Sub OnExportClick(sender As Object, e As EventArgs) Handles btn_Export.Click
        Try
            ' The flag is changed only when EnabledFlagReader reports it set on ExcelObj's
            ' worksheet, so that the writes below can go through.
            If App.EnabledFlagReader.GetFlag(App.ComObjectAccess.Access(App.SheetAccessor.GetWorksheet(ExcelObj))) Then
                App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.Access(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(292644) <> 0)
            End If
            ' Row bounds and step come from constants; cell addresses are built by joining a
            ' column string with the row index text.
            For i As Integer = App.ManifestKeyHolder.GetInt(292648) To App.ManifestKeyHolder.GetInt(292660) Step App.ManifestKeyHolder.GetInt(292656)
                ' A row is copied only when its Excel_AI cell, after Clean and AsString, compares
                ' unequal to an empty string; rows that fail the test keep their current ExcelObj
                ' values.
                If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43682), App.IndexFormatter.ToText(i)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))), "", App.ManifestKeyHolder.GetInt(292652) <> 0) <> 0 Then
                    ' Copies the tested Excel_AI cell into the matching row of the first ExcelObj
                    ' target column.
                    App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44536), App.IndexFormatter.ToText(i)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value), App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43682), App.IndexFormatter.ToText(i)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
                    ' The second copy is not tested on its own, so an empty source cell here
                    ' overwrites the target with an empty value.
                    App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44542), App.IndexFormatter.ToText(i)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value), App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43513), App.IndexFormatter.ToText(i)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
                End If
            Next
            ' Labels are refreshed only after every row has been copied.
            RefreshLabelValues(App.ManifestKeyHolder.GetInt(292664))
        Catch ex As Exception
            ' On error the message is shown and Return skips the hiding below, leaving grp_AI
            ' visible.
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
        ' These lines run only after the copy completes, so the group stays visible when the copy
        ' fails part way.
        App.VisibilitySetter.SetVisible(grp_AI, App.ManifestKeyHolder.GetInt(292668) <> 0)
        ' Repaints the group and refreshes ExcelObj so the change of visibility shows at once.
        App.ControlRepaintHelper.Apply(grp_AI)
        App.ControlRefresher2.Refresh(ExcelObj)
    End Sub

    ''' <summary>
    ''' Checking shows the group; unchecking looks for entered data and, if found, offers to clear
    ''' both sheets.
    ''' </summary>
    Private Sub ToggleAiMode(sender As Object, e As EventArgs) Handles chk_AI.CheckedChanged
        Try
            If App.CheckBoxStateReader.IsChecked(chk_AI) Then
                App.VisibilitySetter.SetVisible(grp_AI, App.ManifestKeyHolder.GetInt(292672) <> 0)
                ' The group is moved to a fixed point each time it is shown, then ExcelObj and the
                ' group are repainted.
                App.LocationSetter.SetLocation(grp_AI, New Point(App.ManifestKeyHolder.GetInt(292676), App.ManifestKeyHolder.GetInt(292680)))
                App.ControlRepaintHelper.Apply(ExcelObj)
                App.ControlRefresher2.Refresh(grp_AI)
            ElseIf Not App.CheckBoxStateReader.IsChecked(chk_AI) Then
                For i As Integer = App.ManifestKeyHolder.GetInt(292684) To App.ManifestKeyHolder.GetInt(292764) Step App.ManifestKeyHolder.GetInt(292760)
                    ' Three Excel_AI columns are tested; a row qualifies when any of the three
                    ' comparisons with the empty string differs from its configured result.
                    If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeContentReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43513), App.IndexFormatter.ToText(i)), App.ValueUnwrapper.GetObject(Missing.Value)))))), "", App.ManifestKeyHolder.GetInt(292688) <> 0) <> App.ManifestKeyHolder.GetInt(292692) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeContentReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(3179), App.IndexFormatter.ToText(i)), App.ValueUnwrapper.GetObject(Missing.Value)))))), "", App.ManifestKeyHolder.GetInt(292696) <> 0) <> App.ManifestKeyHolder.GetInt(292700) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeContentReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43634), App.IndexFormatter.ToText(i)), App.ValueUnwrapper.GetObject(Missing.Value)))))), "", App.ManifestKeyHolder.GetInt(292704) <> 0) <> App.ManifestKeyHolder.GetInt(292708) Then
                        ' The clearing runs only when the returned button code equals the
                        ' configured value; any other answer leaves both sheets as they are.
                        If CInt(App.MessageBoxPresenter.Show(App.ManifestDataHolder.GetString2(58885), App.ManifestDataHolder.GetString2(58988), CType(App.ManifestKeyHolder.GetInt(292712), MessageBoxButtons), CType(App.ManifestKeyHolder.GetInt(292716), MessageBoxIcon))) = App.ManifestKeyHolder.GetInt(292720) Then
                            ' Each sheet's flag is changed only if it reads as set, before that
                            ' sheet's cells are written.
                            If App.EnabledFlagReader.GetFlag(App.ComObjectAccess.Access(App.SheetAccessor.GetWorksheet(Excel_AI))) Then
                                App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.Access(App.SheetAccessor.GetWorksheet(Excel_AI)), App.ManifestKeyHolder.GetInt(292724) <> 0)
                            End If
                            If App.EnabledFlagReader.GetFlag(App.ComObjectAccess.Access(App.SheetAccessor.GetWorksheet(ExcelObj))) Then
                                App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.Access(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(292728) <> 0)
                            End If
                            ' Empties four Excel_AI columns over one configured row range.
                            For j As Integer = App.ManifestKeyHolder.GetInt(292732) To App.ManifestKeyHolder.GetInt(292740) Step App.ManifestKeyHolder.GetInt(292736)
                                App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43513), App.IndexFormatter.ToText(j)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value), "")
                                App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(3179), App.IndexFormatter.ToText(j)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value), "")
                                App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43634), App.IndexFormatter.ToText(j)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value), "")
                                App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43682), App.IndexFormatter.ToText(j)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value), "")
                            Next
                            ' Empties the two ExcelObj columns that OnExportClick fills, over a
                            ' separate configured row range.
                            For j As Integer = App.ManifestKeyHolder.GetInt(292744) To App.ManifestKeyHolder.GetInt(292752) Step App.ManifestKeyHolder.GetInt(292748)
                                App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44536), App.IndexFormatter.ToText(j)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value), "")
                                App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44542), App.IndexFormatter.ToText(j)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value), "")
                            Next
                        End If
                        ' Runs whatever the user answered, setting chk_AI to a configured state.
                        App.CheckBoxStateSetter.SetChecked(chk_AI, App.ManifestKeyHolder.GetInt(292756) <> 0)
                        ' Exit For ends the scan after the first qualifying row, so the user is
                        ' asked at most once per change; with no qualifying row nothing is cleared
                        ' and the checkbox is left as is.
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ' Errors from the scan, the prompt or the clearing are only displayed; cells cleared
            ' before the error stay cleared.
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the group and repaints, then sets chk_AI's check state only when one fixed Excel_AI
    ''' cell compares equal to an empty string.
    ''' </summary>
    Private Sub ResetAiOptions(sender As Object, e As EventArgs) Handles btn_HideGrp.Click
        App.VisibilitySetter.SetVisible(grp_AI, App.ManifestKeyHolder.GetInt(292768) <> 0)
        App.ControlRepaintHelper.Apply(grp_AI)
        App.ControlRefresher2.Refresh(ExcelObj)
        ' The cell address is a fixed string instead of one built per row, so only that one cell
        ' is checked.
        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.ManifestDataHolder.GetString2(59013), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))), "", App.ManifestKeyHolder.GetInt(292772) <> 0) = 0 Then
            App.CheckStateSetter.SetCheckState(chk_AI, CType(App.ManifestKeyHolder.GetInt(292776), CheckState))
        End If
    End Sub

    ''' <summary>
    ''' Like OnAiCommandExecute, it only re-runs FormatRowHeaders.
    ''' </summary>
    Private Sub OnAiClosed(sender As Object, e As EventArgs)
        FormatRowHeaders()
    End Sub

    ''' <summary>
    ''' Runs after each command executed in Excel_AI, so row header formatting is reapplied after
    ''' the user's spreadsheet commands.
    ''' </summary>
    Private Sub OnAiCommandExecute(sender As Object, e As AxOWC11.ISpreadsheetEventSink_CommandExecuteEvent) Handles Excel_AI.CommandExecute
        FormatRowHeaders()
    End Sub

    ''' <summary>
    ''' Changes Excel_AI's sheet flag when a given key is pressed in one of three configured
    ''' columns.
    ''' </summary>
    Private Sub OnAiKeyDown(sender As Object, e As AxOWC11.ISpreadsheetEventSink_KeyDownEvent) Handles Excel_AI.KeyDown
        ' VB's And and Or evaluate every operand, so the active cell's column is resolved three
        ' times even when the key code does not match.
        If e.keyCode = App.ManifestKeyHolder.GetInt(292780) And (App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(Excel_AI)) = App.ManifestKeyHolder.GetInt(292784) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(Excel_AI)) = App.ManifestKeyHolder.GetInt(292788) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(Excel_AI)) = App.ManifestKeyHolder.GetInt(292792)) Then
            App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.Access(App.SheetAccessor.GetWorksheet(Excel_AI)), App.ManifestKeyHolder.GetInt(292796) <> 0)
        End If
    End Sub

    ''' <summary>
    ''' Copies two columns from ExcelObj into the same cells of Excel_AI, and only while grp_AI is
    ''' visible.
    ''' </summary>
    Private Sub CopyCellsToAi(sender As Object, e As EventArgs) Handles btn_OK.Click
        If App.ControlStateChecker.IsVisible(grp_AI) Then
            For i As Integer = App.ManifestKeyHolder.GetInt(292800) To App.ManifestKeyHolder.GetInt(292812) Step App.ManifestKeyHolder.GetInt(292808)
                ' Copying stops at the first row whose first-column cell in ExcelObj compares
                ' equal to an empty string, so rows after a gap are never copied.
                If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(i)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))), "", App.ManifestKeyHolder.GetInt(292804) <> 0) = 0 Then
                    Exit For
                End If
                ' Source and target use the same column string and row, so each value keeps its
                ' cell address.
                App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(i)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value), App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(i)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
                App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43489), App.IndexFormatter.ToText(i)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value), App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43489), App.IndexFormatter.ToText(i)), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Ignores both arguments and does nothing.
    ''' </summary>
    Private Sub NoOpAiHandler(sender As Object, e As EventArgs)
    End Sub

End Class
