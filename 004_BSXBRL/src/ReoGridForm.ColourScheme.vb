' Picks a colour scheme for the grid and its legend labels, and feeds selected numeric cells to
' the row-total and matching-sum routines. It also moves data between the shared
' AppSettings.ImportData DataSet and the remote server in _remoteServer. LoadYearRecord and
' PersistValidationRecord share _pendingText. The first fills it when a server lookup returns no
' rows; the second writes it out and clears it, so they must run in that order. LoadReferenceData
' replaces three tables in ImportData before calling LoadData, and ProcessCells,
' LookupFootnoteText, IsNameUnused and PopulateDisplayItems read tables from that same DataSet.
Imports System.Data.OleDb
Imports unvell.ReoGrid
Imports App

Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Fills the ReoGrid colour fields from one of two sets, chosen by whether _modeFlag equals a
    ''' key value. It then copies some of them onto the legend labels so the legend matches the
    ''' grid. Any exception is discarded without a message.
    ''' </summary>
    Private Sub ApplyColourScheme()
        Try
            If _modeFlag = ManifestKeyHolder.GetInt(403060) Then
                ' In this set _borderColor and _baseColor are built from the same string, so they
                ' get the same colour.
                _borderColor = New unvell.ReoGrid.Graphics.SolidColor(ManifestDataHolder.GetString2(489314))
                _autoColour = New unvell.ReoGrid.Graphics.SolidColor(ManifestDataHolder.GetString2(489329))
                _highlightColor = New unvell.ReoGrid.Graphics.SolidColor(ManifestDataHolder.GetString2(489344))
                _borderColor2 = New unvell.ReoGrid.Graphics.SolidColor(ManifestDataHolder.GetString2(489359))
                _selectionColor = New unvell.ReoGrid.Graphics.SolidColor(ManifestDataHolder.GetString2(489374))
                _baseColor = New unvell.ReoGrid.Graphics.SolidColor(ManifestDataHolder.GetString2(489314))
                _borderColour = New unvell.ReoGrid.Graphics.SolidColor(ManifestDataHolder.GetString2(489389))
                _highlightColor2 = New unvell.ReoGrid.Graphics.SolidColor(ManifestDataHolder.GetString2(489404))
                ' This assignment replaces the one above, so in both branches _highlightColor2
                ' ends as LightSteelBlue.
                _highlightColor2 = unvell.ReoGrid.Graphics.SolidColor.LightSteelBlue
            Else
                ' In this set _autoColour, _selectionColor and _baseColor all come from one
                ' string.
                _borderColor = New unvell.ReoGrid.Graphics.SolidColor(ManifestDataHolder.GetString2(489419))
                _autoColour = New unvell.ReoGrid.Graphics.SolidColor(ManifestDataHolder.GetString2(489374))
                _highlightColor = New unvell.ReoGrid.Graphics.SolidColor(ManifestDataHolder.GetString2(489434))
                _borderColor2 = New unvell.ReoGrid.Graphics.SolidColor(ManifestDataHolder.GetString2(489389))
                _selectionColor = New unvell.ReoGrid.Graphics.SolidColor(ManifestDataHolder.GetString2(489374))
                _baseColor = New unvell.ReoGrid.Graphics.SolidColor(ManifestDataHolder.GetString2(489374))
                _borderColour = New unvell.ReoGrid.Graphics.SolidColor(ManifestDataHolder.GetString2(489404))
                _highlightColor2 = unvell.ReoGrid.Graphics.SolidColor.LightSteelBlue
            End If
            ' ReoGrid SolidColor is turned into a System.Drawing.Color through its ARGB integer,
            ' because WinForms labels cannot take the grid's colour type.
            lbl_Auto.BackColor = Color.FromArgb(_autoColour.ToArgb())
            lbl_FootNotes.BackColor = Color.FromArgb(_highlightColor2.ToArgb())
            ' The mandatory legend takes its colour from frmMain, not from the scheme chosen
            ' above.
            lbl_mandatory.BackColor = frmMain.mandatorycolor
            lbl_Notall.BackColor = Color.FromArgb(_highlightColor.ToArgb())
            ' _defaultTextColour is set after the branch, so it is the same in both modes.
            _defaultTextColour = New unvell.ReoGrid.Graphics.SolidColor(ManifestDataHolder.GetString2(489449))

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Renames tables in ImportData, then sends each qualifying leaf numeric cell of _selectedRange
    ''' through UpdateRowTotals. When _autoHighlight is on, it also sends the cell through
    ''' SumMatchingCells. Afterwards it puts the table names back.
    ''' </summary>
    Private Sub ProcessCells()
        Dim cells As List(Of Cell)
        Try
            ' Three table names are rotated: table A takes name B, then table C takes the freed
            ' name A. Name B must not already exist, since a DataSet rejects duplicate table
            ' names.
            AppSettings.ImportData.Tables(ManifestDataHolder.GetString2(489464)).TableName = ManifestDataHolder.GetString2(489483)
            AppSettings.ImportData.Tables(ManifestDataHolder.GetString2(489504)).TableName = ManifestDataHolder.GetString2(489464)
            ' When _viewMode equals this key value, no cells are processed, but the names are
            ' still swapped and restored.
            If _viewMode <> ManifestKeyHolder.GetInt(403064) Then
                ' The matching cells are copied into a list first, so the loop works on a fixed
                ' set even if processing changes cell contents.
                cells = (From c As Cell In _selectedRange.Cells Where IsLeafNumericCell(c) Select c).ToList()
                For Each cell As Cell In cells
                    Dim isExcluded As Boolean = CType(cell.Data(ManifestKeyHolder.GetInt(403076))(ManifestKeyHolder.GetInt(403088)), ElementNode).ElementName = ManifestDataHolder.GetString2(105699)
                    ' VB evaluates = before Or, so a cell is processed only when it is not
                    ' excluded and IsCodeAllowed differs from the key-derived flag. Or does not
                    ' short-circuit, so the ElementNode cast and the IsCodeAllowed call run even
                    ' for excluded cells.
                    If Not (isExcluded Or IsCodeAllowed(CType(cell.Data(ManifestKeyHolder.GetInt(403108))(ManifestKeyHolder.GetInt(403120)), ElementNode).ElementName) = (ManifestKeyHolder.GetInt(403124) <> 0)) Then
                        UpdateRowTotals(cell, ExtractCellValue(cell))
                        If _autoHighlight Then
                            SumMatchingCells(cell)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(489525) & ex.Message)
        End Try
        ' The restore runs after the Try, whether or not processing failed. The current name A
        ' goes back to C first, which frees name A for the table renamed to B.
        AppSettings.ImportData.Tables(ManifestDataHolder.GetString2(489464)).TableName = ManifestDataHolder.GetString2(489504)
        AppSettings.ImportData.Tables(ManifestDataHolder.GetString2(489483)).TableName = ManifestDataHolder.GetString2(489464)
    End Sub

    ''' <summary>
    ''' Filters a footnote table by the cleaned ServerID (ENode.LabelName) and DRLabel (OperatorId).
    ''' When enough rows match, it returns a fixed prefix plus one trimmed field of the row at a key
    ''' index; otherwise it returns an empty string.
    ''' </summary>
    Private Function LookupFootnoteText(ByVal ENode As ElementNode) As String
        Dim dtable As DataTable = AppSettings.ImportData.Tables(ManifestDataHolder.GetString2(82950))
        Dim drarr As DataRow() = dtable.Select("ServerID=" & SessionState.ToStr(SessionState.Clean(ENode.LabelName)) & " and DRLabel=" & SessionState.ToStr(SessionState.Clean(OperatorId)) & ManifestDataHolder.GetString2(12688))

        If drarr.Length > ManifestKeyHolder.GetInt(403152) Then
            Return "Description of narratives in MIS report " & SessionState.Clean(drarr(ManifestKeyHolder.GetInt(403156))(ManifestDataHolder.GetString2(219702))).Trim()
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Only queries when _decimalPlaces equals a key value, using ReferenceCode as the
    ''' DataTable.Select filter, with Nothing replaced by an empty string. If that filter matches
    ''' rows, no Return runs and the function yields False, the Boolean default.
    ''' </summary>
    Private Function IsNameUnused() As Boolean
        Try
            If _decimalPlaces = ManifestKeyHolder.GetInt(403160) Then
                Dim dtable As DataTable = AppSettings.ImportData.Tables(ManifestDataHolder.GetString2(12130))
                If dtable.Select(If(ReferenceCode, "")).Length = 0 Then
                    Return ManifestKeyHolder.GetInt(403164) <> 0
                End If
            Else
                Return ManifestKeyHolder.GetInt(403168) <> 0
            End If
        Catch ex As Exception
            SessionState.ShowError("An Error occured while IsValueLable:" & ex.Message)

            ' On error the message is shown and a key-derived Boolean is returned instead of the
            ' exception.
            Return ManifestKeyHolder.GetInt(403172) <> 0
        End Try
    End Function

    ''' <summary>
    ''' Maps the chosen cmb_Year index to one of three AppSettings values and looks up itemCode's
    ''' row. It asks the server whether a record exists for that row and year. Only when the server
    ''' returns no rows does it leave text in _pendingText for PersistValidationRecord.
    ''' </summary>
    Private Function LoadYearRecord(ByVal itemCode As String) As Boolean
        Try
            Dim yearValue As String = ""
            If cmb_Year.SelectedIndex = 0 Then
                ' Val followed by CStr turns the setting into a plain number string; for example,
                ' " 12ab" gives 12, then "12". Any other index leaves yearValue empty.
                yearValue = CStr(Val(AppSettings.DefaultDateFormat))
            ElseIf cmb_Year.SelectedIndex = ManifestKeyHolder.GetInt(403176) Then
                yearValue = CStr(Val(AppSettings.DefaultNumberFormat))
            ElseIf cmb_Year.SelectedIndex = ManifestKeyHolder.GetInt(403180) Then
                yearValue = CStr(Val(AppSettings.DefaultCurrencyFormat))
            End If
            ' Cleared first so text from an earlier call cannot be saved against this item.
            _pendingText = ""
            Dim drarr As DataRow() = AppSettings.ImportData.Tables(ManifestDataHolder.GetString2(470344)).Select(ManifestDataHolder.GetString2(489650) & SessionState.Clean(itemCode) & ManifestDataHolder.GetString2(12688))
            If drarr.Length > ManifestKeyHolder.GetInt(403184) Then
                If _remoteServer.GetDataTableNew1(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(489665) & SessionState.ToStr(SessionState.Clean(drarr(ManifestKeyHolder.GetInt(403188))(ManifestDataHolder.GetString2(135666))).Trim()) & ManifestDataHolder.GetString2(489764) & yearValue, AppSettings.LastMessage).Rows.Count = 0 Then
                    ' Two trimmed fields are joined with a separator string.
                    ' PersistValidationRecord splits _pendingText on a character and picks its
                    ' parts by index, so this join and that split must agree.
                    _pendingText = SessionState.Clean(drarr(ManifestKeyHolder.GetInt(403192))(ManifestDataHolder.GetString2(21130))).Trim() & ManifestDataHolder.GetString2(4308) & SessionState.Clean(drarr(ManifestKeyHolder.GetInt(403196))(ManifestDataHolder.GetString2(135666))).Trim()
                    Return ManifestKeyHolder.GetInt(403200) <> 0
                End If
            End If
            Return ManifestKeyHolder.GetInt(403204) <> 0
        Catch ex As Exception
            ' Clearing here makes a later PersistValidationRecord call do nothing after a failed
            ' lookup.
            _pendingText = ""
            SessionState.ShowError(ManifestDataHolder.GetString2(489791) & ex.Message)
            Return ManifestKeyHolder.GetInt(403208) <> 0
        End Try
    End Function

    ''' <summary>
    ''' Does nothing unless LoadYearRecord left text in _pendingText. Otherwise it runs one
    ''' statement built from part of that text and yearValue. It then runs a parameterised statement
    ''' when yearValue equals DefaultDateFormat, and another when it equals DefaultNumberFormat; if
    ''' the two settings are equal, both run.
    ''' </summary>
    Private Sub PersistValidationRecord(ByVal yearValue As String)
        Try
            If _pendingText <> "" Then
                Dim ocmd As OleDbCommand = New OleDbCommand()
                ' The three parameters are created once with placeholder values and reached by
                ' name below, so both later statements reuse the same parameter set.
                Dim ReoSearchValuse As OleDbParameter = ocmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(37901), "")
                Dim ReoReportYear As OleDbParameter = ocmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(37926), "")
                Dim ReoMISReportID As OleDbParameter = ocmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(37937), ManifestKeyHolder.GetInt(403216))
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, Application.StartupPath, ManifestKeyHolder.GetInt(403220))

                ocmd.CommandText = ManifestDataHolder.GetString2(387256) & SessionState.ToStr(_pendingText.Split(ChrW(ManifestKeyHolder.GetInt(403232)))(ManifestKeyHolder.GetInt(403236)).ToString()) & ManifestDataHolder.GetString2(489834) & yearValue
                ' The statement text is passed to the server without serialised parameters
                ' (Nothing), unlike the two statements below.
                Dim RowId As Integer = CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, ocmd.CommandText, AppSettings.LastMessage, Nothing))
                If yearValue = AppSettings.DefaultDateFormat Then
                    ocmd.Parameters(ManifestDataHolder.GetString2(37901)).Value = _pendingText.Split(ChrW(ManifestKeyHolder.GetInt(403252)))(ManifestKeyHolder.GetInt(403256)).ToString()
                    ocmd.Parameters(ManifestDataHolder.GetString2(37926)).Value = ManifestDataHolder.GetString2(98544)
                    ocmd.Parameters(ManifestDataHolder.GetString2(37937)).Value = AppSettings.DefaultDateFormat
                    ocmd.CommandText = ManifestDataHolder.GetString2(469474)
                    Dim firstRowId As Integer = CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, ocmd.CommandText, AppSettings.LastMessage, SessionState.SerializeCommand(ocmd)))
                End If
                If yearValue = AppSettings.DefaultNumberFormat Then
                    ocmd.Parameters(ManifestDataHolder.GetString2(37901)).Value = _pendingText.Split(ChrW(ManifestKeyHolder.GetInt(403272)))(ManifestKeyHolder.GetInt(403276))
                    ocmd.Parameters(ManifestDataHolder.GetString2(37926)).Value = ManifestDataHolder.GetString2(98544)
                    ocmd.Parameters(ManifestDataHolder.GetString2(37937)).Value = AppSettings.DefaultNumberFormat
                    ocmd.CommandText = ManifestDataHolder.GetString2(469474)
                    Dim secondRowId As Integer = CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, ocmd.CommandText, AppSettings.LastMessage, SessionState.SerializeCommand(ocmd)))
                End If
                ' Cleared after a successful write so a repeat call does not save the same text
                ' again.
                _pendingText = ""
            End If
        Catch ex As Exception
            _pendingText = ""
            SessionState.ShowError(ManifestDataHolder.GetString2(489861) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds _resultDataSet and opens the server connection. It loads ImportData if it is still
    ''' Nothing, then refreshes three tables in it before calling LoadData.
    ''' </summary>
    Private Sub LoadReferenceData()
        Try
            _resultDataSet = New DataSet()
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, Application.StartupPath, ManifestKeyHolder.GetInt(403280))
            If AppSettings.ImportData Is Nothing Then
                AppSettings.ImportData = _remoteServer.GetTablesDataSet_Reo_Global(AppSettings.ReportSubtitle, AppSettings.LastMessage)
                SessionState.ShowError(ManifestDataHolder.GetString2(489916))
            End If
            ' The inner Try means a failed table fetch shows a message and skips the remaining
            ' fetches, but LoadData below still runs.
            Try
                Dim firstTable As DataTable = _remoteServer.GetDataTableNew1(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(11584), AppSettings.LastMessage)
                firstTable.TableName = ManifestDataHolder.GetString2(12130)
                ' An existing table with the same name is removed first, because Tables.Add throws
                ' on a duplicate name.
                If AppSettings.ImportData.Tables.Contains(ManifestDataHolder.GetString2(12130)) Then
                    AppSettings.ImportData.Tables.Remove(ManifestDataHolder.GetString2(12130))
                    AppSettings.ImportData.AcceptChanges()
                End If
                AppSettings.ImportData.Tables.Add(firstTable)
                Dim secondTable As DataTable = _remoteServer.GetDataTableNew1(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(307845), AppSettings.LastMessage)
                secondTable.TableName = ManifestDataHolder.GetString2(13055)
                If AppSettings.ImportData.Tables.Contains(ManifestDataHolder.GetString2(13055)) Then
                    AppSettings.ImportData.Tables.Remove(ManifestDataHolder.GetString2(13055))
                    AppSettings.ImportData.AcceptChanges()
                End If
                AppSettings.ImportData.Tables.Add(secondTable)
                Dim thirdTable As DataTable = _remoteServer.GetDataTableNew1(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(307892), AppSettings.LastMessage)
                thirdTable.TableName = ManifestDataHolder.GetString2(27673)
                If AppSettings.ImportData.Tables.Contains(ManifestDataHolder.GetString2(27673)) Then
                    AppSettings.ImportData.Tables.Remove(ManifestDataHolder.GetString2(27673))
                    AppSettings.ImportData.AcceptChanges()
                End If
                AppSettings.ImportData.Tables.Add(thirdTable)
            Catch ex As Exception
                MessageBox.Show(ManifestDataHolder.GetString2(489961) & ex.Message)
            End Try
            ' A non-empty AppSettings.LastMessage after the server calls is shown to the user.
            If AppSettings.LastMessage.ToString() <> "" Then
                MessageBox.Show(ManifestDataHolder.GetString2(489992) & AppSettings.LastMessage)
            End If
            LoadData()
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(490021) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds items only while PendingItems has the key-given count, _viewMode matches and ENode's
    ''' DataType matches. It adds a display name, then two or three amounts computed over one table,
    ''' so PendingItems holds a name followed by two or three amounts, in that order.
    ''' </summary>
    Private Sub PopulateDisplayItems(ByVal ENode As ElementNode)
        Try
            Dim amount As Double = ManifestKeyHolder.GetConstant(403288)
            ' And does not short-circuit, so ENode is read even when the count or mode test
            ' already fails.
            If PendingItems.Count = ManifestKeyHolder.GetInt(403296) And _viewMode = ManifestKeyHolder.GetInt(403300) And ENode.DataType = ManifestDataHolder.GetString2(134871) Then
                Dim drarr As DataRow() = AppSettings.ImportData.Tables(ManifestDataHolder.GetString2(36402)).Select("ServerID=" & SessionState.ToStr(ENode.LabelName) & ManifestDataHolder.GetString2(490050))
                If drarr.Length > ManifestKeyHolder.GetInt(403312) Then
                    ' Names longer than the key length are cut with Substring and given a suffix;
                    ' shorter names are wrapped on both sides with the same string.
                    If ENode.DisplayName.Length > ManifestKeyHolder.GetInt(403316) Then
                        PendingItems.Add(ManifestDataHolder.GetString2(7054) & ENode.DisplayName.Substring(ManifestKeyHolder.GetInt(403320), ManifestKeyHolder.GetInt(403324)) & ManifestDataHolder.GetString2(490137))
                    Else
                        PendingItems.Add(ManifestDataHolder.GetString2(7054) & ENode.DisplayName & ManifestDataHolder.GetString2(7054))
                    End If
                    ' Each amount is a Compute result filtered by the matched row's field and one
                    ' AppSettings value. Val turns the result into a Double, and Val gives 0 for
                    ' text that does not start with a number.
                    amount = Val(SessionState.Clean(AppSettings.ImportData.Tables(ManifestDataHolder.GetString2(12130)).Compute(ManifestDataHolder.GetString2(360625), ManifestDataHolder.GetString2(12716) & SessionState.ToStr(SessionState.Clean(drarr(ManifestKeyHolder.GetInt(403328))(ManifestDataHolder.GetString2(21113)))) & ManifestDataHolder.GetString2(490146) & AppSettings.DefaultDateFormat.Trim())))
                    PendingItems.Add(amount)
                    amount = Val(SessionState.Clean(AppSettings.ImportData.Tables(ManifestDataHolder.GetString2(12130)).Compute(ManifestDataHolder.GetString2(360625), ManifestDataHolder.GetString2(12716) & SessionState.ToStr(SessionState.Clean(drarr(ManifestKeyHolder.GetInt(403332))(ManifestDataHolder.GetString2(21113)))) & ManifestDataHolder.GetString2(490146) & AppSettings.DefaultNumberFormat.Trim())))
                    PendingItems.Add(amount)
                    ' The third amount, for DefaultCurrencyFormat, is added only when
                    ' AppSettings.ColumnCount equals a key value.
                    If AppSettings.ColumnCount = ManifestKeyHolder.GetInt(403336) Then
                        amount = Val(SessionState.Clean(AppSettings.ImportData.Tables(ManifestDataHolder.GetString2(12130)).Compute(ManifestDataHolder.GetString2(360625), ManifestDataHolder.GetString2(12716) & SessionState.ToStr(SessionState.Clean(drarr(ManifestKeyHolder.GetInt(403340))(ManifestDataHolder.GetString2(21113)))) & ManifestDataHolder.GetString2(490146) & AppSettings.DefaultCurrencyFormat.Trim())))
                        PendingItems.Add(amount)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are shown in a message box and leave PendingItems with whatever was already
            ' added.
            MsgBox(ex.Message, ManifestDataHolder.GetString2(490243))
        End Try
    End Sub

End Class
