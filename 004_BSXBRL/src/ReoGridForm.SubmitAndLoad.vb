' Drives a docked ReoGrid form: it prepares the form on load, writes the current record back
' through a remote server, checks numbers in a range of grid cells, turns column numbers into
' letter labels, and moves the grid selection to a target cell. Submit and save pick a year index
' from the year combo box, run an existence statement, then run an insert or update statement, and
' always finish by reloading reference data, refreshing the view and recolouring menus. On load,
' frm_reo_Load builds the lookup tables and sets buttons by _reportCode, then calls LocateNode,
' which may call SelectMatchingCell. Both of those share the _isFiltered flag, and
' SelectMatchingCell calls itself to climb parent nodes.
Imports unvell.ReoGrid

Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Sends the current record to the remote server. It works out a year index, then branches on
    ''' _viewMode: one mode keys its statements on _reportCode, the other on ReferenceCode and the
    ''' grid's current selection. Whatever path is taken, including the one that only shows a
    ''' message, the form's data is reloaded afterwards.
    ''' </summary>
    Private Sub SubmitCurrentRecord()
        ' Default year index, used only until one of the branches below overwrites it.
        Dim yearIndex As Integer = AppHelpers.EnumLookup.GetInt(416412)
        ' A CompareString result of zero means the year combo's text equals the stored string, and
        ' that choice maps to AppSettings.Original.
        If AppHelpers.StringComparer.CompareString(AppHelpers.ComboSelection.GetText(cmb_Year), AppHelpers.ManifestDataHolder.GetString2(25800), AppHelpers.EnumLookup.GetInt(416416) <> 0) = 0 Then
            yearIndex = CInt(AppHelpers.IntegerConverter.Round(AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.Original)))
        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.ComboSelection.GetText(cmb_Year), AppHelpers.ManifestDataHolder.GetString2(25846), AppHelpers.EnumLookup.GetInt(416420) <> 0) = 0 Then
            yearIndex = CInt(AppHelpers.IntegerConverter.Round(AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.Current)))
        Else
            ' Any other combo text, including an empty one, falls through to ElapsedSeconds.
            ' Unlike SaveRecordChanges, this method always assigns a value from AppSettings.
            yearIndex = CInt(AppHelpers.IntegerConverter.Round(AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.ElapsedSeconds)))
        End If

        ' _viewMode chooses between report-code statements and reference-code statements built
        ' from the selection.
        If _viewMode = AppHelpers.EnumLookup.GetInt(416424) Then
            ' Runs a check statement built from _reportCode. The second statement runs when its
            ' count is above the looked-up threshold, or when ConnectionStatus, read after the
            ' call, compares to the empty string as the looked-up value requires. VB's Or
            ' evaluates both sides, so the status test always runs, and it runs after the call.
            If AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(512553), AppHelpers.SessionState.ToStr(_reportCode), AppHelpers.ManifestDataHolder.GetString2(12688)), AppHelpers.AppSettings.ConnectionStatus, Nothing)) > AppHelpers.EnumLookup.GetInt(416428) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(416432) <> 0) = AppHelpers.EnumLookup.GetInt(416436) Then
                ' The second statement uses _reportCode with one stored substring removed, plus
                ' the year index worked out above.
                Dim ret As Integer = AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(512632), AppHelpers.SessionState.ToStr(AppHelpers.StringReplacer.Replace(_reportCode, AppHelpers.ManifestDataHolder.GetString2(75870), "")), AppHelpers.ManifestDataHolder.GetString2(512729), AppHelpers.IndexFormatter.ToText(yearIndex)), AppHelpers.AppSettings.ConnectionStatus, Nothing))
            Else
                ' The check failed, so the server's status text is shown in a message box and
                ' nothing is written.
                Dim x As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(416440), MsgBoxStyle), Nothing)
            End If
        ElseIf AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, If(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(512756), ReferenceCode), ""), AppHelpers.AppSettings.ConnectionStatus, Nothing)) > AppHelpers.EnumLookup.GetInt(416444) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(416448) <> 0) = AppHelpers.EnumLookup.GetInt(416452) Then
            ' Builds a text from the worksheet's selection, from its start position to its end
            ' position. Changing the grid selection before calling this method therefore changes
            ' what is written.
            Dim selectionText As String = BuildSelectionText(AppHelpers.PositionRangeResolver.CreateRange(AppHelpers.SheetRangesReader.GetStartPosition(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.SheetSelectionRangeReader.GetEndPosition(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1))))
            ' Writes the selection text together with the year index.
            Dim ret As Integer = AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(140433), AppHelpers.SessionState.ToStr(selectionText), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.IndexFormatter.ToText(yearIndex)), AppHelpers.AppSettings.ConnectionStatus, Nothing))
        Else
            Dim x As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(416456), MsgBoxStyle), Nothing)
        End If
        ' These three calls run after every branch, so the grid is reloaded even when only an
        ' error message was shown. Keep them after the statements so the reload sees the server's
        ' new state.
        LoadReferenceData()
        RefreshView()
        UpdateMenuColors()
    End Sub

    ''' <summary>
    ''' Does the same job as SubmitCurrentRecord, with three differences: the year index has a third
    ''' explicit choice and no catch-all; in report mode the check statement depends on whether the
    ''' year combo has a selection; and in the other mode the check includes the year index.
    ''' </summary>
    Private Sub SaveRecordChanges()
        ' If the combo text matches none of the three stored strings, this default is kept and
        ' sent as the year.
        Dim yearIndex As Integer = AppHelpers.EnumLookup.GetInt(416460)
        If AppHelpers.StringComparer.CompareString(AppHelpers.ComboSelection.GetText(cmb_Year), AppHelpers.ManifestDataHolder.GetString2(25800), AppHelpers.EnumLookup.GetInt(416464) <> 0) = 0 Then
            yearIndex = CInt(AppHelpers.IntegerConverter.Round(AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.Original)))
        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.ComboSelection.GetText(cmb_Year), AppHelpers.ManifestDataHolder.GetString2(25846), AppHelpers.EnumLookup.GetInt(416468) <> 0) = 0 Then
            yearIndex = CInt(AppHelpers.IntegerConverter.Round(AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.Current)))
        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.ComboSelection.GetText(cmb_Year), AppHelpers.ManifestDataHolder.GetString2(355878), AppHelpers.EnumLookup.GetInt(416472) <> 0) = 0 Then
            yearIndex = CInt(AppHelpers.IntegerConverter.Round(AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.ElapsedSeconds)))
        End If

        If _viewMode = AppHelpers.EnumLookup.GetInt(416476) Then
            Dim found As Integer
            ' When the year combo has a selection, the check is narrowed by the year index.
            ' Otherwise the year-free form, the same one SubmitCurrentRecord uses, is sent.
            If AppHelpers.ControlStateChecker.HasSelection(cmb_Year) Then
                found = AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(512553), AppHelpers.SessionState.ToStr(_reportCode), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.IndexFormatter.ToText(yearIndex)), AppHelpers.AppSettings.ConnectionStatus, Nothing))
            Else
                found = AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(512553), AppHelpers.SessionState.ToStr(_reportCode), AppHelpers.ManifestDataHolder.GetString2(12688)), AppHelpers.AppSettings.ConnectionStatus, Nothing))
            End If
            ' Same rule as in SubmitCurrentRecord: a count above the threshold, or a status
            ' matching the empty-string test, allows the write.
            If found > AppHelpers.EnumLookup.GetInt(416480) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(416484) <> 0) = AppHelpers.EnumLookup.GetInt(416488) Then
                Dim ret As Integer = AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(512632), AppHelpers.SessionState.ToStr(AppHelpers.StringReplacer.Replace(_reportCode, AppHelpers.ManifestDataHolder.GetString2(75870), "")), AppHelpers.ManifestDataHolder.GetString2(512729), AppHelpers.IndexFormatter.ToText(yearIndex)), AppHelpers.AppSettings.ConnectionStatus, Nothing))
            Else
                Dim x As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(416492), MsgBoxStyle), Nothing)
            End If
        ElseIf AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(512756), ReferenceCode, AppHelpers.ManifestDataHolder.GetString2(512809), AppHelpers.IndexFormatter.ToText(yearIndex)), AppHelpers.AppSettings.ConnectionStatus, Nothing)) > AppHelpers.EnumLookup.GetInt(416496) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(416500) <> 0) = AppHelpers.EnumLookup.GetInt(416504) Then
            ' Only reached when the year-qualified reference check passes. The selection text is
            ' rebuilt from the current worksheet selection.
            Dim selectionText As String = BuildSelectionText(AppHelpers.PositionRangeResolver.CreateRange(AppHelpers.SheetRangesReader.GetStartPosition(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.SheetSelectionRangeReader.GetEndPosition(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1))))
            Dim ret As Integer = AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(140433), AppHelpers.SessionState.ToStr(selectionText), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.IndexFormatter.ToText(yearIndex)), AppHelpers.AppSettings.ConnectionStatus, Nothing))
        Else
            Dim x As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(416508), MsgBoxStyle), Nothing)
        End If
        ' The same refresh sequence as in SubmitCurrentRecord, run on every path.
        LoadReferenceData()
        RefreshView()
        UpdateMenuColors()
    End Sub

    ''' <summary>
    ''' Load handler. It resets cached state, picks the initial year, builds every table group, sets
    ''' which buttons show and where they sit for the current _reportCode, moves to a target node
    ''' and starts the background prompt worker. Any exception in these steps stops the rest and is
    ''' shown in a message box.
    ''' </summary>
    Public Sub frm_reo_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Clears the cached items and selected keys so that data from an earlier load of this
            ' form does not carry over.
            AppHelpers.ListClearer.Clear(_cachedItems)
            AppHelpers.ListClearer.Clear(SelectedKeys)
            ' A new list is created on every load, so the five entries added below are never
            ' duplicated.
            _filterItems = AppHelpers.ListFactory.CreateStyle()
            ' These five report codes form the list checked against _reportCode further down to
            ' decide whether btn_FillDetails is shown.
            Dim index1 As Integer = AppHelpers.ListIndexer.Add(_filterItems, AppHelpers.ManifestDataHolder.GetString2(126669))
            Dim index2 As Integer = AppHelpers.ListIndexer.Add(_filterItems, AppHelpers.ManifestDataHolder.GetString2(126992))
            Dim index3 As Integer = AppHelpers.ListIndexer.Add(_filterItems, AppHelpers.ManifestDataHolder.GetString2(127061))
            Dim index4 As Integer = AppHelpers.ListIndexer.Add(_filterItems, AppHelpers.ManifestDataHolder.GetString2(512832))
            Dim index5 As Integer = AppHelpers.ListIndexer.Add(_filterItems, AppHelpers.ManifestDataHolder.GetString2(127305))
            ' Sets the starting visibility of btn_FillDetails. The _filterItems check below sets
            ' it again for both outcomes.
            AppHelpers.VisibilitySetter.SetVisible(btn_FillDetails, AppHelpers.EnumLookup.GetInt(416512) <> 0)
            AppHelpers.LabelTextSetter.SetText(lblVal, "")
            ' Removes one year entry, but only when ColumnCount has the looked-up value and the
            ' combo holds more items than the threshold. The count check keeps RemoveAt from going
            ' out of range.
            If AppHelpers.AppSettings.ColumnCount = AppHelpers.EnumLookup.GetInt(416516) And AppHelpers.ItemCountReader.Count(AppHelpers.ComboItemsProvider.GetItems(cmb_Year)) > AppHelpers.EnumLookup.GetInt(416520) Then
                AppHelpers.IndexedItemRemover.RemoveAt(AppHelpers.ComboItemsProvider.GetItems(cmb_Year), AppHelpers.EnumLookup.GetInt(416524))
            End If

            Dim indexSet As Boolean = False
            ' The value of OutputFolder from before this load chooses which year entry is
            ' preselected. It is overwritten a few lines below, so the next load sees the fixed
            ' value.
            If AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.OutputFolder, AppHelpers.ManifestDataHolder.GetString2(77933), AppHelpers.EnumLookup.GetInt(416528) <> 0) = 0 Then
                If AppHelpers.ControlStateChecker.HasSelection(cmb_Year) Then
                    AppHelpers.ComboIndexSelector.SetIndex(cmb_Year, AppHelpers.EnumLookup.GetInt(416532))
                    indexSet = True
                End If
            ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.OutputFolder, AppHelpers.ManifestDataHolder.GetString2(80673), AppHelpers.EnumLookup.GetInt(416536) <> 0) = 0 Then
                ' This choice also needs more items than the threshold, so that the index it sets
                ' exists.
                If AppHelpers.ControlStateChecker.HasSelection(cmb_Year) And AppHelpers.ItemCountReader.Count(AppHelpers.ComboItemsProvider.GetItems(cmb_Year)) > AppHelpers.EnumLookup.GetInt(416540) Then
                    AppHelpers.ComboIndexSelector.SetIndex(cmb_Year, AppHelpers.EnumLookup.GetInt(416544))
                    indexSet = True
                End If
            End If
            ' Fallback when neither rule above set an index, including when OutputFolder matches
            ' neither string. An empty combo keeps no selection.
            If Not indexSet Then
                If AppHelpers.ItemCountReader.Count(AppHelpers.ComboItemsProvider.GetItems(cmb_Year)) > AppHelpers.EnumLookup.GetInt(416548) Then
                    AppHelpers.ComboIndexSelector.SetIndex(cmb_Year, AppHelpers.EnumLookup.GetInt(416552))
                End If
            End If

            ' Resets OutputFolder and ShowPrintDialog after the year has been chosen. Moving these
            ' lines above the year selection would change which year is preselected.
            AppHelpers.AppSettings.OutputFolder = AppHelpers.ManifestDataHolder.GetString2(12221)
            AppHelpers.AppSettings.ShowPrintDialog = AppHelpers.EnumLookup.GetInt(416556) <> 0
            ' The table groups are built in a fixed order before the button layout and LocateNode,
            ' which work on what these builders produce.
            BuildSectionTables()
            BuildBalanceTables()
            BuildIncomeTables()
            BuildCashFlowTables()
            BuildRatioTables()
            BuildDetailTables()

            ' Each report-code test normalises _reportCode and the stored key before comparing
            ' them, so both sides are in the same form.
            If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(_reportCode), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(127754)), AppHelpers.EnumLookup.GetInt(416560) <> 0) = 0 Then
                AppHelpers.VisibilitySetter.SetVisible(Button3, AppHelpers.EnumLookup.GetInt(416564) <> 0)
                AppHelpers.VisibilitySetter.SetVisible(Button4, AppHelpers.EnumLookup.GetInt(416568) <> 0)
                AppHelpers.VisibilitySetter.SetVisible(Btn_listsofdoc, AppHelpers.EnumLookup.GetInt(416572) <> 0)
                AppHelpers.LocationSetter.SetLocation(Btn_listsofdoc, New Point(AppHelpers.EnumLookup.GetInt(416576), AppHelpers.EnumLookup.GetInt(416580)))
            ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(_reportCode), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(512968)), AppHelpers.EnumLookup.GetInt(416584) <> 0) = 0 Then
                AppHelpers.ButtonTextSetter.SetText(Button3, AppHelpers.ManifestDataHolder.GetString2(513174))
                AppHelpers.VisibilitySetter.SetVisible(Button3, AppHelpers.EnumLookup.GetInt(416588) <> 0)
                AppHelpers.VisibilitySetter.SetVisible(Btn_listsofdoc, AppHelpers.EnumLookup.GetInt(416592) <> 0)
                AppHelpers.LocationSetter.SetLocation(Btn_listsofdoc, New Point(AppHelpers.EnumLookup.GetInt(416596), AppHelpers.EnumLookup.GetInt(416600)))
            ElseIf AppHelpers.HashLookup.GetValue(CompanyColumns, _reportCode) IsNot Nothing Then
                ' Only reached when CompanyColumns has an entry for _reportCode. The text and
                ' visibility of Button5 then depend on which report it is.
                If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(_reportCode), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(126992)), AppHelpers.EnumLookup.GetInt(416604) <> 0) = 0 Then
                    AppHelpers.ControlRefresher2.Refresh(Button5)
                    AppHelpers.ButtonTextSetter.SetText(Button5, AppHelpers.ManifestDataHolder.GetString2(513203))
                    AppHelpers.VisibilitySetter.SetVisible(Button5, AppHelpers.EnumLookup.GetInt(416608) <> 0)
                ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(_reportCode), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(126308)), AppHelpers.EnumLookup.GetInt(416612) <> 0) = 0 Then
                    AppHelpers.ControlRefresher2.Refresh(Button5)
                    AppHelpers.ButtonTextSetter.SetText(Button5, AppHelpers.ManifestDataHolder.GetString2(513274))
                    AppHelpers.VisibilitySetter.SetVisible(Button5, AppHelpers.EnumLookup.GetInt(416616) <> 0)
                ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(_reportCode), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(127061)), AppHelpers.EnumLookup.GetInt(416620) <> 0) = 0 Then
                    AppHelpers.ControlRepaintHelper.Refresh(Button5)
                    AppHelpers.VisibilitySetter.SetVisible(Button5, AppHelpers.EnumLookup.GetInt(416624) <> 0)
                Else
                    AppHelpers.ControlRefresher2.Refresh(Button5)
                    AppHelpers.VisibilitySetter.SetVisible(Button5, AppHelpers.EnumLookup.GetInt(416628) <> 0)
                End If
            End If

            ' Sets the lbl_Amount caption and back colour for two specific report codes. Other
            ' codes leave the label as it is.
            If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(_reportCode), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(127061)), AppHelpers.EnumLookup.GetInt(416632) <> 0) = 0 Then
                AppHelpers.VisibilitySetter.SetVisible(lbl_Amount, AppHelpers.EnumLookup.GetInt(416636) <> 0)
                AppHelpers.BackColorSetter2.SetBackColor(lbl_Amount, AppHelpers.LabelBackColorProvider.GetColor())
                AppHelpers.LabelTextSetter.SetText(lbl_Amount, AppHelpers.ManifestDataHolder.GetString2(513349))
            ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(_reportCode), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(127754)), AppHelpers.EnumLookup.GetInt(416640) <> 0) = 0 Then
                AppHelpers.VisibilitySetter.SetVisible(lbl_Amount, AppHelpers.EnumLookup.GetInt(416644) <> 0)
                AppHelpers.BackColorSetter2.SetBackColor(lbl_Amount, AppHelpers.LabelBackColorProvider.GetColor())
                AppHelpers.LabelTextSetter.SetText(lbl_Amount, AppHelpers.ManifestDataHolder.GetString2(513521))
            Else
                Dim comparison As Integer = AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(_reportCode), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(126308)), AppHelpers.EnumLookup.GetInt(416648) <> 0)
            End If

            ' Btn_DinDetails is shown only when SignatoryColumns has an entry for this report
            ' code.
            If AppHelpers.HashLookup.GetValue(SignatoryColumns, _reportCode) IsNot Nothing Then
                AppHelpers.VisibilitySetter.SetVisible(Btn_DinDetails, AppHelpers.EnumLookup.GetInt(416652) <> 0)
            End If

            ' Tests membership with the raw _reportCode, not the normalised form used in the
            ' comparisons around it.
            If AppHelpers.ListContainsChecker.Contains(_filterItems, _reportCode) Then
                AppHelpers.VisibilitySetter.SetVisible(btn_FillDetails, AppHelpers.EnumLookup.GetInt(416656) <> 0)
                AppHelpers.VisibilitySetter.SetVisible(Btn_listsofdoc, AppHelpers.EnumLookup.GetInt(416660) <> 0)
                AppHelpers.LocationSetter.SetLocation(Btn_listsofdoc, New Point(AppHelpers.EnumLookup.GetInt(416664), AppHelpers.EnumLookup.GetInt(416668)))
                If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(_reportCode), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(126992)), AppHelpers.EnumLookup.GetInt(416672) <> 0) = 0 Then
                    AppHelpers.ButtonTextSetter.SetText(btn_FillDetails, AppHelpers.ManifestDataHolder.GetString2(513751))
                Else
                    AppHelpers.ButtonTextSetter.SetText(btn_FillDetails, AppHelpers.ManifestDataHolder.GetString2(513816))
                End If
            Else
                ' Btn_listsofdoc is moved here only when the report is neither of the two codes
                ' that already placed it in the block starting with the Button3 settings.
                If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(_reportCode), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(127754)), AppHelpers.EnumLookup.GetInt(416676) <> 0) <> 0 Then
                    If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(_reportCode), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(512968)), AppHelpers.EnumLookup.GetInt(416680) <> 0) <> 0 Then
                        AppHelpers.VisibilitySetter.SetVisible(Btn_listsofdoc, AppHelpers.EnumLookup.GetInt(416684) <> 0)
                        AppHelpers.LocationSetter.SetLocation(Btn_listsofdoc, New Point(AppHelpers.EnumLookup.GetInt(416688), AppHelpers.EnumLookup.GetInt(416692)))
                    End If
                End If
                AppHelpers.VisibilitySetter.SetVisible(btn_FillDetails, AppHelpers.EnumLookup.GetInt(416696) <> 0)
            End If

            ' Runs after the earlier placements, so for this report the positions of btn_View and
            ' Btn_listsofdoc set here are the ones that stay.
            If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(_reportCode), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(29899)), AppHelpers.EnumLookup.GetInt(416700) <> 0) = 0 Then
                AppHelpers.LocationSetter.SetLocation(btn_View, New Point(AppHelpers.EnumLookup.GetInt(416704), AppHelpers.EnumLookup.GetInt(416708)))
                AppHelpers.VisibilitySetter.SetVisible(Btn_listsofdoc, AppHelpers.EnumLookup.GetInt(416712) <> 0)
                AppHelpers.LocationSetter.SetLocation(Btn_listsofdoc, New Point(AppHelpers.EnumLookup.GetInt(416716), AppHelpers.EnumLookup.GetInt(416720)))
            End If
            ' LocateNode runs only after the tables are built, because it searches the cells of
            ' _selectedRange.
            LocateNode()
            If HasRecord(_reportCode) Then
                AppHelpers.VisibilitySetter.SetVisible(Btn_LinkTable, AppHelpers.EnumLookup.GetInt(416724) <> 0)
            End If
            ' Starts the prompt worker last, after the layout and selection are in place.
            AppHelpers.WorkerRunner.Start(bkw_promptMsg)
        Catch ex As Exception
            ' Every failure in the load sequence ends here. Steps after the failing one do not
            ' run.
            Dim result As DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Scans the cells of _selectedRange that pass the element-name-and-value test. For each
    ''' matching row it checks the numeric cells to the left of a reference column; when it finds
    ''' one outside the allowed bounds whose row also has the reference column equal to a fixed
    ''' value, it calls SyncAllCells once.
    ''' </summary>
    Private Sub HighlightInvalidCells()
        Try
            ' The query runs once, and ToList copies the matches so the later index reads work on
            ' a fixed list.
            Dim cells As List(Of Cell) = (From c In AppHelpers.CellCollector.GetCells(_selectedRange) Where CellSelectorCache.Instance.HasElementNameAndValueMatch(c) Select c).ToList()
            If AppHelpers.ListCounter3.Count(cells) > AppHelpers.EnumLookup.GetInt(416728) Then
                ' The reference column comes from one item of the list, picked by a looked-up
                ' index. Its column number is passed through a double and rounded back to an
                ' integer.
                Dim lastColumn As Integer = CInt(AppHelpers.IntegerConverter.Round(AppHelpers.DoubleConverter.ToDouble(AppHelpers.CellColumnIndexReader.GetColumn(AppHelpers.CellListReader.GetItem(cells, AppHelpers.EnumLookup.GetInt(416732))))))
                Dim lastLabel As String = ToColumnLabel(lastColumn)
                ' found starts from the low byte of a looked-up value and is set again only when
                ' an out-of-range cell is confirmed.
                Dim found As Boolean = (AppHelpers.EnumLookup.GetInt(416736) And &HFF) <> 0
                Dim columnLabel As String = ""
                ' Walks the matched cells by index. Bounds and step come from lookups, so the
                ' count of cells visited depends on them.
                For cellIndex As Integer = AppHelpers.EnumLookup.GetInt(416744) To AppHelpers.ListCounter3.Count(cells) - AppHelpers.EnumLookup.GetInt(416740) Step AppHelpers.EnumLookup.GetInt(416792)
                    ' The cell's row index is shifted by a looked-up offset before it is combined
                    ' with a column label into a cell address.
                    Dim rowNumber As Integer = AppHelpers.RowIndexer2.GetRow(AppHelpers.CellListReader.GetItem(cells, cellIndex)) + AppHelpers.EnumLookup.GetInt(416748)
                    ' Scans from a looked-up start column up to this cell's own column, building a
                    ' label for each column.
                    For column As Integer = AppHelpers.EnumLookup.GetInt(416752) To AppHelpers.CellColumnIndexReader.GetColumn(AppHelpers.CellListReader.GetItem(cells, cellIndex)) Step AppHelpers.EnumLookup.GetInt(416788)
                        columnLabel = ToColumnLabel(column)
                        ' Stops the scan on reaching the reference column's label. If that column
                        ' had no label, lastLabel is empty, so the scan stops at the first column
                        ' whose label is also empty.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(columnLabel), AppHelpers.StringConverter2.AsString(lastLabel), AppHelpers.EnumLookup.GetInt(416756) <> 0) = 0 Then
                            Exit For
                        End If
                        ' Reads the cell at this label and row, cleans it and converts it to a
                        ' number, then tests it against an upper and a lower constant. The content
                        ' is read and converted separately for each bound.
                        If AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellDataReader.ReadContent(AppHelpers.AddressedCellReader.GetCell(AppHelpers.SheetAccessor2.GetCells(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.FilterBuilder.BuildFilter(columnLabel, AppHelpers.IndexFormatter.ToText(rowNumber))))))) > AppHelpers.EnumLookup.GetConstant(416760) Or AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellDataReader.ReadContent(AppHelpers.AddressedCellReader.GetCell(AppHelpers.SheetAccessor2.GetCells(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.FilterBuilder.BuildFilter(columnLabel, AppHelpers.IndexFormatter.ToText(rowNumber))))))) < AppHelpers.EnumLookup.GetConstant(416768) Then
                            ' A value out of bounds counts only when the reference column in the
                            ' same row equals the looked-up constant.
                            If AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellDataReader.ReadContent(AppHelpers.AddressedCellReader.GetCell(AppHelpers.SheetAccessor2.GetCells(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.FilterBuilder.BuildFilter(lastLabel, AppHelpers.IndexFormatter.ToText(rowNumber))))))) = AppHelpers.EnumLookup.GetConstant(416776) Then
                                found = (AppHelpers.EnumLookup.GetInt(416784) And &HFF) <> 0
                                Exit For
                            End If
                        End If
                    Next
                    If found Then
                        Exit For
                    End If
                Next
                ' SyncAllCells runs once at most, however many rows had out-of-range values,
                ' because both loops exit on the first hit.
                If found Then
                    SyncAllCells()
                End If
            End If
        Catch ex As Exception
            ' Errors are reported through SessionState.ShowError with a stored prefix, and the
            ' method returns without syncing.
            AppHelpers.SessionState.ShowError(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(513883), AppHelpers.ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

    ''' <summary>
    ''' Maps a column number to its letter label. Each band of numbers becomes either a single
    ''' letter, or a band prefix followed by a letter offset from that band's start. Numbers outside
    ''' every band, and any exception, give an empty string. columnNumber is only read, so passing
    ''' it ByRef leaves the caller's variable unchanged.
    ''' </summary>
    Private Function ToColumnLabel(ByRef columnNumber As Integer) As String
        Dim label As String
        Try
            Dim letter As Char
            ' Each branch turns its two bound tests into 0/1 flags and compares them with
            ' looked-up flags, so the range a branch accepts is set entirely by those lookups. And
            ' evaluates both tests.
            If If(columnNumber < AppHelpers.EnumLookup.GetInt(416796), 1, 0) = AppHelpers.EnumLookup.GetInt(416800) And If(columnNumber > AppHelpers.EnumLookup.GetInt(416804), 1, 0) = AppHelpers.EnumLookup.GetInt(416808) Then
                ' First band: the character code is a looked-up base plus the column number
                ' itself, and no prefix is added.
                letter = AppHelpers.CharConverter.ToChar(AppHelpers.EnumLookup.GetInt(416812) + columnNumber)
                label = AppHelpers.CharToString.Convert(letter)
            ElseIf If(columnNumber < AppHelpers.EnumLookup.GetInt(416816), 1, 0) = AppHelpers.EnumLookup.GetInt(416820) And If(columnNumber > AppHelpers.EnumLookup.GetInt(416824), 1, 0) = AppHelpers.EnumLookup.GetInt(416828) Then
                Dim prefix As String = AppHelpers.ManifestDataHolder.GetString2(43469)
                ' Later bands subtract their own start before adding the base, so the letters
                ' restart at the base inside each band, and the band's prefix is placed before the
                ' letter.
                letter = AppHelpers.CharConverter.ToChar(AppHelpers.EnumLookup.GetInt(416832) + (columnNumber - AppHelpers.EnumLookup.GetInt(416836)))
                label = AppHelpers.FilterBuilder.BuildFilter(prefix, AppHelpers.CharToString.Convert(letter))
            ElseIf If(columnNumber < AppHelpers.EnumLookup.GetInt(416840), 1, 0) = AppHelpers.EnumLookup.GetInt(416844) And If(columnNumber > AppHelpers.EnumLookup.GetInt(416848), 1, 0) = AppHelpers.EnumLookup.GetInt(416852) Then
                Dim prefix As String = AppHelpers.ManifestDataHolder.GetString2(43489)
                letter = AppHelpers.CharConverter.ToChar(AppHelpers.EnumLookup.GetInt(416856) + (columnNumber - AppHelpers.EnumLookup.GetInt(416860)))
                label = AppHelpers.FilterBuilder.BuildFilter(prefix, AppHelpers.CharToString.Convert(letter))
            ElseIf If(columnNumber < AppHelpers.EnumLookup.GetInt(416864), 1, 0) = AppHelpers.EnumLookup.GetInt(416868) And If(columnNumber > AppHelpers.EnumLookup.GetInt(416872), 1, 0) = AppHelpers.EnumLookup.GetInt(416876) Then
                Dim prefix As String = AppHelpers.ManifestDataHolder.GetString2(43513)
                letter = AppHelpers.CharConverter.ToChar(AppHelpers.EnumLookup.GetInt(416880) + (columnNumber - AppHelpers.EnumLookup.GetInt(416884)))
                label = AppHelpers.FilterBuilder.BuildFilter(prefix, AppHelpers.CharToString.Convert(letter))
            ElseIf If(columnNumber < AppHelpers.EnumLookup.GetInt(416888), 1, 0) = AppHelpers.EnumLookup.GetInt(416892) And If(columnNumber > AppHelpers.EnumLookup.GetInt(416896), 1, 0) = AppHelpers.EnumLookup.GetInt(416900) Then
                Dim prefix As String = AppHelpers.ManifestDataHolder.GetString2(3179)
                letter = AppHelpers.CharConverter.ToChar(AppHelpers.EnumLookup.GetInt(416904) + (columnNumber - AppHelpers.EnumLookup.GetInt(416908)))
                label = AppHelpers.FilterBuilder.BuildFilter(prefix, AppHelpers.CharToString.Convert(letter))
            ElseIf If(columnNumber < AppHelpers.EnumLookup.GetInt(416912), 1, 0) = AppHelpers.EnumLookup.GetInt(416916) And If(columnNumber > AppHelpers.EnumLookup.GetInt(416920), 1, 0) = AppHelpers.EnumLookup.GetInt(416924) Then
                Dim prefix As String = AppHelpers.ManifestDataHolder.GetString2(43634)
                letter = AppHelpers.CharConverter.ToChar(AppHelpers.EnumLookup.GetInt(416928) + (columnNumber - AppHelpers.EnumLookup.GetInt(416932)))
                label = AppHelpers.FilterBuilder.BuildFilter(prefix, AppHelpers.CharToString.Convert(letter))
            ElseIf If(columnNumber < AppHelpers.EnumLookup.GetInt(416936), 1, 0) = AppHelpers.EnumLookup.GetInt(416940) And If(columnNumber > AppHelpers.EnumLookup.GetInt(416944), 1, 0) = AppHelpers.EnumLookup.GetInt(416948) Then
                Dim prefix As String = AppHelpers.ManifestDataHolder.GetString2(43682)
                letter = AppHelpers.CharConverter.ToChar(AppHelpers.EnumLookup.GetInt(416952) + (columnNumber - AppHelpers.EnumLookup.GetInt(416956)))
                label = AppHelpers.FilterBuilder.BuildFilter(prefix, AppHelpers.CharToString.Convert(letter))
            ElseIf If(columnNumber < AppHelpers.EnumLookup.GetInt(416960), 1, 0) = AppHelpers.EnumLookup.GetInt(416964) And If(columnNumber > AppHelpers.EnumLookup.GetInt(416968), 1, 0) = AppHelpers.EnumLookup.GetInt(416972) Then
                Dim prefix As String = AppHelpers.ManifestDataHolder.GetString2(44524)
                letter = AppHelpers.CharConverter.ToChar(AppHelpers.EnumLookup.GetInt(416976) + (columnNumber - AppHelpers.EnumLookup.GetInt(416980)))
                label = AppHelpers.FilterBuilder.BuildFilter(prefix, AppHelpers.CharToString.Convert(letter))
            ElseIf If(columnNumber < AppHelpers.EnumLookup.GetInt(416984), 1, 0) = AppHelpers.EnumLookup.GetInt(416988) And If(columnNumber > AppHelpers.EnumLookup.GetInt(416992), 1, 0) = AppHelpers.EnumLookup.GetInt(416996) Then
                Dim prefix As String = AppHelpers.ManifestDataHolder.GetString2(44527)
                letter = AppHelpers.CharConverter.ToChar(AppHelpers.EnumLookup.GetInt(417000) + (columnNumber - AppHelpers.EnumLookup.GetInt(417004)))
                label = AppHelpers.FilterBuilder.BuildFilter(prefix, AppHelpers.CharToString.Convert(letter))
            ElseIf If(columnNumber < AppHelpers.EnumLookup.GetInt(417008), 1, 0) = AppHelpers.EnumLookup.GetInt(417012) And If(columnNumber > AppHelpers.EnumLookup.GetInt(417016), 1, 0) = AppHelpers.EnumLookup.GetInt(417020) Then
                Dim prefix As String = AppHelpers.ManifestDataHolder.GetString2(3176)
                letter = AppHelpers.CharConverter.ToChar(AppHelpers.EnumLookup.GetInt(417024) + (columnNumber - AppHelpers.EnumLookup.GetInt(417028)))
                label = AppHelpers.FilterBuilder.BuildFilter(prefix, AppHelpers.CharToString.Convert(letter))
            ElseIf If(columnNumber < AppHelpers.EnumLookup.GetInt(417032), 1, 0) = AppHelpers.EnumLookup.GetInt(417036) And If(columnNumber > AppHelpers.EnumLookup.GetInt(417040), 1, 0) = AppHelpers.EnumLookup.GetInt(417044) Then
                Dim prefix As String = AppHelpers.ManifestDataHolder.GetString2(44530)
                letter = AppHelpers.CharConverter.ToChar(AppHelpers.EnumLookup.GetInt(417048) + (columnNumber - AppHelpers.EnumLookup.GetInt(417052)))
                label = AppHelpers.FilterBuilder.BuildFilter(prefix, AppHelpers.CharToString.Convert(letter))
            ElseIf If(columnNumber < AppHelpers.EnumLookup.GetInt(417056), 1, 0) = AppHelpers.EnumLookup.GetInt(417060) And If(columnNumber > AppHelpers.EnumLookup.GetInt(417064), 1, 0) = AppHelpers.EnumLookup.GetInt(417068) Then
                Dim prefix As String = AppHelpers.ManifestDataHolder.GetString2(44533)
                letter = AppHelpers.CharConverter.ToChar(AppHelpers.EnumLookup.GetInt(417072) + (columnNumber - AppHelpers.EnumLookup.GetInt(417076)))
                label = AppHelpers.FilterBuilder.BuildFilter(prefix, AppHelpers.CharToString.Convert(letter))
            ElseIf If(columnNumber < AppHelpers.EnumLookup.GetInt(417080), 1, 0) = AppHelpers.EnumLookup.GetInt(417084) And If(columnNumber > AppHelpers.EnumLookup.GetInt(417088), 1, 0) = AppHelpers.EnumLookup.GetInt(417092) Then
                Dim prefix As String = AppHelpers.ManifestDataHolder.GetString2(44536)
                letter = AppHelpers.CharConverter.ToChar(AppHelpers.EnumLookup.GetInt(417096) + (columnNumber - AppHelpers.EnumLookup.GetInt(417100)))
                label = AppHelpers.FilterBuilder.BuildFilter(prefix, AppHelpers.CharToString.Convert(letter))
            ElseIf If(columnNumber < AppHelpers.EnumLookup.GetInt(417104), 1, 0) = AppHelpers.EnumLookup.GetInt(417108) And If(columnNumber > AppHelpers.EnumLookup.GetInt(417112), 1, 0) = AppHelpers.EnumLookup.GetInt(417116) Then
                Dim prefix As String = AppHelpers.ManifestDataHolder.GetString2(44174)
                letter = AppHelpers.CharConverter.ToChar(AppHelpers.EnumLookup.GetInt(417120) + (columnNumber - AppHelpers.EnumLookup.GetInt(417124)))
                label = AppHelpers.FilterBuilder.BuildFilter(prefix, AppHelpers.CharToString.Convert(letter))
            Else
                ' No band matched. Callers get an empty label, and HighlightInvalidCells compares
                ' such labels as ordinary strings.
                label = ""
            End If
        Catch ex As Exception
            ' A failed character conversion gives an empty label instead of passing the exception
            ' to the caller.
            label = ""
        End Try
        Return label
    End Function

    ''' <summary>
    ''' Runs only when AppSettings.IsAutoSave is set, and resets that flag, so each request moves
    ''' the selection once. It brings the form to the foreground, finds the cells matching the
    ''' current company or node, and selects a neighbouring cell. When nothing matches, it shows a
    ''' message.
    ''' </summary>
    Public Sub LocateNode()
        If AppHelpers.AppSettings.IsAutoSave Then
            Dim handle As IntPtr = AppHelpers.WindowHandleProvider.GetHandle(Me)
            ' Win32 SetForegroundWindow is called with this form's window handle so that the
            ' selection that follows is visible.
            Dim result As Integer = Interop.SetForegroundWindow(AppHelpers.WindowHandleConverter.ToWindowHandle(handle))
            ' The flag is reset before the search, so an exception in the search does not make the
            ' step run again on the next call.
            AppHelpers.AppSettings.IsAutoSave = AppHelpers.EnumLookup.GetInt(417128) <> 0
            If AppHelpers.AppSettings.DecimalPlaces > AppHelpers.EnumLookup.GetInt(417132) Then
                Dim cells As List(Of Cell)
                ' In this view mode, cells are matched by company. In the other mode a first
                ' node-id test is tried, with a second test as fallback.
                If _viewMode = AppHelpers.EnumLookup.GetInt(417136) Then
                    cells = (From c In AppHelpers.CellCollector.GetCells(_selectedRange) Where MatchesSelectedCompany(c) Select c).ToList()
                Else
                    cells = (From c In AppHelpers.CellCollector.GetCells(_selectedRange) Where CellSelectorCache.Instance.MatchesNodeIdFirst(c) Select c).ToList()
                    If AppHelpers.ListCounter3.Count(cells) = 0 Then
                        ' The fallback match sets _isFiltered to the other looked-up value. That
                        ' flag then decides both here and in SelectMatchingCell whether
                        ' FindCellBefore or FindCellAfter is used.
                        cells = (From c In AppHelpers.CellCollector.GetCells(_selectedRange) Where CellSelectorCache.Instance.MatchesNodeIdSecond(c) Select c).ToList()
                        _isFiltered = AppHelpers.EnumLookup.GetInt(417140) <> 0
                    Else
                        _isFiltered = AppHelpers.EnumLookup.GetInt(417144) <> 0
                    End If
                End If
                ' The chosen cell comes from the list by a looked-up index, so the count threshold
                ' here must keep that index in range.
                If AppHelpers.ListCounter3.Count(cells) > AppHelpers.EnumLookup.GetInt(417148) Then
                    If _viewMode = AppHelpers.EnumLookup.GetInt(417152) Then
                        ' In company mode the matched cell itself is selected and the method
                        ' returns, with no neighbour search.
                        AppHelpers.SheetRangeSelector.SelectRange(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1), AppHelpers.ItemKeyResolver.GetAddress(AppHelpers.CellListReader.GetItem(cells, AppHelpers.EnumLookup.GetInt(417156))))
                        Return
                    End If
                    Dim target As Cell
                    ' _isFiltered picks the direction: a before-cell for fallback matches, an
                    ' after-cell for first-test matches.
                    If _isFiltered Then
                        target = FindCellBefore(AppHelpers.CellListReader.GetItem(cells, AppHelpers.EnumLookup.GetInt(417160)))
                    Else
                        target = FindCellAfter(AppHelpers.CellListReader.GetItem(cells, AppHelpers.EnumLookup.GetInt(417164)))
                    End If
                    If target IsNot Nothing Then
                        ' A zero-height row holding the match starts the parent walk in
                        ' SelectMatchingCell. A zero-width column instead calls ToggleShowButton.
                        ' Either way the target is selected next.
                        If AppHelpers.RowHeaderHeightReader.GetHeight(AppHelpers.HeaderItemReader.GetRowHeader(AppHelpers.SheetRowHeadersReader.GetRowHeaders(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.RowIndexer2.GetRow(AppHelpers.CellListReader.GetItem(cells, AppHelpers.EnumLookup.GetInt(417168))))) = 0 Then
                            SelectMatchingCell(target)
                        ElseIf AppHelpers.HeaderSizeReader.GetWidth(AppHelpers.RowAccessor.GetColumnHeader(AppHelpers.RowHeaderProvider.GetColumnHeaders(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1)), AppHelpers.CellColumnIndexReader.GetColumn(AppHelpers.CellListReader.GetItem(cells, AppHelpers.EnumLookup.GetInt(417172))))) = 0 Then
                            ToggleShowButton(Nothing, Nothing)
                        End If
                        AppHelpers.SheetRangeSelector.SelectRange(AppHelpers.GridAccessor.GetWorksheet(ReoGridControl1), AppHelpers.ItemKeyResolver.GetAddress(target))
                        Return
                    End If
                ElseIf AppHelpers.AppSettings.DecimalPlaces <> EntityId Then
                    ' Report-specific step: it counts ImportData rows that match a filter built
                    ' from DecimalPlaces before the message is shown.
                    If AppHelpers.StringComparer.CompareString(_reportCode, AppHelpers.ManifestDataHolder.GetString2(498653), AppHelpers.EnumLookup.GetInt(417176) <> 0) = 0 Then
                        Dim rowCount As Integer = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ImportData), AppHelpers.ManifestDataHolder.GetString2(36402)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(513930), AppHelpers.IndexFormatter.ToText(AppHelpers.AppSettings.DecimalPlaces), AppHelpers.ManifestDataHolder.GetString2(513939))).Length
                        AppHelpers.EnumLookup.GetInt(417180)
                    End If
                    ' No matching cell was found and DecimalPlaces differs from EntityId, so the
                    ' user is told with a stored message and caption.
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(513998), AppHelpers.ManifestDataHolder.GetString2(499049), CType(AppHelpers.EnumLookup.GetInt(417184), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(417188), MessageBoxIcon))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects from a cell and climbs its ElementNode parents. At each level it may run
    ''' ProcessCellEdit, then finds the cells whose node matches the parent and calls itself on the
    ''' neighbour of one of them, chosen by _isFiltered. The recursion stops on a Nothing cell, a
    ''' node with no parent, or too few matches.
    ''' </summary>
    Private Sub SelectMatchingCell(cell As Cell)
        ' The cell is held in a CellScope so the parent-matching query below can reach it.
        Dim scope As New CellScope()
        scope.Cell = cell
        ' FindCellBefore and FindCellAfter results are passed straight back in, so this test is
        ' what ends the recursion when no neighbour exists.
        If scope.Cell IsNot Nothing Then
            ' ProcessCellEdit runs only for cells whose cleaned content contains a stored marker
            ' string.
            If AppHelpers.Checks.Contains(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellDataReader.ReadContent(scope.Cell))), AppHelpers.ManifestDataHolder.GetString2(508773)) Then
                ProcessCellEdit(scope.Cell)
            End If
            ' The cell's Tag must be an ElementNode. A Nothing tag makes the ParentNode access
            ' throw, and this method has no Try, so the exception goes back to the caller.
            If CType(AppHelpers.CellDataAccessor.GetTag(scope.Cell), ElementNode).ParentNode IsNot Nothing Then
                ' Collects the cells in _selectedRange whose node matches this cell's parent,
                ' using the captured scope.
                Dim matches As List(Of Cell) = (From c In AppHelpers.CellCollector.GetCells(_selectedRange) Where scope.MatchesParent(c) Select c).ToList()
                If AppHelpers.ListCounter3.Count(matches) > AppHelpers.EnumLookup.GetInt(417192) Then
                    ' The neighbour is taken in the same direction LocateNode used, so the walk
                    ' stays consistent as it climbs the parents.
                    If _isFiltered Then
                        SelectMatchingCell(FindCellBefore(AppHelpers.CellListReader.GetItem(matches, AppHelpers.EnumLookup.GetInt(417196))))
                        Return
                    End If
                    SelectMatchingCell(FindCellAfter(AppHelpers.CellListReader.GetItem(matches, AppHelpers.EnumLookup.GetInt(417200))))
                End If
            End If
        End If
    End Sub
End Class
