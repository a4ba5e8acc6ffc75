' Event handlers for an OWC11 spreadsheet control on the tangible assets form. Cells are rewritten
' through ComputeAdjustedValue and given a number format that depends on _currentYear and the
' app's default date format. A Delete command clears the labels in column D and then rebuilds the
' grid and headers. Edits in rows 7 to 9 are passed through ComputeAdjustedValue, then copied and
' the step reset. Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text

Partial Public Class Frm_TangibleAsstets
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns sheet protection off and leaves it off, then rewrites every non-blank cell in rows 4
    ''' to 45 (skipping row 6) and columns D to AD. The Try has an empty Catch, so the first cell
    ''' that throws silently ends the pass and leaves later cells untouched.
    ''' </summary>
    Private Sub FormatCellGrid()
        Try
            If ExcelObj.ActiveSheet.Protection.Enabled Then
                ExcelObj.ActiveSheet.Protection.Enabled = False
            End If
            For row As Integer = 4 To 45 Step 1
                If row <> 6 Then
                    For col As Integer = 4 To 30 Step 1
                        Dim headerEmpty As Boolean = (ExcelObj.ActiveSheet.Rows.Item(6).Cells(col).Value = Nothing)
                        If CStr(ExcelObj.ActiveSheet.Rows.Item(row).Cells(col).Text) <> "" Then
                            ' A cell showing "-" is emptied rather than converted.
                            If CStr(ExcelObj.ActiveSheet.Rows.Item(row).Cells(col).Text) = "-" Then
                                ExcelObj.ActiveSheet.Rows.Item(row).Cells(col).Value = ""
                            ElseIf App.AppSettings.DefaultDateFormat = "dd/MM/yyyy" Then
                                ' Whole numbers are used only for years 2 and 3 under a dd/MM/yyyy
                                ' setting. For example, if ComputeAdjustedValue returns 1234.567,
                                ' the cell gets "1235" here and "1234.57" in the other branches.
                                If _currentYear = 2 Or _currentYear = 3 Then
                                    ExcelObj.ActiveSheet.Rows.Item(row).Cells(col).NumberFormat = "0"
                                    ExcelObj.ActiveSheet.Rows.Item(row).Cells(col).Value = Strings.Format(ComputeAdjustedValue(CStr(ExcelObj.ActiveSheet.Rows.Item(row).Cells(col).Value)), "0")
                                Else
                                    ExcelObj.ActiveSheet.Rows.Item(row).Cells(col).NumberFormat = "0.00"
                                    ExcelObj.ActiveSheet.Rows.Item(row).Cells(col).Value = Strings.Format(ComputeAdjustedValue(CStr(ExcelObj.ActiveSheet.Rows.Item(row).Cells(col).Value)), "0.00")
                                End If
                            Else
                                ExcelObj.ActiveSheet.Rows.Item(row).Cells(col).NumberFormat = "0.00"
                                ExcelObj.ActiveSheet.Rows.Item(row).Cells(col).Value = Strings.Format(ComputeAdjustedValue(CStr(ExcelObj.ActiveSheet.Rows.Item(row).Cells(col).Value)), "0.00")
                            End If
                        End If
                    Next
                End If
            Next

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Runs only for the Delete command. After the label reset, the grid is reformatted and the
    ''' headers are refilled with 0.
    ''' </summary>
    Private Sub OnCommandExecute2(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_CommandExecuteEvent) Handles ExcelObj.CommandExecute
        If e.command = OWC11.OCCommandId.ocCommandDelete Then
            ' Unless AiCheckBox is checked, D1 downward is cleared up to the first blank cell. For
            ' example, if D1 to D3 hold text and D4 is blank, only D1 to D3 are emptied. At most
            ' D1 to D7 are cleared.
            If False = AiCheckBox.Checked Then
                For row As Integer = 1 To 7 Step 1
                    If Trim(CStr(ExcelObj.ActiveSheet.Range("D" & row).Value)) = "" Then
                        Exit For
                    End If
                    ExcelObj.ActiveSheet.Range("D" & row).Value = ""
                Next
            End If
            FormatCellGrid()
            FillReportHeaders(0)
        End If
    End Sub

    Private Sub OnSpreadsheetChange(sender As System.Object, e As System.EventArgs)
        ' Sends every change event through HandleKeyDown, with Nothing in place of event
        ' arguments.
        HandleKeyDown(sender, Nothing)
    End Sub

    Private Sub HandleCellEndEdit(ByVal sender As System.Object, ByVal e As AxOWC11.ISpreadsheetEventSink_EndEditEvent) Handles ExcelObj.EndEdit
        Try
            ' Rows 7 to 9 only. Both year branches apply the same adjustment to the committed
            ' value before the sheet is copied and the step is reset to 0.
            If ExcelObj.ActiveCell.Row > 6 And ExcelObj.ActiveCell.Row < 10 Then

                If _currentYear = 2 Or _currentYear = 3 Then
                    e.finalValue.Value = ComputeAdjustedValue(CStr(e.finalValue.Value))
                Else
                    e.finalValue.Value = ComputeAdjustedValue(CStr(e.finalValue.Value))
                End If

                sheetcopy(ExcelObj)

                ResetStep(0)
            End If


            ' For D9, ActiveCell.Address gives "$D$9". Substring(1) leaves "D$9", and the text
            ' after "$" converts to irow = 9, so the check reads the edited cell's current text.
            If ExcelObj.ActiveCell.Row = 9 And ExcelObj.ActiveCell.Column = 4 Then
                Dim cmd As String = ExcelObj.ActiveCell.Address()
                Dim dtp As String = ExcelObj.ActiveCell.Address().Substring(1)
                Dim irow As Int32 = dtp.Substring(dtp.IndexOf("$") + 1)

                ' Under UNITS or UNITSPR, the edit is blanked unless the cell already holds one of
                ' the listed member names.
                If UCase(ReportName) = UCase("UNITS") Then
                    If Not (UCase(CStr(ExcelObj.ActiveSheet.Range("D" & irow).Text)) = UCase("cGROSSCARRYINGAMOUNTMember") Or UCase(CStr(ExcelObj.ActiveSheet.Range("D" & irow).Text)) = UCase("cACCUMULATEDDEPRECIATIONAmortisationAndImpairmentMember") Or UCase(CStr(ExcelObj.ActiveSheet.Range("D" & irow).Text)) = UCase("cNETCARRYINGAMOUNTMember")) Then
                        e.finalValue.Value = ""
                    End If
                ElseIf UCase(ReportName) = UCase("UNITSPR") Then
                    If Not (UCase(CStr(ExcelObj.ActiveSheet.Range("D" & irow).Text)) = UCase("cCARRYINGAMOUNTATBEGINNINGMember") Or UCase(CStr(ExcelObj.ActiveSheet.Range("D" & irow).Text)) = UCase("cCARRYINGAMOUNTATENDMember")) Then
                        e.finalValue.Value = ""
                    End If
                End If


            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnSheetActivated(sender As Object, e As System.EventArgs)

    End Sub

    Private Sub SaveWorkbook()
        Try
            ' The sheet's XML is kept before exporting and restored afterwards, so saving to
            ' TangibleAssets.xls in the startup folder leaves the on-screen sheet as it was. Any
            ' failure is shown in a message box.
            Dim xmlData As String = ExcelObj.XMLData
            ExcelObj.Export(Application.StartupPath & "\TangibleAssets.xls")
            ExcelObj.XMLData = xmlData
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub OnKeyDown(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_KeyDownEvent) Handles ExcelObj.KeyDown
        If ExcelObj.ActiveCell.Row <> 1 Then
            Try

                ' The key codes are Enter (13), Tab (9) and the four arrow keys (37 to 40). Escape
                ' is 27.
                If e.keyCode = 13 Or e.keyCode = 9 Or e.keyCode = 37 Or e.keyCode = 38 Or e.keyCode = 39 Or e.keyCode = 40 Then
                    If ExcelObj.ActiveCell.Row > 6 And ExcelObj.ActiveCell.Row < 10 And ExcelObj.ActiveCell.Column > 2 And CStr(ExcelObj.ActiveCell.Value) <> "" Then
                    End If

                End If
                If ExcelObj.ActiveCell.Row = 1 Then
                    ExcelObj.ActiveSheet.Protection.Enabled = True
                End If

                If e.keyCode = 27 And ExcelObj.ActiveCell.Row = 1 Then
                    ExcelObj.ActiveSheet.Protection.Enabled = True
                End If
            Catch ex As Exception
            End Try

        End If
    End Sub

End Class
