' Saves a typed-table grid from the form's spreadsheet control to the database and drives the
' sheet's hover help. SaveTypedTable first validates every filled row through ValidateAndFillCells
' and only then clears the stored rows for the year and report type and writes each cell back
' through stored procedures. RefreshSheetStatus reacts to selection changes with balloon and label
' hints, and PopupBalloon shows them. The class-level `_reportType`, `_convertedYear`,
' `_columnSpan` and `AppSettings.ScrollOffsetY` tie the two save passes together, so the year must
' be settled before either pass. Option Compare Text makes every `=` and `<>` between strings here
' case-insensitive.
Option Compare Text
Imports App

Partial Public Class Frm_FillTypedTable
    Inherits System.Windows.Forms.Form

    Private Sub SaveTypedTable(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        Try
            Dim i As Integer
            Dim d As Integer
            Dim pp As String
            Dim cc As Boolean = False

            Dim ff As Integer = 13

            ' The year code is left unchanged when the refresh mode is nonzero and the year box
            ' holds some other text.
            If _refreshMode = 0 Then
                _convertedYear = CInt(AppSettings.Original)
            ElseIf Trim(cmb_year.Text) = "Mar" Then
                _convertedYear = CInt(AppSettings.Original)
            ElseIf Trim(cmb_year.Text) = "" Then
                _convertedYear = CInt(AppSettings.Current)
            End If
            If _reportType = "FS_Supplier-on-Micro-Small-Enter" Then
                ' For this one report type, a failed scan blocks the save only when cell C2 is not
                ' blank.
                If Not ScanSpreadsheetCells() Then
                    If CStr(SessionState.Clean(ExcelObj.ActiveSheet.Range("C2").Value)) <> "" Then
                        Exit Sub
                    End If
                End If
            End If

            Dim yu As String
            Dim ep As Integer
            Dim ta As Integer
            Dim fieldName As String
            Dim bi As Integer

            ' The first pass validates before anything is deleted. It uses the row bound as it
            ' stood before this call, because the bound is recomputed only after the pass. A row
            ' counts as filled by column N, and an empty row ends the loop once the row reaches 8.
            For i = 5 To AppSettings.ScrollOffsetY
                If Len(SessionState.Clean(ExcelObj.ActiveSheet.Range(ColumnLetter(ff + 1) & i).Value)) > 0 Then
                    For d = 0 To _columnSpan + 1 Step 1
                        pp = ""
                        pp = StringConverter.ToText(ExcelObj.ActiveSheet.Range(ColumnLetter(ff + d) & i).Text)

                        If Not (pp = "" And ExcelObj.ActiveSheet.Range(ColumnLetter(ff + d) & "2").Font.Color = "Red") Then
                            If pp <> "" Then

                                ' A false result stops the save here, so the clearing procedure
                                ' has not yet run and the stored data stays as it was.
                                If Not ValidateAndFillCells(pp, ColumnLetter(ff + d), i) Then
                                    Exit Sub
                                End If

                            End If
                        End If

                    Next
                Else
                    If i >= 8 Then Exit For
                End If
            Next
            If UCase(_reportType).Contains(UCase("LineItem")) Then
                SaveRecord()
            End If

            Try
                ' The last row is taken from the digits after the final "$" in the used range
                ' address. For example, "$A$1:$Z$40" gives 40. If that cannot be parsed, the bound
                ' becomes 0 and the save loop below does no passes.
                AppSettings.ScrollOffsetY = CInt(CLng(Trim(ExcelObj.ActiveSheet.UsedRange.Address.Substring(ExcelObj.ActiveSheet.UsedRange.Address.LastIndexOf("$") + 1))))
            Catch ex As Exception
                AppSettings.ScrollOffsetY = 0
            End Try


            yu = ""
            _insertCommand = New OleDbCommand()
            Dim gjk As OleDbParameter
            _clearCommand = New OleDbCommand()
            Dim cq As OleDbParameter
            ep = 0
            ta = 0

            fieldName = ""
            bi = 11

            ' The year is appended to the command text, and the report type goes in as a
            ' parameter. All earlier rows for that pair are removed before the inserts, so a save
            ' replaces the stored table rather than merging into it.
            _clearCommand.CommandText = "usp_DeleteXbrlTypedTable " & _convertedYear
            _clearCommand.Parameters.Clear()
            cq = _clearCommand.Parameters.AddWithValue("@FieldListTypeCode", _reportType)

            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ";", AppPaths2.GetDbType(), 0)

            ' The status text is shown only when the delete reported no affected rows and the
            ' connection left a non-empty status.
            If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, _clearCommand.CommandText, AppSettings.ConnectionStatus, SessionState.GetCommandName(_clearCommand))) > 0 Or AppSettings.ConnectionStatus = "") Then
                Dim msg1 As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If


            ' The save pass starts at column K (bi = 11). Unlike the first pass, it walks columns
            ' 0 to `_columnSpan` without the extra column.
            For i = 5 To AppSettings.ScrollOffsetY
                If Len(CStr(SessionState.Clean(ExcelObj.ActiveSheet.Range(ColumnLetter(bi + 1) & i).Value))) > 0 Then
                    For d = 0 To _columnSpan Step 1
                        If TypeOf ExcelObj.ActiveSheet.Range(ColumnLetter(bi + d) & i).Value Is Double Or TypeOf ExcelObj.ActiveSheet.Range(ColumnLetter(bi + d) & i).Value Is Decimal Then
                            ' Numeric cells get special handling. A blank value is saved as "0".
                            ' Columns whose row-1 header contains B56 or B57 go through
                            ' NumberFormatter. All other numeric cells use Val on the displayed
                            ' text, so "12.50" is saved as "12.5".
                            If CStr(SessionState.Clean(ExcelObj.ActiveSheet.Range(ColumnLetter(bi + d) & i).Value)) = "" Then
                                yu = "0"
                            ElseIf UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(bi + d) & "1").Value)).Contains("B56") _
                                    Or UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(bi + d) & "1").Value)).Contains("B57") Then
                                Dim k As Double = CDbl(ExcelObj.ActiveSheet.Range(ColumnLetter(bi + d) & i).Value)
                                yu = NumberFormatter.FormatValue(k, "2")
                                If yu = "" Then
                                    yu = "0"
                                End If
                            Else
                                yu = CStr(Val(CStr(SessionState.Clean(ExcelObj.ActiveSheet.Range(ColumnLetter(bi + d) & i).Text))))
                            End If
                        Else
                            ' Non-numeric cells are saved as their value converted to text, and
                            ' blank results are skipped below.
                            yu = StringConverter.ToText(ExcelObj.ActiveSheet.Range(ColumnLetter(bi + d) & i).Value)
                        End If
                        If Len(CStr(SessionState.Clean(yu))) > 0 Then
                            ' The field name is the row's position, adjusted for the skipped rows
                            ' counted in `ta`, followed by "Cols" and the row-2 header of the
                            ' column. With no blank rows, row 5 gives 4. If row 6 is blank, `ta`
                            ' becomes 1 and row 7 gives 5.
                            Dim dt As Integer = i - ta - 1
                            fieldName = StringConverter.ToText(dt & "Cols" & ExcelObj.ActiveSheet.Range(ColumnLetter(bi + d) & "2").Value)
                            _insertCommand.CommandText = "usp_SaveXbrlTypedTable"
                            _insertCommand.Parameters.Clear()
                            gjk = _insertCommand.Parameters.AddWithValue("FieldName", fieldName)
                            gjk = _insertCommand.Parameters.AddWithValue("Value", yu)
                            gjk = _insertCommand.Parameters.AddWithValue("YearCode", _convertedYear)
                            gjk = _insertCommand.Parameters.AddWithValue("@FieldListTypeCode", _reportType)
                            ' The connection is re-initialised before every insert, just as it was
                            ' before the delete.
                            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ";", AppPaths2.GetDbType(), 0)
                            If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, _insertCommand.CommandText, AppSettings.ConnectionStatus, SessionState.GetCommandName(_insertCommand))) > 0 Then
                                ' The flag is overwritten on every insert, so it holds the outcome
                                ' of the last insert only.
                                cc = True
                            Else
                                cc = False
                                Dim msg1 As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                            End If

                        End If
                    Next
                    ep = ep + 1
                Else
                    If i >= 8 Then Exit For
                    ' Blank rows before row 8 raise `ta`, so later rows keep consecutive numbers
                    ' in their field names.
                    ta = ta + 1
                End If
            Next
            If cc = True Then
                Dim msg1 As DialogResult = MessageBox.Show("XBRL Data saved successfully.")
            End If
            ' The table menu is refilled whether or not the success message appeared, as long as
            ' no exception occurred.
            FormRegistry.LicenseConfig.FillTablemenu()
        Catch ex As Exception
            ' Any exception ends the save after its message, so SaveFlag stays unchanged.
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
        ' Runs only when the save above got through, not after an error or the early Exit Sub returns.
        AppSettings.SaveFlag = True
    End Sub
    ''' <summary>
    ''' Shows a fading balloon for 3000 ms near the mouse pointer. The position is converted to the
    ''' control's client coordinates, shifted right by `addXaXIS` and up by `addyaXIS`.
    ''' </summary>
    Public Sub PopupBalloon(ByVal _Message As String, _
             ByVal _Control As Control, _
             Optional ByVal _TipIcon As ToolTipIcon = ToolTipIcon.Info, _
             Optional ByVal _TipTitle As String = "Input Validation Error..!!", Optional ByVal addXaXIS As Integer = 20, Optional ByVal addyaXIS As Integer = 20)
        _helpToolTip.IsBalloon = True
        _helpToolTip.ToolTipTitle = _TipTitle
        _helpToolTip.ToolTipIcon = _TipIcon
        _helpToolTip.ShowAlways = False
        _helpToolTip.UseFading = True
        _helpToolTip.Show(_Message, _Control, _Control.PointToClient(MousePosition).X + addXaXIS, _Control.PointToClient(MousePosition).Y - addyaXIS, 3000)
    End Sub

    Private Sub RefreshSheetStatus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExcelObj.SelectionChange
        Try
            Dim cg As String
            Dim pp As String

            ' The first hint is optional. Any failure in the lookup or the balloon is swallowed,
            ' and the label and tooltip logic below still runs.
            cg = ReadCellText(ExcelObj.ActiveCell)
            pp = LookupName(cg)
            If pp <> "" Then

                PopupBalloon(pp, ExcelObj, ToolTipIcon.Info, "Information...")
            End If
        Catch ex As Exception
        End Try
        Try

            ' The label is reset and hidden on each selection change, and reappears only for a
            ' row-3 cell in the branch below.
            Label2.BackColor = Color.FromArgb(255, 255, 225)
            Label2.Text = ""
            Label2.Visible = False
            Label2.BringToFront()
            If CStr(sender) = "E-03" Then
                Dim m As String
                Dim ml As Point
                Dim va As String
                Dim bj() As String
                Dim bh As Integer
                If ExcelObj.ActiveCell.Row = 3 Then
                    Try
                        va = CStr(ExcelObj.ActiveCell.Value)
                        Dim sourceChars() As Char = {"!"c}
                        ' Row-3 text is split on "!" and rejoined with spaces, with a carriage
                        ' return after every second part. For example, "a!b!c" becomes " a b" + CR
                        ' + " c".
                        bj = va.Split(sourceChars)
                        For bh = 0 To bj.Length - 1
                            Label2.Text = Label2.Text & " " & TextConverter.Normalize(bj(bh))
                            If (bh + 1) Mod 2 = 0 Then
                                Label2.Text = Label2.Text & Chr(13)
                            End If
                        Next bh

                        If ExcelObj.ActiveCell.Value.Trim.ToUpper = UCase("Row validation successfully") And AppSettings.ReportType = 3 Then
                            Label2.Text = "To be clarified by the issuer as to what it constitutes as Other income"
                        End If
                        Label2.Visible = True
                        Label2.Refresh()
                        Label2.Location = Label2.Parent.PointToClient(MousePosition)
                    Catch ex As Exception

                    End Try
                End If
                ' The column letters come from the absolute address: "$C$5" becomes "C$5" and then
                ' "C". They are used to read that column's row-1 header as the tooltip title.
                m = ExcelObj.ActiveCell.Address(, , OWC11.XlReferenceStyle.xlA1).Substring(1)
                m = m.Substring(0, m.IndexOf("$"))

                ml = ExcelObj.PointToClient(MousePosition)
                Dim cm As String = CStr(SessionState.Clean(GetValidationMessage()))

                ' The success text appears as a tooltip only for report type 3. In every other
                ' case it is blanked.
                If cm = "Row validation successfully" AndAlso AppSettings.ReportType <> 3 Then
                    cm = ""
                End If

                If cm <> "" Then
                    TT_Sheet.Active = True
                    TT_Sheet.IsBalloon = False
                    TT_Sheet.ToolTipIcon = ToolTipIcon.Info
                    TT_Sheet.ToolTipTitle = StringConverter.ToText(ExcelObj.ActiveSheet.Range(m & "1").Value)
                    TT_Sheet.SetToolTip(ExcelObj, cm)
                    TT_Sheet.Show("", ExcelObj, ml)
                End If
            End If
        Catch ex As Exception
        End Try
        ' Row markers are applied on every selection change, since both blocks above swallow their
        ' errors.
        ApplyRowMarkers()
    End Sub
    ''' <summary>
    ''' Scans row 1 from column 2 to the stored row bound for the first "Masters" header, matched
    ''' case-insensitively. On the active row it writes that column's lookup value for key `e`, or
    ''' clears the cell when the lookup is blank. Errors are ignored.
    ''' </summary>
    Private Sub FindSheetByName(ByVal e As String)
        Try

            For i As Integer = 2 To AppSettings.ScrollOffsetY
                If UCase(CStr(SessionState.Clean(ExcelObj.Cells(1, i).Text))) = UCase("Masters") Then

                    If CStr(SessionState.Clean(AppSettings.LookupTable(e))) <> "" Then
                        ExcelObj.Cells(ExcelObj.ActiveCell.Row, i).Value = Trim(CStr(SessionState.Clean(AppSettings.LookupTable(e))))
                        Exit For
                    End If
                    ExcelObj.Cells(ExcelObj.ActiveCell.Row, i).Value = ""
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub

End Class
