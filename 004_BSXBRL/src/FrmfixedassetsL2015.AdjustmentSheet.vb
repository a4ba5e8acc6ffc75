' Drives the adjustment side of a fixed-asset report form that hosts three spreadsheet controls,
' ExcelObj, Excel_AI and AxSpreadsheet1. It switches each sheet's protection flag as the active
' cell or the pressed key changes, and it copies rows between Excel_AI and ExcelObj. Each
' report-rebuild path ends the same way: ApplyStateFormatting, then FillExcelData only while
' AdjustmentCheckBox is checked, after whatever fill steps that path runs. The handlers share
' AdjustmentCheckBox's state, AiGroupBox's visibility and z-order, _isLoading and _assetDataSet.
' Each caught failure is logged with ErrorLogger.LogException and followed by ErrorHandler.Recover
' rather than rethrown.
Partial Public Class FrmfixedassetsL2015
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hosts the split layout; OnFormLoad2 sets its splitter distance from the container's current
    ''' height minus a stored offset.
    ''' </summary>
    Public WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer

    ''' <summary>
    ''' Converts a cell's text into a Double using one of two mirrored blocks, each with its own
    ''' constant set but the same shape. The EditMode codes choose between direct parsing and a
    ''' scale-then-divide path. In both, text containing the stored marker is split at the marker,
    ''' and the leading slice may be raised or lowered by a stored step depending on two thresholds.
    ''' Every path assigns result, so the Double's default zero is never returned by falling
    ''' through.
    ''' </summary>
    Private Function ParseAssetValue(ByVal value As String) As Double
        Dim result As Double
        ' A result of 0 means AppSettings.Original matches the stored string and this first block
        ' runs; otherwise the mirrored Else block runs with its own separate constants.
        If App.StringComparer.CompareString(App.AppSettings.Original, App.ManifestDataHolder.GetString2(42025), App.ManifestKeyHolder.GetInt(58896) <> 0) = 0 Then
            ' For the two stored EditMode codes the text is parsed as it stands; any other mode
            ' first scales the number and later divides the result back. VB Or here evaluates both
            ' comparisons.
            If EditMode = App.ManifestKeyHolder.GetInt(58900) Or EditMode = App.ManifestKeyHolder.GetInt(58904) Then
                ' IndexOf on the marker is only called inside this check, so the slices below
                ' never receive a not-found index.
                If App.StringMatcher.Contains(value, App.ManifestDataHolder.GetString2(3022)) Then
                    ' The whole text's numeric value against the first threshold decides between
                    ' the adding branch and the subtracting branch.
                    If App.NumberConverter.Format(value) >= App.ManifestKeyHolder.GetConstant(58908) Then
                        ' The part of the text starting at the marker's index is parsed and
                        ' compared with a second threshold to decide whether the leading slice is
                        ' adjusted. Example: for text containing the marker, with a whole value at
                        ' or above the first threshold and this tail at or above the second, the
                        ' result is the parsed leading slice plus the stored step.
                        If App.NumberConverter.Format(App.StringSlicer.Substring(value, App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(58916) Then
                            result = App.NumberConverter.Format(App.SubstringExtractor.Slice(value, App.ManifestKeyHolder.GetInt(58924), App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(58928)
                        Else
                            ' Below the second threshold the leading slice is used unchanged.
                            result = App.NumberConverter.Format(App.SubstringExtractor.Slice(value, App.ManifestKeyHolder.GetInt(58936), App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022))))
                        End If
                    Else
                        ' Values under the first threshold mirror the case above: a large enough
                        ' tail lowers the leading slice by a stored step instead of raising it.
                        If App.NumberConverter.Format(App.StringSlicer.Substring(value, App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(58940) Then
                            result = App.NumberConverter.Format(App.SubstringExtractor.Slice(value, App.ManifestKeyHolder.GetInt(58948), App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(58952)
                        Else
                            result = App.NumberConverter.Format(App.SubstringExtractor.Slice(value, App.ManifestKeyHolder.GetInt(58960), App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022))))
                        End If
                    End If
                Else
                    ' Without the marker the whole text is parsed directly.
                    result = App.NumberConverter.Format(value)
                End If
            Else
                ' value is rebuilt as text from the scaled number, so the marker test and slicing
                ' below act on the scaled form. Every result in this branch is then divided by a
                ' stored divisor.
                value = App.DoubleFormatter.ToText(App.NumberConverter.Format(value) * App.ManifestKeyHolder.GetConstant(58964))
                If App.StringMatcher.Contains(value, App.ManifestDataHolder.GetString2(3022)) Then
                    If App.NumberConverter.Format(value) >= App.ManifestKeyHolder.GetConstant(58972) Then
                        If App.NumberConverter.Format(App.StringSlicer.Substring(value, App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(58980) Then
                            ' The division comes after the step is added, so the step is applied
                            ' in scaled units.
                            result = (App.NumberConverter.Format(App.SubstringExtractor.Slice(value, App.ManifestKeyHolder.GetInt(58988), App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(58992)) / App.ManifestKeyHolder.GetConstant(59000)
                        Else
                            result = App.NumberConverter.Format(App.SubstringExtractor.Slice(value, App.ManifestKeyHolder.GetInt(59008), App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(59012)
                        End If
                    Else
                        If App.NumberConverter.Format(App.StringSlicer.Substring(value, App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(59020) Then
                            result = (App.NumberConverter.Format(App.SubstringExtractor.Slice(value, App.ManifestKeyHolder.GetInt(59028), App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(59032)) / App.ManifestKeyHolder.GetConstant(59040)
                        Else
                            result = App.NumberConverter.Format(App.SubstringExtractor.Slice(value, App.ManifestKeyHolder.GetInt(59048), App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(59052)
                        End If
                    End If
                Else
                    ' Scaled text without the marker is only divided back.
                    result = App.NumberConverter.Format(value) / App.ManifestKeyHolder.GetConstant(59060)
                End If
            End If
        Else
            ' Mirror of the block above with its own constants; changing the thresholds or steps
            ' there has no effect on this path.
            If EditMode = App.ManifestKeyHolder.GetInt(59068) Or EditMode = App.ManifestKeyHolder.GetInt(59072) Then
                If App.StringMatcher.Contains(value, App.ManifestDataHolder.GetString2(3022)) Then
                    If App.NumberConverter.Format(value) >= App.ManifestKeyHolder.GetConstant(59076) Then
                        If App.NumberConverter.Format(App.StringSlicer.Substring(value, App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(59084) Then
                            result = App.NumberConverter.Format(App.SubstringExtractor.Slice(value, App.ManifestKeyHolder.GetInt(59092), App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(59096)
                        Else
                            result = App.NumberConverter.Format(App.SubstringExtractor.Slice(value, App.ManifestKeyHolder.GetInt(59104), App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022))))
                        End If
                    Else
                        If App.NumberConverter.Format(App.StringSlicer.Substring(value, App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(59108) Then
                            result = App.NumberConverter.Format(App.SubstringExtractor.Slice(value, App.ManifestKeyHolder.GetInt(59116), App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(59120)
                        Else
                            result = App.NumberConverter.Format(App.SubstringExtractor.Slice(value, App.ManifestKeyHolder.GetInt(59128), App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022))))
                        End If
                    End If
                Else
                    result = App.NumberConverter.Format(value)
                End If
            Else
                value = App.DoubleFormatter.ToText(App.NumberConverter.Format(value) * App.ManifestKeyHolder.GetConstant(59132))
                If App.StringMatcher.Contains(value, App.ManifestDataHolder.GetString2(3022)) Then
                    If App.NumberConverter.Format(value) >= App.ManifestKeyHolder.GetConstant(59140) Then
                        If App.NumberConverter.Format(App.StringSlicer.Substring(value, App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(59148) Then
                            result = (App.NumberConverter.Format(App.SubstringExtractor.Slice(value, App.ManifestKeyHolder.GetInt(59156), App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022)))) + App.ManifestKeyHolder.GetConstant(59160)) / App.ManifestKeyHolder.GetConstant(59168)
                        Else
                            result = App.NumberConverter.Format(App.SubstringExtractor.Slice(value, App.ManifestKeyHolder.GetInt(59176), App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(59180)
                        End If
                    Else
                        If App.NumberConverter.Format(App.StringSlicer.Substring(value, App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022)))) >= App.ManifestKeyHolder.GetConstant(59188) Then
                            result = (App.NumberConverter.Format(App.SubstringExtractor.Slice(value, App.ManifestKeyHolder.GetInt(59196), App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022)))) - App.ManifestKeyHolder.GetConstant(59200)) / App.ManifestKeyHolder.GetConstant(59208)
                        Else
                            result = App.NumberConverter.Format(App.SubstringExtractor.Slice(value, App.ManifestKeyHolder.GetInt(59216), App.CharIndexFinder.IndexOf(value, App.ManifestDataHolder.GetString2(3022)))) / App.ManifestKeyHolder.GetConstant(59220)
                        End If
                    End If
                Else
                    result = App.NumberConverter.Format(value) / App.ManifestKeyHolder.GetConstant(59228)
                End If
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' The Reset button runs FormatReportSheets and then FillAssetSheets with a stored argument.
    ''' </summary>
    Private Sub OnRefreshClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Reset.Click
        FormatReportSheets()
        FillAssetSheets(App.ManifestKeyHolder.GetInt(59236))
    End Sub

    ''' <summary>
    ''' On every selection change in AxSpreadsheet1, the active cell's column is compared against
    ''' four stored columns. A match sets the sheet's protection flag to one stored value and any
    ''' other column sets it to the other, so the flag follows the cursor. Each comparison reads the
    ''' active cell afresh, and VB Or evaluates all four.
    ''' </summary>
    Private Sub UpdateSheetLock(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxSpreadsheet1.SelectionChange

        If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(59240) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(59244) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(59248) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(59252) Then
            App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.ManifestKeyHolder.GetInt(59256) <> 0)
        Else
            App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.ManifestKeyHolder.GetInt(59260) <> 0)
        End If

    End Sub

    ''' <summary>
    ''' Loads two query results into one new DataSet through RemoteServer, re-initialising the
    ''' connection before each query. Both initialisations use the same settings except the final
    ''' integer argument. Both queries are built from the same stored prefix and FieldLabel with
    ''' different suffixes, and the results go in under different table names. It then prepares a
    ''' folder under the base path, deleting and recreating it when it already exists.
    ''' </summary>
    Private Sub LoadDataSets(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_LoadData.Click
        Dim server As New RemoteClass.RemoteServer
        Try
            server.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetBasePath(), App.ManifestKeyHolder.GetInt(59264))
            ' _assetDataSet is replaced before either query runs, so after a caught failure it
            ' holds whatever was loaded before that failure.
            _assetDataSet = App.DataSetFactory.Create()
            Dim query As String = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(45172), FieldLabel, App.ManifestDataHolder.GetString2(58051))
            server.GetDataSet(App.AppSettings.Connection, query, App.AppSettings.ConnectionStatus, _assetDataSet, App.ManifestDataHolder.GetString2(74323))
            server.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetBasePath(), App.ManifestKeyHolder.GetInt(59268))
            query = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(45172), FieldLabel, App.ManifestDataHolder.GetString2(58285))
            server.GetDataSet(App.AppSettings.Connection, query, App.AppSettings.ConnectionStatus, _assetDataSet, App.ManifestDataHolder.GetString2(58431))
            ' When the folder is absent it is just created; when it exists it is deleted with a
            ' stored flag and created again, provided the delete does not throw.
            If App.PathExistenceChecker.Exists(App.FilterBuilder.BuildFilter(App.AppPaths2.GetBasePath(), App.ManifestDataHolder.GetString2(74328))) = False Then
                Dim createdFolder As System.IO.DirectoryInfo = App.DirectoryLocator.CreateDirectory(App.FilterBuilder.BuildFilter(App.AppPaths2.GetBasePath(), App.ManifestDataHolder.GetString2(74328)))
            Else
                App.DirectoryDeleter.Delete(App.FilterBuilder.BuildFilter(App.AppPaths2.GetBasePath(), App.ManifestDataHolder.GetString2(74328)), App.ManifestKeyHolder.GetInt(59272) <> 0)
                Dim recreatedFolder As System.IO.DirectoryInfo = App.DirectoryLocator.CreateDirectory(App.FilterBuilder.BuildFilter(App.AppPaths2.GetBasePath(), App.ManifestDataHolder.GetString2(74328)))
            End If
        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' The OK button copies adjustment rows from Excel_AI into ExcelObj and then calls HandleStep.
    ''' For each row in the stored range whose cell in the first Excel_AI source column is
    ''' non-empty, that value goes to one ExcelObj column. The same row's value from a second
    ''' Excel_AI column goes to another ExcelObj column. Empty rows are skipped rather than ending
    ''' the loop. Other paths call this method directly with their own sender and e, neither of
    ''' which is read here.
    ''' </summary>
    Private Sub FillExcelData(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Try
            ' ExcelObj's protection flag is changed only while it reads as enabled, before any
            ' writes.
            If App.EnabledFlagReader.IsEnabled(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj))) = True Then
                App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(59276) <> 0)
            End If

            For row As Integer = App.ManifestKeyHolder.GetInt(59280) To App.ManifestKeyHolder.GetInt(59292) Step App.ManifestKeyHolder.GetInt(59288)
                ' A cell counts as empty when its cleaned value, converted to a string, compares
                ' equal to "" (result 0). Only the first source column decides whether a row is
                ' copied.
                If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43682), App.IndexFormatter.ToText(row)), App.ValueUnwrapper.GetObject(Type.Missing)), App.ValueUnwrapper.GetObject(Type.Missing))))), "", App.ManifestKeyHolder.GetInt(59284) <> 0) <> 0 Then
                    App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44554), App.IndexFormatter.ToText(row)), App.ValueUnwrapper.GetObject(Type.Missing)), App.ValueUnwrapper.GetObject(Type.Missing), App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43682), App.IndexFormatter.ToText(row)), App.ValueUnwrapper.GetObject(Type.Missing)), App.ValueUnwrapper.GetObject(Type.Missing))))
                    App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44545), App.IndexFormatter.ToText(row)), App.ValueUnwrapper.GetObject(Type.Missing)), App.ValueUnwrapper.GetObject(Type.Missing), App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43513), App.IndexFormatter.ToText(row)), App.ValueUnwrapper.GetObject(Type.Missing)), App.ValueUnwrapper.GetObject(Type.Missing))))
                End If
            Next
            ' HandleStep runs only if every row was copied without an exception.
            HandleStep(App.ManifestKeyHolder.GetInt(59296))

        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
        End Try
        ' These run after the Try, so the group box ends behind ExcelObj, with its visibility set
        ' from a stored flag, whether or not copying failed.
        App.VisibilitySetter.SetVisible(AiGroupBox, App.ManifestKeyHolder.GetInt(59300) <> 0)
        App.ControlRepaintHelper.SendToBack(AiGroupBox)
        App.ControlRefresher2.BringToFront(ExcelObj)

    End Sub

    ''' <summary>
    ''' Checking the box shows AiGroupBox at a stored position in front of ExcelObj. Unchecking
    ''' looks for a row with data in three Excel_AI columns; at the first such row it asks the user
    ''' through a message box, and the stored answer code clears the adjustment data in both sheets.
    ''' Whatever the answer, the checkbox is then set to a stored state and the scan stops, so the
    ''' prompt appears at most once per change.
    ''' </summary>
    Private Sub OnAiCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AdjustmentCheckBox.CheckedChanged

        Try
            If App.CheckBoxStateReader.GetChecked(AdjustmentCheckBox) = True Then
                App.VisibilitySetter.SetVisible(AiGroupBox, App.ManifestKeyHolder.GetInt(59304) <> 0)
                App.LocationSetter.SetLocation(AiGroupBox, New System.Drawing.Point(App.ManifestKeyHolder.GetInt(59308), App.ManifestKeyHolder.GetInt(59312)))
                App.ControlRepaintHelper.SendToBack(ExcelObj)
                App.ControlRefresher2.BringToFront(AiGroupBox)
            Else
                If App.CheckBoxStateReader.GetChecked(AdjustmentCheckBox) = False Then
                    ' With no qualifying row in the stored range, nothing happens and the box
                    ' stays unchecked.
                    For row As Integer = App.ManifestKeyHolder.GetInt(59316) To App.ManifestKeyHolder.GetInt(59396) Step App.ManifestKeyHolder.GetInt(59392)

                        ' Uses each cell's displayed text (RangeContentReader.GetText) rather than
                        ' its value. A row qualifies when any of the three comparisons differs
                        ' from its stored expected result, and VB Or evaluates all three.
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43513), App.IndexFormatter.ToText(row)), App.ValueUnwrapper.GetObject(Type.Missing)))))), "", App.ManifestKeyHolder.GetInt(59320) <> 0) <> App.ManifestKeyHolder.GetInt(59324) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(3179), App.IndexFormatter.ToText(row)), App.ValueUnwrapper.GetObject(Type.Missing)))))), "", App.ManifestKeyHolder.GetInt(59328) <> 0) <> App.ManifestKeyHolder.GetInt(59332) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeContentReader.GetText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43634), App.IndexFormatter.ToText(row)), App.ValueUnwrapper.GetObject(Type.Missing)))))), "", App.ManifestKeyHolder.GetInt(59336) <> 0) <> App.ManifestKeyHolder.GetInt(59340) Then
                            ' Only the stored answer code clears anything; any other answer falls
                            ' through to resetting the checkbox.
                            Select Case App.MessageBoxPresenter.Show(App.ManifestDataHolder.GetString2(58885), App.ManifestDataHolder.GetString2(58988), App.ManifestKeyHolder.GetInt(59344), App.ManifestKeyHolder.GetInt(59348))
                                Case App.ManifestKeyHolder.GetInt(59352)
                                    ' Both sheets have their flag changed, each only if it
                                    ' currently reads enabled, before any cell is blanked.
                                    If App.EnabledFlagReader.IsEnabled(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(Excel_AI))) = True Then
                                        App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(Excel_AI)), App.ManifestKeyHolder.GetInt(59356) <> 0)
                                    End If
                                    If App.EnabledFlagReader.IsEnabled(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj))) = True Then
                                        App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(59360) <> 0)
                                    End If
                                    ' Blanks four Excel_AI columns over one stored row range: the
                                    ' three tested above plus FillExcelData's first source column.
                                    ' The loop after it blanks the two ExcelObj columns
                                    ' FillExcelData writes into, over another range.
                                    For clearRow As Integer = App.ManifestKeyHolder.GetInt(59364) To App.ManifestKeyHolder.GetInt(59372) Step App.ManifestKeyHolder.GetInt(59368)
                                        App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43513), App.IndexFormatter.ToText(clearRow)), App.ValueUnwrapper.GetObject(Type.Missing)), App.ValueUnwrapper.GetObject(Type.Missing), "")
                                        App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(3179), App.IndexFormatter.ToText(clearRow)), App.ValueUnwrapper.GetObject(Type.Missing)), App.ValueUnwrapper.GetObject(Type.Missing), "")
                                        App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43634), App.IndexFormatter.ToText(clearRow)), App.ValueUnwrapper.GetObject(Type.Missing)), App.ValueUnwrapper.GetObject(Type.Missing), "")
                                        App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43682), App.IndexFormatter.ToText(clearRow)), App.ValueUnwrapper.GetObject(Type.Missing)), App.ValueUnwrapper.GetObject(Type.Missing), "")
                                    Next
                                    For targetRow As Integer = App.ManifestKeyHolder.GetInt(59376) To App.ManifestKeyHolder.GetInt(59384) Step App.ManifestKeyHolder.GetInt(59380)
                                        App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44554), App.IndexFormatter.ToText(targetRow)), App.ValueUnwrapper.GetObject(Type.Missing)), App.ValueUnwrapper.GetObject(Type.Missing), "")
                                        App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44545), App.IndexFormatter.ToText(targetRow)), App.ValueUnwrapper.GetObject(Type.Missing)), App.ValueUnwrapper.GetObject(Type.Missing), "")
                                    Next
                            End Select

                            ' Setting Checked raises CheckedChanged again when the value actually
                            ' changes, re-entering this handler with the new state.
                            App.CheckBoxStateSetter.SetChecked(AdjustmentCheckBox, App.ManifestKeyHolder.GetInt(59388) <> 0)

                            Exit For
                        End If

                    Next

                End If

            End If

        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
        End Try

    End Sub

    ''' <summary>
    ''' Sets AiGroupBox's visibility from a stored flag and puts ExcelObj in front. If the single
    ''' Excel_AI cell at a stored address is empty, the checkbox's CheckState is set to a stored
    ''' value. That raises CheckedChanged, and so OnAiCheckChanged, whenever the checked state
    ''' changes.
    ''' </summary>
    Private Sub ResetAiGroup(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_HideGrp.Click
        App.VisibilitySetter.SetVisible(AiGroupBox, App.ManifestKeyHolder.GetInt(59400) <> 0)
        App.ControlRepaintHelper.SendToBack(AiGroupBox)
        App.ControlRefresher2.BringToFront(ExcelObj)

        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.ManifestDataHolder.GetString2(59013), App.ValueUnwrapper.GetObject(Type.Missing)), App.ValueUnwrapper.GetObject(Type.Missing))))), "", App.ManifestKeyHolder.GetInt(59404) <> 0) = 0 Then
            App.CheckStateSetter.SetCheckState(AdjustmentCheckBox, App.ManifestKeyHolder.GetInt(59408))
        End If
    End Sub

    ''' <summary>
    ''' Does the same work as OnCommandExecuted2 but takes plain EventArgs, so it can be attached to
    ''' a standard event.
    ''' </summary>
    Private Sub OnSheetRefresh(ByVal sender As Object, ByVal e As System.EventArgs)
        FormatDataRows()
    End Sub

    ''' <summary>
    ''' Every command executed in Excel_AI is followed by a full FormatDataRows pass.
    ''' </summary>
    Private Sub OnCommandExecuted2(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_CommandExecuteEvent) Handles Excel_AI.CommandExecute
        FormatDataRows()
    End Sub

    ''' <summary>
    ''' When a stored key code is pressed while the active Excel_AI cell is in one of three stored
    ''' columns, sets the sheet's protection flag to a stored value. And does not short-circuit, so
    ''' the three column lookups run for every key.
    ''' </summary>
    Private Sub OnSheetKeyDown(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_KeyDownEvent) Handles Excel_AI.KeyDown
        If e.keyCode = App.ManifestKeyHolder.GetInt(59412) And (App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(Excel_AI)) = App.ManifestKeyHolder.GetInt(59416) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(Excel_AI)) = App.ManifestKeyHolder.GetInt(59420) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(Excel_AI)) = App.ManifestKeyHolder.GetInt(59424)) Then
            App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(Excel_AI)), App.ManifestKeyHolder.GetInt(59428) <> 0)
        End If
    End Sub

    ''' <summary>
    ''' Copies two columns from ExcelObj into the same columns of Excel_AI, row by row, only while
    ''' AiGroupBox is visible. Unlike FillExcelData, it stops at the first row whose first column is
    ''' empty, so only the unbroken block from the first row is copied.
    ''' </summary>
    Private Sub CopyFormulas(ByVal sender As Object, ByVal e As System.EventArgs)
        If App.ControlStateChecker.GetVisible(AiGroupBox) Then
            For row As Integer = App.ManifestKeyHolder.GetInt(59432) To App.ManifestKeyHolder.GetInt(59444) Step App.ManifestKeyHolder.GetInt(59440)
                If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(row)), App.ValueUnwrapper.GetObject(Type.Missing)), App.ValueUnwrapper.GetObject(Type.Missing))))), "", App.ManifestKeyHolder.GetInt(59436) <> 0) <> 0 Then
                    App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(row)), App.ValueUnwrapper.GetObject(Type.Missing)), App.ValueUnwrapper.GetObject(Type.Missing), App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(row)), App.ValueUnwrapper.GetObject(Type.Missing)), App.ValueUnwrapper.GetObject(Type.Missing))))
                    App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(Excel_AI), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43489), App.IndexFormatter.ToText(row)), App.ValueUnwrapper.GetObject(Type.Missing)), App.ValueUnwrapper.GetObject(Type.Missing), App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43489), App.IndexFormatter.ToText(row)), App.ValueUnwrapper.GetObject(Type.Missing)), App.ValueUnwrapper.GetObject(Type.Missing))))
                Else
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Runs on WebCombo1 selection change. When _isLoading is False, the change only sets
    ''' _isLoading from a stored flag and rebuilds nothing. When it is True, it reconnects, blanks a
    ''' stored range of ExcelObj and all of Excel_AI's used range, and resets the checkbox. It then
    ''' rebuilds the report and re-copies adjustments if the box is checked. ConnectAndLoadAssets
    ''' runs outside the Try, so its exceptions reach the caller.
    ''' </summary>
    Private Sub ReloadWorkbook(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebCombo1.SelectedIndexChanged
        If _isLoading = True Then
            ConnectAndLoadAssets()
            Try
                App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.ManifestDataHolder.GetString2(43747), App.ManifestDataHolder.GetString2(59018)), App.ValueUnwrapper.GetObject(Type.Missing), "")
                App.RangeWriter.SetCellValue(App.UsedRangeProvider.GetUsedRange(App.SheetAccessor.GetWorksheet(Excel_AI)), App.ValueUnwrapper.GetObject(Type.Missing), "")
                ' Setting the checkbox can raise CheckedChanged, running OnAiCheckChanged in the
                ' middle of this rebuild.
                App.CheckBoxStateSetter.SetChecked(AdjustmentCheckBox, App.ManifestKeyHolder.GetInt(59448) <> 0)
                GenerateReport()
                FillExcelSheet()
                FillAssetSheets(App.ManifestKeyHolder.GetInt(59452))
                HandleStep(App.ManifestKeyHolder.GetInt(59456))
                ApplyStateFormatting()
                ' The checkbox is read again after the rebuild steps rather than reusing the value
                ' set above.
                If App.CheckBoxStateReader.GetChecked(AdjustmentCheckBox) = True Then
                    FillExcelData(App.ValueUnwrapper.GetObject(sender), e)
                End If
            Catch ex As Exception
                App.ErrorLogger.LogException(ex)
                App.ErrorHandler.Recover()
            End Try
        Else
            _isLoading = App.ManifestKeyHolder.GetInt(59460) <> 0
        End If
    End Sub

    ''' <summary>
    ''' Writes cmb_type's current text into one ExcelObj column for each row whose key column is
    ''' non-empty, stopping at the first empty row, the same loop shape as CopyFormulas.
    ''' </summary>
    Private Sub WriteTypeColumn(ByVal sender As Object, ByVal e As System.EventArgs)
        For row As Integer = App.ManifestKeyHolder.GetInt(59464) To App.ManifestKeyHolder.GetInt(59476) Step App.ManifestKeyHolder.GetInt(59472)
            If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexFormatter.ToText(row)), App.ValueUnwrapper.GetObject(Type.Missing)), App.ValueUnwrapper.GetObject(Type.Missing))))), "", App.ManifestKeyHolder.GetInt(59468) <> 0) <> 0 Then
                App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44557), App.IndexFormatter.ToText(row)), App.ValueUnwrapper.GetObject(Type.Missing)), App.ValueUnwrapper.GetObject(Type.Missing), App.StringConverter2.AsString(App.ComboSelection.GetText(cmb_type)))
            Else
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns early for one stored key, and for another stored key while ExcelObj's active cell is
    ''' in a stored column. Otherwise, for each of Excel_AI, ExcelObj and AxSpreadsheet1 that has
    ''' focus, it sets that sheet's protection flag by active column and row. Finally, Ctrl plus a
    ''' stored key opens the footnote dialog for the active ExcelObj cell. The two Try blocks are
    ''' separate, so a failure in the protection part still lets the shortcut run.
    ''' </summary>
    Private Sub OnExcelKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Try
            Select Case App.KeyCodeReader.GetKeyCode(e)
                Case App.ManifestKeyHolder.GetInt(59480)

                    Exit Sub
            End Select

            If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(59484) And App.KeyCodeReader.GetKeyCode(e) = App.ManifestKeyHolder.GetInt(59488) Then
                Exit Sub
            End If

            If App.ControlFocusChecker.IsFocused(Excel_AI) Then
                ' In a listed column or on the stored row, the flag is set only when it reads as
                ' disabled; then the code sleeps for a stored interval and a stored message goes
                ' to EventLog. Anywhere else the flag is set to the other stored value.
                If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(Excel_AI)) = App.ManifestKeyHolder.GetInt(59492) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(Excel_AI)) = App.ManifestKeyHolder.GetInt(59496) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(Excel_AI)) = App.ManifestKeyHolder.GetInt(59500) Or App.RangeRowInfoReader.Read(App.ActiveRangeGetter.GetActiveCell(Excel_AI)) = App.ManifestKeyHolder.GetInt(59504) Then
                    If App.EnabledFlagReader.IsEnabled(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(Excel_AI))) = False Then
                        App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(Excel_AI)), App.ManifestKeyHolder.GetInt(59508) <> 0)
                    End If

                    App.ThreadSleepHelper.Sleep(App.ManifestKeyHolder.GetInt(59512))
                    App.EventLog.Write(App.ManifestDataHolder.GetString2(58770))
                Else
                    App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(Excel_AI)), App.ManifestKeyHolder.GetInt(59516) <> 0)
                End If
            End If

            If App.ControlFocusChecker.IsFocused(ExcelObj) Then
                ' Same pattern for ExcelObj, with six columns plus the stored row.
                If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(59520) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(59524) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(59528) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(59532) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(59536) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(59540) Or App.RangeRowInfoReader.Read(App.ActiveRangeGetter.GetActiveCell(ExcelObj)) = App.ManifestKeyHolder.GetInt(59544) Then
                    If App.EnabledFlagReader.IsEnabled(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj))) = False Then
                        App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(59548) <> 0)
                    End If

                    App.ThreadSleepHelper.Sleep(App.ManifestKeyHolder.GetInt(59552))
                    App.EventLog.Write(App.ManifestDataHolder.GetString2(58770))

                Else
                    App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(59556) <> 0)
                End If
            End If

            If App.ControlFocusChecker.IsFocused(AxSpreadsheet1) Then
                ' Same pattern for AxSpreadsheet1, with four columns and no row test; its column
                ' values come from different stored keys than those UpdateSheetLock compares.
                If App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(59560) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(59564) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(59568) Or App.RangeColumnInfoReader.Resolve(App.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = App.ManifestKeyHolder.GetInt(59572) Then
                    If App.EnabledFlagReader.IsEnabled(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(AxSpreadsheet1))) = False Then
                        App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.ManifestKeyHolder.GetInt(59576) <> 0)
                    End If
                    App.ThreadSleepHelper.Sleep(App.ManifestKeyHolder.GetInt(59580))
                    App.EventLog.Write(App.ManifestDataHolder.GetString2(58770))
                Else
                    App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.ManifestKeyHolder.GetInt(59584) <> 0)
                End If

            End If
        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
        End Try

        Try

            ' And evaluates both sides; the shortcut needs Ctrl held together with the stored key.
            If App.ControlKeyChecker.IsControlDown(e) And App.KeyCodeReader.GetKeyCode(e) = App.ManifestKeyHolder.GetInt(59588) Then
                Try

                    Dim valueType As Integer = App.ManifestKeyHolder.GetInt(59592)
                    ' valueType comes from AppSettings.Original when WebCombo1 shows the stored
                    ' text, and from AppSettings.Current otherwise, each parsed and rounded. CInt
                    ' throws OverflowException for a result outside Integer range, which the inner
                    ' Catch reports in a message box.
                    If App.StringComparer.CompareString(App.ComboSelection.GetText(WebCombo1), App.ManifestDataHolder.GetString2(25800), App.ManifestKeyHolder.GetInt(59596) <> 0) = 0 Then
                        valueType = CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.AppSettings.Original)))
                    Else
                        valueType = CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.AppSettings.Current)))
                    End If
                    ' Any earlier footnote form held in FormRegistry is disposed before a new one
                    ' replaces it, so only one instance stays registered.
                    If App.FormRegistry.AddTrailFootNoteForm IsNot Nothing Then
                        App.FormRegistry.AddTrailFootNoteForm.Dispose()
                    End If
                    App.FormRegistry.AddTrailFootNoteForm = New frm_AddTrailFootNote
                    ' The same noteText drives both the value passed into the dialog and the
                    ' re-read after it.
                    Dim noteText As String = ReadNoteText(App.ActiveRangeGetter.GetActiveCell(ExcelObj))
                    Dim cellValue As String = GetAssetValue(noteText)

                    App.FormRegistry.AddTrailFootNoteForm.SendOption(noteText, valueType, App.ManifestDataHolder.GetString2(13180), cellValue, App.ManifestKeyHolder.GetInt(59600))
                    ' The dialog result is not inspected; the table is reloaded and the cell
                    ' restyled whichever button closed it.
                    Dim result As DialogResult = App.DialogRunner.ShowDialog(App.FormRegistry.AddTrailFootNoteForm)
                    LoadFixedAssetTable()

                    cellValue = GetAssetValue(noteText)
                    ' After the reload, an empty asset value styles the cell through
                    ' ApplyUnderline and a non-empty one through ApplyDefaultFontColor, so the
                    ' cell's look follows whether a value exists once the dialog closes.
                    If App.StringComparer.CompareString(App.StringConverter2.AsString(cellValue), "", App.ManifestKeyHolder.GetInt(59604) <> 0) = 0 Then
                        ApplyUnderline(App.ActiveRangeGetter.GetActiveCell(ExcelObj))
                    Else
                        ApplyDefaultFontColor(App.ActiveRangeGetter.GetActiveCell(ExcelObj))
                    End If

                Catch ex As Exception
                    ' Unlike the outer Catch, this one also shows the formatted exception to the
                    ' user.
                    App.ErrorLogger.LogException(ex)
                    Dim answer As DialogResult = App.MessageDisplayer.Show(App.ExceptionFormatter.FormatMessage(ex))
                    App.ErrorHandler.Recover()
                End Try
            End If
        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
        End Try

    End Sub

    ''' <summary>
    ''' Sets the range's font underline to a stored style and its colour to LinkColorProvider's
    ''' colour. Errors are logged and swallowed, so a failure in the colour step leaves the
    ''' underline already changed.
    ''' </summary>
    Private Sub ApplyDefaultFontColor(ByVal rangeTrailValue As OWC11.Range)
        Try
            App.UnderlineSetter.SetUnderline(App.FontAccessor.GetFont(rangeTrailValue), App.ManifestKeyHolder.GetInt(59608))
            App.FontApplier.SetColor(App.FontAccessor.GetFont(rangeTrailValue), App.LinkColorProvider.GetColor())
        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Counterpart of ApplyDefaultFontColor, with its own stored underline style and
    ''' ForeColorProvider's colour.
    ''' </summary>
    Private Sub ApplyUnderline(ByVal rangeTrailValue As OWC11.Range)
        Try
            App.UnderlineSetter.SetUnderline(App.FontAccessor.GetFont(rangeTrailValue), App.ManifestKeyHolder.GetInt(59612))
            App.FontApplier.SetColor(App.FontAccessor.GetFont(rangeTrailValue), App.ForeColorProvider.GetColor())
        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
        End Try
    End Sub

    Private Function ReadNoteText(ByVal rangeTrailValue As OWC11.Range) As String
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps an integer to one of five stored labels by its offset from a stored base. Example: an
    ''' itType equal to the base plus 2 gives offset 2 and returns string entry 67451. Offsets below
    ''' 0 or above 4 match no Case, so callers receive Nothing.
    ''' </summary>
    Private Function MapIndexToText(ByVal itType As Integer) As String
        Select Case itType - App.ManifestKeyHolder.GetInt(59616)
            Case 0
                Return App.ManifestDataHolder.GetString2(67194)
            Case 1
                Return App.ManifestDataHolder.GetString2(67277)
            Case 2
                Return App.ManifestDataHolder.GetString2(67451)
            Case 3
                Return App.ManifestDataHolder.GetString2(67564)
            Case 4
                Return App.ManifestDataHolder.GetString2(67726)
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Assigns _chartData to CategoryDataSet before the fill steps run. Unlike ReloadWorkbook, it
    ''' neither calls GenerateReport nor blanks the sheets first.
    ''' </summary>
    Private Sub OnFormReload(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            CategoryDataSet = _chartData

            FillExcelSheet()
            FillAssetSheets(App.ManifestKeyHolder.GetInt(59620))

            HandleStep(App.ManifestKeyHolder.GetInt(59624))
            ApplyStateFormatting()
            If App.CheckBoxStateReader.GetChecked(AdjustmentCheckBox) = True Then
                FillExcelData(App.ValueUnwrapper.GetObject(sender), e)
            End If
        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' InitializeReport is never called directly on the worker. When InvokeRequired is true it goes
    ''' to AsyncInvoker.BeginInvoke, otherwise to SyncInvoker.Invoke. In the BeginInvoke branch
    ''' DoWork does not wait for InitializeReport, so the worker can report completion before
    ''' InitializeReport has finished.
    ''' </summary>
    Private Sub StartBackgroundWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bkw_FillData.DoWork
        If App.InvokeChecker.InvokeRequired(Me) Then
            App.AsyncInvoker.BeginInvoke(Me, New ExecuteCallback(AddressOf InitializeReport))
        Else
            App.SyncInvoker.Invoke(Me, New ExecuteCallback(AddressOf InitializeReport))
        End If
    End Sub

    ''' <summary>
    ''' After the worker completes, applies state formatting and re-copies adjustments if the box is
    ''' checked. The RunWorkerCompletedEventArgs is passed on as e, which FillExcelData does not
    ''' read.
    ''' </summary>
    Private Sub OnWorkCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bkw_FillData.RunWorkerCompleted
        ApplyStateFormatting()
        If App.CheckBoxStateReader.GetChecked(AdjustmentCheckBox) = True Then
            FillExcelData(App.ValueUnwrapper.GetObject(sender), e)
        End If
    End Sub

    ''' <summary>
    ''' The Timer1 tick first sets the timer's enabled state from a stored flag, then runs
    ''' InitializeReport and sets ExcelObj's visibility. ApplyStateFormatting runs between two
    ''' SessionState.ToStr calls that use the same string and different stored numbers, followed by
    ''' the optional adjustment copy. FillExcelData gets Nothing for both arguments, which it never
    ''' reads.
    ''' </summary>
    Private Sub OnFormLoad2(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        App.TimerEnabler.SetEnabled(Timer1, App.ManifestKeyHolder.GetInt(59628) <> 0)
        InitializeReport()
        App.VisibilitySetter.SetVisible(ExcelObj, App.ManifestKeyHolder.GetInt(59632) <> 0)
        App.SessionState.ToStr(App.ManifestDataHolder.GetString2(43812), App.ManifestKeyHolder.GetInt(59636), App.ManifestKeyHolder.GetInt(59640))
        ApplyStateFormatting()

        App.SessionState.ToStr(App.ManifestDataHolder.GetString2(43812), App.ManifestKeyHolder.GetInt(59644), App.ManifestKeyHolder.GetInt(59648))
        If App.CheckBoxStateReader.GetChecked(AdjustmentCheckBox) = True Then
            FillExcelData(Nothing, Nothing)
        End If

        Try
            ' Kept in its own Try so that a failure to set the splitter distance (height minus a
            ' stored offset) is logged without skipping SheetProtectionSetter and
            ' SessionState.Finish.
            App.SplitterDistanceSetter.SetDistance(SplitContainer1, App.ControlHeight.GetHeight(SplitContainer1) - App.ManifestKeyHolder.GetInt(59652))
        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
        End Try

        App.SheetProtectionSetter.SetEnabled(ExcelObj, App.ManifestKeyHolder.GetInt(59656) <> 0)
        App.SessionState.Finish()
    End Sub

    ''' <summary>
    ''' Parameterless delegate through which StartBackgroundWork hands InitializeReport to the
    ''' invoke helpers.
    ''' </summary>
    Private Delegate Sub ExecuteCallback()

End Class
