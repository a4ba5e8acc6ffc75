' Builds and refreshes a ReoGrid worksheet for this docked form, guards cell edits, and reloads
' everything when the cmb_Year selection changes. The year handler may offer to save, then picks
' CurrentRound from a setting, reloads the data and calls RefreshView. RefreshView removes the
' worksheet handlers before rewriting cells and re-adds them afterwards, so its own writes do not
' reach ProcessCellChange, ApplyToCell and the other handlers. Edits are coordinated through the
' _isBusy and _isHidden flags, and the save prompt through _monthIndex and _changeStage.
Imports WeifenLuo.WinFormsUI.Docking
Imports unvell.ReoGrid
Imports unvell.ReoGrid.Events
Imports App

Partial Public Class ReoGridForm
    Inherits DockContent

    ''' <summary>
    ''' Collects the non-empty cells into ReferenceCells. Example in the other view mode: with
    ''' _selectedRange rows 4 to 6 (zero-based), it reads "A5:Z7". It then appends the cells of
    ''' "A1:" &amp; qq &amp; "4" above the selection.
    ''' </summary>
    Private Sub LoadGridData()
        Try

            ' Reset first, so a failure before the query leaves Nothing rather than the previous
            ' list.
            ReferenceCells = Nothing
            Dim CopyReferenceRange As ReferenceRange
            Dim SelectedCells As List(Of Cell)
            ' qq is the column name for the active cell's Column plus one and bounds the column
            ' span of the ranges read below.
            Dim qq As String = ToColumnName(_activeCell.Column + 1)

            If _viewMode = 1 Then
                CopyReferenceRange = ReoGridControl1.CurrentWorksheet.Ranges("A1:" & qq & "50000")
                ReferenceCells = (From c In CopyReferenceRange.Cells Where c IsNot Nothing AndAlso c.DisplayText <> "" Select c).ToList
            Else
                CopyReferenceRange = ReoGridControl1.CurrentWorksheet.Ranges("A" & CStr(_selectedRange.Row + 1) & ":Z" & CStr(_selectedRange.EndRow + 1))
                ReferenceCells = (From c In CopyReferenceRange.Cells Where c IsNot Nothing AndAlso c.DisplayText <> "" Select c).ToList
                ' When the selection starts on the first row, there are no rows above it to add.
                If _selectedRange.Row > 0 Then
                    Dim CopySelectedRange As ReferenceRange = ReoGridControl1.CurrentWorksheet.Ranges("A1:" & qq & CStr(_selectedRange.Row))
                    SelectedCells = (From c In CopySelectedRange.Cells Where c IsNot Nothing AndAlso c.DisplayText <> "" Select c).ToList
                    ReferenceCells.AddRange(SelectedCells)
                End If
            End If

        Catch ex As Exception
            SessionState.ShowError("Error in cell selection:" & vbLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Handlers are removed before formatting and filling and re-added only afterwards. Without
    ''' that, the programmatic writes would raise CellDataChanged and the other attached events.
    ''' </summary>
    Private Sub RefreshView()
        _isDirty = True
        AttachSelectionEvents()
        ' While _isDirty2 is set, formatting is skipped and only the cell contents are refilled.
        If Not _isDirty2 Then
            ApplyCellFormatting()
        End If
        ClearSelectedCells()
        FillReportCells()
        AttachGridEvents()
        _isDirty = False
        ' Cleared last, so the refill itself does not count as an unsaved change.
        HasChanges = False
    End Sub

    Public Sub BeforeCellEdit(sender As Object, e As CellBeforeEditEventArgs)
        Try
            Dim IsReadable As Boolean = ReoGridControl1.CurrentWorksheet.IsMergedCell(e.Cell.Position)

        Catch ex As Exception
        End Try

        ' A cell whose trimmed text equals lbl_Notall's text cannot be edited. An _isBusy already
        ' set also cancels this edit and is reset here, so it blocks only one edit.
        If Trim(e.Cell.DisplayText).Equals(lbl_Notall.Text) Then
            _isBusy = True
        End If

        If _isBusy Then
            _isBusy = False
            e.IsCancelled = True
        Else
            ' Re-arms AfterCellEdit for the edit that is starting.
            _isHidden = False
        End If

    End Sub

    Public Sub AfterCellEdit(sender As Object, e As CellAfterEditEventArgs)

        ' Runs RefreshCellRow only if this edit has not been handled yet and the cleaned, trimmed
        ' new value differs from the cell's current data. Setting _isHidden stops further
        ' reactions until the next BeforeCellEdit.
        If Not (_isHidden Or Trim(SessionState.Clean(e.NewData)) = Trim(SessionState.Clean(e.Cell.Data))) Then
            _isHidden = True
            RefreshCellRow(e.Cell, SessionState.Clean(e.Cell.Body), "")
        End If

    End Sub

    ''' <summary>
    ''' Must follow AttachSelectionEvents, because AddHandler on an already attached handler
    ''' subscribes it again and it would then fire twice.
    ''' </summary>
    Private Sub AttachGridEvents()
        AddHandler ReoGridControl1.CurrentWorksheet.AfterPaste, AddressOf ApplyToCell

        AddHandler ReoGridControl1.CurrentWorksheet.CellDataChanged, AddressOf ProcessCellChange

        AddHandler ReoGridControl1.CurrentWorksheet.RangeDataChanged, AddressOf HandleRangeSelected

        AddHandler ReoGridControl1.CurrentWorksheet.CellMouseDown, AddressOf OnCellMouseDown

        AddHandler ReoGridControl1.CurrentWorksheet.CellMouseMove, AddressOf HandleCellMouseIdle

        AddHandler ReoGridControl1.CurrentWorksheet.SelectionRangeChanged, AddressOf SelectionRangeChanged

        AddHandler ReoGridControl1.CurrentWorksheet.SelectionRangeChanging, AddressOf SelectionRangeChanging

        AddHandler ReoGridControl1.CurrentWorksheet.BeforeCellKeyDown, AddressOf OnBeforeCellKeyDown

        AddHandler ReoGridControl1.CurrentWorksheet.BeforeCellEdit, AddressOf BeforeCellEdit
        AddHandler ReoGridControl1.CurrentWorksheet.AfterCellEdit, AddressOf AfterCellEdit
    End Sub

    Private Sub AttachSelectionEvents()
        RemoveHandler ReoGridControl1.CurrentWorksheet.AfterPaste, AddressOf ApplyToCell

        RemoveHandler ReoGridControl1.CurrentWorksheet.CellDataChanged, AddressOf ProcessCellChange

        RemoveHandler ReoGridControl1.CurrentWorksheet.RangeDataChanged, AddressOf HandleRangeSelected

        RemoveHandler ReoGridControl1.CurrentWorksheet.CellMouseDown, AddressOf OnCellMouseDown

        RemoveHandler ReoGridControl1.CurrentWorksheet.CellMouseMove, AddressOf HandleCellMouseIdle

        RemoveHandler ReoGridControl1.CurrentWorksheet.SelectionRangeChanged, AddressOf SelectionRangeChanged

        RemoveHandler ReoGridControl1.CurrentWorksheet.SelectionRangeChanging, AddressOf SelectionRangeChanging

        RemoveHandler ReoGridControl1.CurrentWorksheet.BeforeCellKeyDown, AddressOf OnBeforeCellKeyDown
        RemoveHandler ReoGridControl1.CurrentWorksheet.BeforeCellEdit, AddressOf BeforeCellEdit
        RemoveHandler ReoGridControl1.CurrentWorksheet.AfterCellEdit, AddressOf AfterCellEdit

    End Sub

    Private Sub HandleCellMouseIdle(ByVal sender As Object, ByVal e As CellMouseEventArgs)

        Dim ColIndex As Integer = e.Clicks

    End Sub


    Public Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Year.SelectedIndexChanged
        Try
            lbl_Amount.Visible = (False)

            Try
                ' The save prompt appears only when there are unsaved changes, _monthIndex is
                ' above zero and no revert is in progress.
                If HasChanges Then
                    If _monthIndex > 0 AndAlso _changeStage = 0 Then
                        Dim f As DialogResult = MessageBox.Show("Do you want to save the entered data", "::", MessageBoxButtons.YesNo)
                        If f = DialogResult.Yes Then

                            ' CurrentRound is taken from the setting for the _monthIndex position
                            ' before saving; Val gives 0 for text without a leading number.
                            If _monthIndex = 0 Then
                                CurrentRound = CInt(Val(AppSettings.DefaultDateFormat))
                            ElseIf _monthIndex = 1 Then
                                CurrentRound = CInt(Val(AppSettings.DefaultNumberFormat))
                            ElseIf _monthIndex = 2 Then
                                CurrentRound = CInt(Val(AppSettings.DefaultCurrencyFormat))
                            End If
                            ' SuppressPrompt is held True only for the duration of the save call.
                            SuppressPrompt = True
                            btn_Save_Click(Nothing, Nothing)
                            SuppressPrompt = False

                        ElseIf f = DialogResult.No AndAlso _changeStage = 0 Then
                            ' Answering No sets the selection back to _monthIndex. That re-raises
                            ' this event, which then leaves at the _changeStage check without
                            ' reloading.
                            _changeStage = 1
                            cmb_Year.SelectedIndex = _monthIndex
                            Exit Sub

                        End If
                    End If
                End If
            Catch ex As Exception
            End Try

            ' _changeStage stays 1 here; this method resets it only after a full reload.
            If _changeStage = 1 Then
                Exit Sub
            Else '
                ' Indexes 0, 1 and 2 each map to one setting. Any other index, including -1 when
                ' nothing is selected, leaves without reloading.
                If cmb_Year.SelectedIndex = 0 Then
                    CurrentRound = CInt(Val(AppSettings.DefaultDateFormat))
                ElseIf cmb_Year.SelectedIndex = 1 Then
                    CurrentRound = CInt(Val(AppSettings.DefaultNumberFormat))
                ElseIf cmb_Year.SelectedIndex = 2 Then
                    CurrentRound = CInt(Val(AppSettings.DefaultCurrencyFormat))
                Else
                    Exit Sub
                End If

            End If




            RefreshLoadButton()
            ' Runs after RefreshLoadButton, so in "Two_Years" mode with _viewMode 0 an existing
            ' data set keeps btn_Load disabled.
            If AppSettings.Encoding = "Two_Years" Then
                If _viewMode = 0 And CheckDataExists() Then
                    btn_Load.Enabled = False
                End If
            End If

            Dim txtheader As String
            If GroupBox1.Visible Then


                txtheader = ""
                LoadComboItems(txtheader)
            ElseIf AppSettings.HelpText = "Manufacturing" Then

                txtheader = ""
                LoadComboItems(txtheader)


            End If

            ' Order matters: DisplayMode is reset, data is loaded, and only then is the grid
            ' rebuilt with handlers detached.
            DisplayMode = 0

            LoadData()

            RefreshView()

            SelectedKeys.Clear()

            ' Resets the per-change state so the next selection change starts without a pending
            ' revert.
            _isDirty2 = False
            _monthIndex = 0
            _changeStage = 0

            If AppSettings.HelpText = "" Then
                ' For index 2 with no data yet, report data set 2 is loaded, and ConfirmAndReload
                ' runs only if it returned at least one table.
                If cmb_Year.SelectedIndex = 2 AndAlso Not _hasData Then
                    LoadReportData(2)

                    If Not _dataSet Is Nothing Then
                        If _dataSet.Tables.Count > 0 Then ConfirmAndReload(Nothing, Nothing)
                    End If
                End If
            End If


            If AppSettings.ShowPrintDialog = False And AppSettings.HelpText = "" And cmb_Year.SelectedIndex <> 0 Then
                If LoadYearRecord(CStr(EntityId)) Then
                    If _pendingText <> "" Then

                        Dim src As String = "The value saved earlier differs from the current value:" & vbLf & vbLf

                        ' Only the text of _pendingText before the first Chr(26) is shown.
                        Dim result As DialogResult = MessageBox.Show(src & Trim(_pendingText.Split(Chr(26))(0)), "Different values", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If result = DialogResult.Yes Then
                            ' Yes stores the record under the CurrentRound just chosen; No sets
                            ' _serverPort to 1.
                            PersistValidationRecord(CStr(CurrentRound))
                        ElseIf result = DialogResult.No Then
                            _serverPort = 1
                        Else
                            _serverPort = 0
                        End If
                    End If
                End If
            End If

            If AppSettings.HelpText = "" Then
                ' The summary is refreshed only when HelpText is empty.
                RefreshSummary()
            End If

        Catch ex As Exception
            SessionState.ShowError("Error in Year change event:" & vbLf & ex.Message)
        End Try
    End Sub

End Class
