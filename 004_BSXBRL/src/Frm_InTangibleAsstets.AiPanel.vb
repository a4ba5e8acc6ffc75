' Runs the side panel and sheet behaviour of a form that pairs a main spreadsheet (ExcelObj) with
' a smaller side sheet (Excel_AI) shown in AiGroupBox, plus a third spreadsheet control
' (AxSpreadsheet1). Side-sheet rows reach the main sheet through CopyAiSheetToMain. The timer, the
' background worker, form activation and OnFormLoad2 call it after the workbook is built when
' IncludeAdjustmentsCheck is checked, and the OK button calls it directly. Key and selection
' handlers set sheet protection flags from the active cell, and Ctrl+R opens a footnote dialog
' whose outcome recolours the active cell. _isLoaded and _rebuilding gate the rebuild in
' OnActivated, and _isDirty gates the save command behind CheckBox1.
Imports App

Partial Public Class Frm_InTangibleAsstets
    Inherits Form

    ''' <summary>
    ''' OnTimerTick sets its splitter 300 pixels short of its width once the workbook has been set
    ''' up.
    ''' </summary>
    Public WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer

    ''' <summary>
    ''' Parameterless delegate that RunBackgroundWork uses to marshal SetupWorkbook onto the form's
    ''' thread through BeginInvoke or Invoke.
    ''' </summary>
    Private Delegate Sub WorkerCallback()

#Region "AI Private Function"
    ''' <summary>
    ''' Runs on every selection change in AxSpreadsheet1. It calls SetSheetFlag with False while the
    ''' active column is one of four configured columns and with True for any other column, so the
    ''' flag follows the selection. All four comparisons are evaluated because Or does not
    ''' short-circuit.
    ''' </summary>
    Private Sub UpdateSheetLock(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxSpreadsheet1.SelectionChange
        If AxSpreadsheet1.ActiveCell.Column = ManifestKeyHolder.GetInt(34624) Or AxSpreadsheet1.ActiveCell.Column = ManifestKeyHolder.GetInt(34628) Or AxSpreadsheet1.ActiveCell.Column = ManifestKeyHolder.GetInt(34632) Or AxSpreadsheet1.ActiveCell.Column = ManifestKeyHolder.GetInt(34636) Then
            SheetProtectionToggler.SetSheetFlag(AxSpreadsheet1.ActiveSheet, False)
        Else
            SheetProtectionToggler.SetSheetFlag(AxSpreadsheet1.ActiveSheet, True)
        End If
    End Sub

    ''' <summary>
    ''' Hands _pendingFilter to the dialog through SendOption before ShowDialog, so the value is in
    ''' place when the dialog opens. The call blocks until the dialog closes.
    ''' </summary>
    Private Sub HandleIssuesClick(sender As Object, e As EventArgs)
        Dim objfrmComments As New frm_PendingIssues
        objfrmComments.SendOption(_pendingFilter)
        Dim rs As DialogResult = objfrmComments.ShowDialog()
    End Sub

    ''' <summary>
    ''' Copies side-sheet rows 16 to 20 into the main sheet, then calls ResetGrid and hides the
    ''' panel. Each row whose column E is non-blank after Clean and Trim writes E and B into two
    ''' main-sheet columns named by ManifestDataHolder strings. Blank rows are skipped and their
    ''' main cells keep their old values.
    ''' </summary>
    Private Sub CopyAiSheetToMain(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Try
            If ExcelObj.ActiveSheet.ProtectContents Then
                SheetProtectionToggler.SetSheetFlag(ExcelObj.ActiveSheet, True)
            End If

            ' Example: if only E16 and E18 hold text, rows 16 and 18 are copied and rows 17, 19
            ' and 20 of the main sheet are not touched.
            For introw As Integer = 16 To 20
                If Trim(SessionState.Clean(Excel_AI.ActiveSheet.Range("E" & introw).Value)) <> "" Then
                    ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44554) & introw).Value = Excel_AI.ActiveSheet.Range("E" & introw).Value
                    ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43833) & introw).Value = Excel_AI.ActiveSheet.Range("B" & introw).Value
                End If
            Next
            ResetGrid(ManifestKeyHolder.GetInt(34668))
        Catch ex As Exception
            ' The error is only shown; the panel is still hidden by the steps after the Try block.
            Dim rs As DialogResult = MessageBox.Show(ExceptionFormatter.FormatMessage(ex))
        End Try

        ' These steps sit outside the Try block, so the panel closes and the main sheet comes to
        ' the front even when the copy fails.
        AiGroupBox.Visible = False
        AiGroupBox.SendToBack()
        ExcelObj.BringToFront()
    End Sub

    ''' <summary>
    ''' Checking the box shows the panel at the fixed point (830, 10) above the main sheet.
    ''' Unchecking scans side-sheet rows 16 to 28 for any non-blank B, C or D cell. At the first
    ''' such row it asks once whether to skip. Yes clears B to E of side rows 16 to 20 and the two
    ''' copied main columns. Exceptions are swallowed with no message.
    ''' </summary>
    Private Sub HandleAiCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncludeAdjustmentsCheck.CheckedChanged
        Try
            If IncludeAdjustmentsCheck.Checked Then
                AiGroupBox.Visible = True
                AiGroupBox.Location = New Point(830, 10)
                ExcelObj.SendToBack()
                AiGroupBox.BringToFront()
            ElseIf IncludeAdjustmentsCheck.Checked = False Then
                ' When no row in the range holds text, unchecking does nothing more and the box
                ' stays unchecked.
                For introw As Integer = 16 To 28
                    If Trim(SessionState.Clean(Excel_AI.ActiveSheet.Range("B" & introw).Text)) <> "" Or Trim(SessionState.Clean(Excel_AI.ActiveSheet.Range("C" & introw).Text)) <> "" Or Trim(SessionState.Clean(Excel_AI.ActiveSheet.Range("D" & introw).Text)) <> "" Then
                        If MessageBox.Show("Do you want to skip this automatic insertion facility?", ManifestDataHolder.GetString2(58988), MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                            If Excel_AI.ActiveSheet.ProtectContents Then
                                SheetProtectionToggler.SetSheetFlag(Excel_AI.ActiveSheet, ManifestKeyHolder.GetInt(34728) <> 0)
                            End If

                            If ExcelObj.ActiveSheet.ProtectContents Then
                                SheetProtectionToggler.SetSheetFlag(ExcelObj.ActiveSheet, ManifestKeyHolder.GetInt(34732) <> 0)
                            End If

                            For i As Integer = 16 To 20
                                Excel_AI.ActiveSheet.Range("B" & i).Value = ""
                                Excel_AI.ActiveSheet.Range("C" & i).Value = ""
                                Excel_AI.ActiveSheet.Range("D" & i).Value = ""
                                Excel_AI.ActiveSheet.Range("E" & i).Value = ""
                            Next
                            ' Clearing the panel also blanks the copied target cells in main rows 16 to 20.
                            For i As Integer = 16 To 20
                                ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44554) & i).Value = ""
                                ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43833) & i).Value = ""
                            Next
                        End If
                        ' Runs whether or not Yes was chosen. If the assigned value differs,
                        ' CheckedChanged fires again and this handler re-enters.
                        IncludeAdjustmentsCheck.Checked = ManifestKeyHolder.GetInt(34760) <> 0

                        ' Leaving the loop here keeps the prompt to one per uncheck, however many
                        ' rows hold text.
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Hides the panel and brings the main sheet forward without copying anything. The checkbox
    ''' state is changed only when a configured side-sheet cell is blank; otherwise the box keeps
    ''' its current state.
    ''' </summary>
    Private Sub ResetAiPanel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_HideGrp.Click
        AiGroupBox.Visible = False
        AiGroupBox.SendToBack()
        ExcelObj.BringToFront()
        If Trim(SessionState.Clean(Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(59013)).Value)) = "" Then
            IncludeAdjustmentsCheck.CheckState = CType(ManifestKeyHolder.GetInt(34780), CheckState)
        End If
    End Sub

    ''' <summary>
    ''' Both this handler and OnCommandExecuted only reapply FormatHeaderRows.
    ''' </summary>
    Private Sub OnRefreshRequested(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FormatHeaderRows()
    End Sub

    ''' <summary>
    ''' Reapplies header formatting after every command executed in the side sheet.
    ''' </summary>
    Private Sub OnCommandExecuted(ByVal sender As System.Object, ByVal f As AxOWC11.ISpreadsheetEventSink_CommandExecuteEvent) Handles Excel_AI.CommandExecute
        FormatHeaderRows()
    End Sub

    ''' <summary>
    ''' Delete in one of three configured side-sheet columns calls SetSheetFlag with False. The
    ''' parentheses make the key test apply to all three columns together, and Delete elsewhere
    ''' changes nothing here.
    ''' </summary>
    Private Sub OnAiKeyDown(ByVal sender As Object, ByVal f As AxOWC11.ISpreadsheetEventSink_KeyDownEvent) Handles Excel_AI.KeyDown
        If f.keyCode = Windows.Forms.Keys.Delete And (Excel_AI.ActiveCell.Column = ManifestKeyHolder.GetInt(34788) Or Excel_AI.ActiveCell.Column = ManifestKeyHolder.GetInt(34792) Or Excel_AI.ActiveCell.Column = ManifestKeyHolder.GetInt(34796)) Then
            SheetProtectionToggler.SetSheetFlag(Excel_AI.ActiveSheet, False)
        End If
    End Sub

    ''' <summary>
    ''' While the panel is visible, copies two columns of main-sheet rows 10 to 17 into the same
    ''' cells of the side sheet. It stops at the first row whose first column is blank in the main
    ''' sheet; for example, a blank at row 13 copies only rows 10 to 12.
    ''' </summary>
    Private Sub ClearAiFormulas(ByVal sender As Object, ByVal e As System.EventArgs)
        If AiGroupBox.Visible Then
            For introw As Integer = 10 To 17
                If Trim(SessionState.Clean(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & introw).Value)) = "" Then
                    Exit For
                End If
                Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & introw).Value = ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & introw).Value
                Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43489) & introw).Value = ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43489) & introw).Value
            Next
        End If
    End Sub
#End Region

#Region "Defined sub Excel handlers= Event Declarations "
    ' Set while OnActivated rebuilds. A message shown then re-activates the form when it closes,
    ' and that activation must not start the rebuild (and its message) again.
    Private _rebuilding As Boolean

    ''' <summary>
    ''' The first activation only records _isLoaded and does not rebuild. Each later activation
    ''' reconnects, blanks a main-sheet range and the whole side sheet, resets the checkbox,
    ''' rebuilds the main sheet in the same order as OnFormLoad2, and finally copies the panel rows
    ''' if the box is checked.
    ''' </summary>
    Private Sub OnActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If _rebuilding Then Return
        If _isLoaded Then
            _rebuilding = True
            Try
                ConnectServer()
                ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(57809), ManifestDataHolder.GetString2(59018)).Value = ""
                ' The side sheet is emptied before the checkbox assignment below. If that
                ' assignment unchecks the box, the unchecked branch of HandleAiCheckChanged then
                ' scans rows that were just cleared.
                Excel_AI.ActiveSheet.UsedRange.Value = ""
                IncludeAdjustmentsCheck.Checked = ManifestKeyHolder.GetInt(34820) <> 0
                FormatReportSheet2()
                WriteExcelRows()
                FillFormulas(ManifestKeyHolder.GetInt(34824))
                ResetGrid(ManifestKeyHolder.GetInt(34828))
                ApplyCellFormats()
                ' The checkbox was reset above, so the copy only runs if the configured value
                ' leaves the box checked.
                If IncludeAdjustmentsCheck.Checked Then
                    CopyAiSheetToMain(sender, e)
                End If
            Catch ex As Exception
                Dim rs As DialogResult = MessageBox.Show(ExceptionFormatter.FormatMessage(ex))
            Finally
                ' The flag is cleared even after an error; otherwise every later activation would
                ' return at the first line and never rebuild again.
                _rebuilding = False
            End Try
        Else
            _isLoaded = ManifestKeyHolder.GetInt(34832) <> 0
        End If
    End Sub

    ''' <summary>
    ''' Writes the trimmed cmb_type text into one column of each main row in the configured range
    ''' and step. It stops at the first row whose key column is blank.
    ''' </summary>
    Private Sub RefreshCellTypes(ByVal sender As Object, ByVal e As System.EventArgs)
        For introw As Integer = ManifestKeyHolder.GetInt(34836) To ManifestKeyHolder.GetInt(34848) Step ManifestKeyHolder.GetInt(34844)
            If Trim(SessionState.Clean(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & introw).Value)) = "" Then
                Exit For
            End If
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44560) & introw).Value = Trim(cmb_type.Text)
        Next
    End Sub

    ''' <summary>
    ''' Holds two independent Try blocks. The first sets protection on each visible sheet from its
    ''' active cell; the second handles Ctrl+R. Errors in the first are swallowed, so Ctrl+R is
    ''' still handled after them.
    ''' </summary>
    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)

        Try
            ' Exit Sub leaves both blocks, so this key code and the case below also skip the
            ' Ctrl+R handling.
            If e.KeyCode = ManifestKeyHolder.GetInt(34852) Then
                Exit Sub
            End If
            If ExcelObj.ActiveCell.Column = ManifestKeyHolder.GetInt(34856) And e.KeyCode = ManifestKeyHolder.GetInt(34860) Then
                Exit Sub
            End If

            ' The three sheets are checked separately. Each visible sheet whose active cell
            ' matches gets its own sleep and SendKeys.
            If Excel_AI.Visible Then
                If Excel_AI.ActiveCell.Column = ManifestKeyHolder.GetInt(34864) Or Excel_AI.ActiveCell.Column = ManifestKeyHolder.GetInt(34868) Or Excel_AI.ActiveCell.Column = ManifestKeyHolder.GetInt(34872) Or Excel_AI.ActiveCell.Row = ManifestKeyHolder.GetInt(34876) Then
                    If Not Excel_AI.ActiveSheet.ProtectContents Then
                        SheetProtectionToggler.SetSheetFlag(Excel_AI.ActiveSheet, ManifestKeyHolder.GetInt(34880) <> 0)
                    End If
                    ' Sleep blocks the form's thread for the configured milliseconds. SendKeys
                    ' then sends a keystroke to the active window.
                    Threading.Thread.Sleep(ManifestKeyHolder.GetInt(34884))
                    SendKeys.Send(ManifestDataHolder.GetString2(58770))
                Else
                    SheetProtectionToggler.SetSheetFlag(Excel_AI.ActiveSheet, ManifestKeyHolder.GetInt(34888) <> 0)
                End If
            End If

            If ExcelObj.Visible Then
                If ExcelObj.ActiveCell.Column = ManifestKeyHolder.GetInt(34892) Or ExcelObj.ActiveCell.Column = ManifestKeyHolder.GetInt(34896) Or ExcelObj.ActiveCell.Column = ManifestKeyHolder.GetInt(34900) Or ExcelObj.ActiveCell.Column = ManifestKeyHolder.GetInt(34904) Or ExcelObj.ActiveCell.Column = ManifestKeyHolder.GetInt(34908) Or ExcelObj.ActiveCell.Column = ManifestKeyHolder.GetInt(34912) Or ExcelObj.ActiveCell.Row = ManifestKeyHolder.GetInt(34916) Then
                    If Not ExcelObj.ActiveSheet.ProtectContents Then
                        SheetProtectionToggler.SetSheetFlag(ExcelObj.ActiveSheet, ManifestKeyHolder.GetInt(34920) <> 0)
                    End If
                    Threading.Thread.Sleep(ManifestKeyHolder.GetInt(34924))
                    SendKeys.Send(ManifestDataHolder.GetString2(58770))
                Else
                    SheetProtectionToggler.SetSheetFlag(ExcelObj.ActiveSheet, ManifestKeyHolder.GetInt(34928) <> 0)
                End If
            End If

            If AxSpreadsheet1.Visible Then
                If AxSpreadsheet1.ActiveCell.Column = ManifestKeyHolder.GetInt(34932) Or AxSpreadsheet1.ActiveCell.Column = ManifestKeyHolder.GetInt(34936) Or AxSpreadsheet1.ActiveCell.Column = ManifestKeyHolder.GetInt(34940) Or AxSpreadsheet1.ActiveCell.Column = ManifestKeyHolder.GetInt(34944) Then
                    If Not AxSpreadsheet1.ActiveSheet.ProtectContents Then
                        SheetProtectionToggler.SetSheetFlag(AxSpreadsheet1.ActiveSheet, ManifestKeyHolder.GetInt(34948) <> 0)
                    End If
                    Threading.Thread.Sleep(ManifestKeyHolder.GetInt(34952))
                    SendKeys.Send(ManifestDataHolder.GetString2(58770))
                Else
                    SheetProtectionToggler.SetSheetFlag(AxSpreadsheet1.ActiveSheet, ManifestKeyHolder.GetInt(34956) <> 0)
                End If
            End If

        Catch ex As Exception
        End Try

        Try
            ' = binds tighter than And, so the test is Control held together with R.
            If e.Control And e.KeyCode = Keys.R Then
                Try

                    Dim intType As Integer
                    ' The 11 never survives, because both branches below overwrite it with the Val
                    ' of a setting.
                    intType = 11
                    If WebCombo1.Text = "Parent" Then
                        intType = Val(CType(AppSettings.DefaultDateFormat, String))
                    Else
                        intType = Val(CType(AppSettings.DefaultNumberFormat, String))
                    End If

                    ' A new dialog is created and stored in FormRegistry on each Ctrl+R.
                    FormRegistry.AddTrailFootNoteForm = New frm_AddTrailFootNote

                    Dim fnHeading As String
                    fnHeading = BuildFootNoteText(ExcelObj.ActiveCell, intType)

                    Dim fnValue As String
                    ' The lookup runs before the dialog to prefill its value. It runs again after
                    ' LoadDataTable so the result reflects what the dialog saved.
                    fnValue = LookupAmount(fnHeading)

                    FormRegistry.AddTrailFootNoteForm.SendOption(fnHeading, intType, ManifestDataHolder.GetString2(13180), fnValue, ManifestKeyHolder.GetInt(34972))

                    Dim rs As DialogResult = FormRegistry.AddTrailFootNoteForm.ShowDialog()
                    LoadDataTable()

                    fnValue = LookupAmount(fnHeading)

                    ' A blank result makes the cell black through MarkRangeFormat, and any other
                    ' result makes it red through ResetRangeFormat.
                    If Trim(fnValue) = "" Then
                        MarkRangeFormat(ExcelObj.ActiveCell)
                    Else
                        ResetRangeFormat(ExcelObj.ActiveCell)
                    End If

                Catch ex As Exception
                    Dim rs As DialogResult = MessageBox.Show(ExceptionFormatter.FormatMessage(ex))
                End Try
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Applies the configured underline style and red font to mark a cell that has a footnote
    ''' amount. Errors are ignored.
    ''' </summary>
    Private Sub ResetRangeFormat(ByVal rangeN As OWC11.Range)
        Try
            rangeN.Font.Underline = CType(ManifestKeyHolder.GetInt(34980), OWC11.XlUnderlineStyle)
            rangeN.Font.Color = Color.Red
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Applies the configured underline style and black font for a cell whose lookup came back
    ''' blank. Errors are ignored.
    ''' </summary>
    Private Sub MarkRangeFormat(ByVal rangeN As OWC11.Range)
        Try
            rangeN.Font.Underline = CType(ManifestKeyHolder.GetInt(34984), OWC11.XlUnderlineStyle)
            rangeN.Font.Color = Color.Black
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds the lookup key from the active cell's column label and row. The key is label part 0,
    ''' the separator, noteType, part 2, and RunScalarQuery of the row's key-column text, joined by
    ''' configured separators. An empty label returns "". A label with fewer than three parts throws
    ''' on index 2, which is caught and also returns "".
    ''' </summary>
    Private Function BuildFootNoteText(ByVal cell As OWC11.Range, ByVal noteType As Decimal) As String
        Dim strText As String
        Try
            strText = ""
            Dim iRow As Integer = cell.Row
            Dim iColumn As Integer = cell.Column
            Dim strTextfnCalled As String = GetColumnLabel(iColumn)
            Dim strTextfnCalled_arr() As String = strTextfnCalled.Split(New String() {ManifestDataHolder.GetString2(12799)}, StringSplitOptions.RemoveEmptyEntries)
            If strTextfnCalled_arr.Length = 0 Then
                Return ""
            End If
            strText = strTextfnCalled_arr(0) & ManifestDataHolder.GetString2(12799) & CStr(noteType) & ManifestDataHolder.GetString2(59025) & strTextfnCalled_arr(2) & ManifestDataHolder.GetString2(59025) & RunScalarQuery(SessionState.Clean(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & iRow).Value)) & ManifestDataHolder.GetString2(59028)
        Catch ex As Exception
            strText = ""
        End Try
        Return strText
    End Function

    ''' <summary>
    ''' Runs a scalar query for a row heading on _auxRemote. Single quotes are doubled, the SQL way
    ''' of writing a quote inside a quoted literal. A method named by a configured string is then
    ''' called late-bound on the result to split it, and two configured parts are joined with the
    ''' second passed through ParseAmount. Any failure, or an empty split, returns "".
    ''' </summary>
    Private Function RunScalarQuery(ByVal heading As String) As String
        Dim strResult As String
        Try
            Dim strSql As String = ManifestDataHolder.GetString2(59033) & Replace(heading, "'", "''") & ManifestDataHolder.GetString2(12688)
            Dim objValue As Object = _auxRemote.executeScalarNew(AppSettings.ReportSubtitle, strSql, AppSettings.LastMessage, Nothing)
            Dim strParts() As String = CType(CallByName(objValue, ManifestDataHolder.GetString2(59201), CallType.Method, New String() {ManifestDataHolder.GetString2(12799)}, CType(ManifestKeyHolder.GetInt(35064), StringSplitOptions)), String())
            If strParts.Length = 0 Then
                Return ""
            End If
            strResult = CStr(strParts(ManifestKeyHolder.GetInt(35068)) & ManifestDataHolder.GetString2(59025) & SessionState.ParseAmount(strParts(ManifestKeyHolder.GetInt(35072))))
        Catch ex As Exception
            strResult = ""
        End Try
        Return strResult
    End Function

    ''' <summary>
    ''' Picks the note type from WebCombo1 and sets a blank combo to "Parent" first. It then checks
    ''' columns 1 to the used count, capped at 7, against rows 1 to 4, and reds and underlines each
    ''' cell whose built key has a non-blank LookupAmount.
    ''' </summary>
    Private Sub UnderlineMismatchedCells()
        Try
            Dim index As Integer
            If WebCombo1.Text = "" Then
                WebCombo1.Text = "Parent"
                index = CInt(AppSettings.DefaultDateFormat)
            ElseIf WebCombo1.Text = "Parent" Then
                index = CInt(AppSettings.DefaultDateFormat)
            Else
                index = CInt(AppSettings.DefaultNumberFormat)
            End If

            Dim i As Integer
            For i = 1 To CInt(ExcelObj.ActiveSheet.UsedRange.Columns.Count)
                If i > 7 Then
                    Exit For
                End If
                Dim j As Integer
                For j = 1 To 4
                    ' The stop depends only on row j, so every column stops at the same first
                    ' blank row.
                    If SessionState.Clean(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & j).Value) = "" Then
                        Exit For
                    End If

                    Dim strTextfnCalled As String = GetColumnLabel(i)
                    Dim strTextfnCalled_arr() As String = strTextfnCalled.Split(New String() {ManifestDataHolder.GetString2(12799)}, StringSplitOptions.RemoveEmptyEntries)

                    If strTextfnCalled_arr.Length = 0 Then
                        ' This exits only the row loop, so the next column is still tried.
                        Exit For
                    End If
                    Dim strTextfnCalled1 As String = strTextfnCalled_arr(0) & ManifestDataHolder.GetString2(12799) & CStr(index) & ManifestDataHolder.GetString2(59025) & strTextfnCalled_arr(2) & ManifestDataHolder.GetString2(59025) & RunScalarQuery(SessionState.Clean(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & j).Value)) & ManifestDataHolder.GetString2(59028)
                    If Trim(LookupAmount(strTextfnCalled1)) <> "" Then
                        ' The column letter is Chr of a configured code plus i, so consecutive
                        ' values of i address consecutive letters.
                        ExcelObj.ActiveSheet.Range(Chr(ManifestKeyHolder.GetInt(35160) + i) & j).Font.Underline = CType(ManifestKeyHolder.GetInt(35164), OWC11.XlUnderlineStyle)
                        ExcelObj.ActiveSheet.Range(Chr(ManifestKeyHolder.GetInt(35168) + i) & j).Font.Color = Color.Red
                    End If
                Next
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Maps a column index, offset by a configured base, to one of 17 labels for offsets 0 to 16.
    ''' Any other column gives "", and callers split that into zero parts and stop.
    ''' </summary>
    Private Function GetColumnLabel(ByVal columnIndex As Integer) As String
        Dim strLabel As String
        Select Case columnIndex - ManifestKeyHolder.GetInt(35184)
            Case 0
                strLabel = ManifestDataHolder.GetString2(59212)
            Case 1
                strLabel = ManifestDataHolder.GetString2(59299)
            Case 2
                strLabel = ManifestDataHolder.GetString2(59424)
            Case 3
                strLabel = ManifestDataHolder.GetString2(59602)
            Case 4
                strLabel = ManifestDataHolder.GetString2(59719)
            Case 5
                strLabel = ManifestDataHolder.GetString2(59885)
            Case 6
                strLabel = ManifestDataHolder.GetString2(60023)
            Case 7
                strLabel = ManifestDataHolder.GetString2(60136)
            Case 8
                strLabel = ManifestDataHolder.GetString2(60278)
            Case 9
                strLabel = ManifestDataHolder.GetString2(60456)
            Case 10
                strLabel = ManifestDataHolder.GetString2(60588)
            Case 11
                strLabel = ManifestDataHolder.GetString2(60709)
            Case 12
                strLabel = ManifestDataHolder.GetString2(60855)
            Case 13
                strLabel = ManifestDataHolder.GetString2(61001)
            Case 14
                strLabel = ManifestDataHolder.GetString2(61155)
            Case 15
                strLabel = ManifestDataHolder.GetString2(61307)
            Case 16
                strLabel = ManifestDataHolder.GetString2(61479)
            Case Else
                strLabel = ""
        End Select
        Return strLabel
    End Function
#End Region

#Region "Backgroud Worker"
    ''' <summary>
    ''' Copies _reportSet into _depreciationTable and runs the same rebuild and optional copy as
    ''' OnActivated, without reconnecting or clearing. Errors are ignored.
    ''' </summary>
    Private Sub OnFormLoad2(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            _depreciationTable = _reportSet
            WriteExcelRows()
            FillFormulas(ManifestKeyHolder.GetInt(35188))
            ResetGrid(ManifestKeyHolder.GetInt(35192))
            ApplyCellFormats()
            If IncludeAdjustmentsCheck.Checked Then
                CopyAiSheetToMain(sender, e)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' DoWork runs on a worker thread, where InvokeRequired is true. SetupWorkbook is therefore
    ''' queued to the form's thread with BeginInvoke, and DoWork returns without waiting for it. The
    ''' Invoke path runs it synchronously when already on the form's thread.
    ''' </summary>
    Private Sub RunBackgroundWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bkw_FillData.DoWork
        If InvokeRequired Then
            Dim ar As IAsyncResult = BeginInvoke(New WorkerCallback(AddressOf SetupWorkbook))
            Exit Sub
        End If
        Dim o As Object = Invoke(New WorkerCallback(AddressOf SetupWorkbook))
    End Sub

    ''' <summary>
    ''' Runs on the thread that started the worker. It applies the same formatting and optional copy
    ''' as the timer path.
    ''' </summary>
    Private Sub OnBackgroundWorkCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bkw_FillData.RunWorkerCompleted
        ApplyCellFormats()
        If IncludeAdjustmentsCheck.Checked Then
            CopyAiSheetToMain(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Disables the timer first so the setup runs once per enable. SetupWorkbook then runs
    ''' synchronously, and formatting and the optional copy follow.
    ''' </summary>
    Private Sub OnTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        SetupWorkbook()
        ExcelObj.Visible = True
        SessionState.ToStr(ManifestDataHolder.GetString2(43812), ManifestKeyHolder.GetInt(35204), ManifestKeyHolder.GetInt(35208))
        ApplyCellFormats()
        SessionState.ToStr(ManifestDataHolder.GetString2(43812), ManifestKeyHolder.GetInt(35212), ManifestKeyHolder.GetInt(35216))
        If IncludeAdjustmentsCheck.Checked Then
            CopyAiSheetToMain(Nothing, Nothing)
        End If
        Try
            ' SplitterDistance throws when the value is outside the allowed range, for example on
            ' a container narrower than 300 pixels, so the error is ignored.
            SplitContainer1.SplitterDistance = SplitContainer1.Width - 300
        Catch ex As Exception
        End Try
        ' Set only after all the writes above, just before loading is marked finished.
        ExcelObj.EnableEvents = True
        SessionState.FinishLoading()
    End Sub
#End Region

#Region "Check Update Mode"
    ''' <summary>
    ''' Opens the connection and runs a non-query with result embedded in its text; callers pass 0
    ''' or 1. A non-blank LastMessage after the call is shown and ends the method, leaving ErrorText
    ''' and the menu unchanged. Otherwise result is stored as text in ErrorText and the main form's
    ''' menu is refreshed.
    ''' </summary>
    Private Sub ExecuteSaveCommand(ByVal result As Integer)
        _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetLocalServer(), ManifestKeyHolder.GetInt(35228))
        Dim iVal As Integer = CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(61627) & CStr(result) & ManifestDataHolder.GetString2(12688), AppSettings.LastMessage, Nothing))
        If Trim(AppSettings.LastMessage) <> "" Then
            Dim rs As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            Exit Sub
        End If
        AppSettings.ErrorText = CStr(result)
        FormRegistry.MainForm.ShowMenuFor2012(Nothing)
    End Sub

    Private Sub OnCheckBox1Changed(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        ' Without _isDirty, toggling the box sends nothing to the server.
        If _isDirty Then
            If CheckBox1.Checked Then
                ExecuteSaveCommand(1)
            Else
                ExecuteSaveCommand(0)
            End If
        End If
    End Sub
#End Region

End Class
