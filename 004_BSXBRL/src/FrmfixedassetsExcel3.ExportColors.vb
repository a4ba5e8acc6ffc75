' Lets a user pick a reporting element in a particulars dialog and place its name in the active
' spreadsheet cell. Before writing, it checks column A, rows 3 to 70, for duplicates and conflicts
' and asks before going ahead. ExportFixedAssets and ApplyCellColors share one colouring rule: a
' row's column D turns pale green unless its label is a total for the statement named by
' _assetKey, in which case it turns white. setCellStateCode stores the active cell's row number in
' _currentRow. The spreadsheet event handlers turn off protection, reformat row 3 values through
' ParseCellValue and then call WriteSheetHeaders(1).
Imports System.Reflection
Imports App

Partial Public Class FrmfixedassetsExcel3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The whole body sits in a Try with an empty Catch. Any failure ends the method silently
    ''' without writing the cell, including a Select(...)(0) lookup that finds no row.
    ''' </summary>
    Private Sub ExportFixedAssets()

        Try
            Dim valuetoCompare As Decimal
            valuetoCompare = 0

            Dim LabelText As String = ""
            Dim LabelText1 As String = ""
            Dim btnclickcount As Integer = 3

            ' The dialog result itself is ignored; only AppSettings.SelectedName and SelectedCode
            ' are read afterwards. An empty SelectedName stops the method before any check or
            ' write.
            Dim T1 As DialogResult = New frm_Particulars().ShowDialog()

            If CStr(AppSettings.SelectedName) = "" Then

                Exit Sub

            End If

            Dim contextvalue As ArrayList = New ArrayList()

            ' Only rows 3 through 70 of column A are inspected, so names outside that range are
            ' never checked for duplicates.
            For btnclickcount = 3 To 70
                If Len(Trim(Common.CheckDBNull(ExcelObj.ActiveSheet.Range("a" & btnclickcount.ToString(), Missing.Value).Text))) > 0 Then

                    ' Both sides go through NormalizeText and Trim before comparing. A match
                    ' anywhere in the range ends the method without writing. The message appears
                    ' only when the active cell already holds that same text; otherwise the exit
                    ' is silent.
                    If Trim(CStr(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("a" & btnclickcount.ToString(), Missing.Value).Text)))) = Trim(CStr(NormalizeText(AppSettings.SelectedName))) Then
                        If ExcelObj.ActiveCell.Text = ExcelObj.ActiveSheet.Range("a" & btnclickcount.ToString(), Missing.Value).Text Then
                            Dim s1 As DialogResult = MessageBox.Show("This Element is Already selected", "XBRL", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        Exit Sub
                    End If

                    ' Every Table row whose GroupId equals the selected code is checked against
                    ' this sheet row. The LoadDropdownItems result is indexed at 1, 2 and 3 and
                    ' used as ExcelIds.
                    Dim dtContEntryusername As DataRow() = _reportData.Tables("Table").Select("GroupId=" & AppSettings.SelectedCode)
                    For Each drContEntryusername As DataRow In dtContEntryusername
                        contextvalue = LoadDropdownItems(CStr(ExcelObj.ActiveSheet.Range("a" & btnclickcount.ToString(), Missing.Value).Text))
                        ' valuetoCompare is the error_correction_api of the entry whose ExcelId is
                        ' contextvalue(2), converted through Double to Decimal.
                        valuetoCompare = CDec(CDbl(Common.CheckDBNull(_reportData.Tables("Table").Select("ExcelId=" & CInt(contextvalue(2)))(0)("error_correction_api"))))
                        LabelText = Common.CheckDBNull(_reportData.Tables("Table").Select("ExcelId=" & AppSettings.SelectedCode)(0)("Description")) & " - " & Common.CheckDBNull(_reportData.Tables("Table").Select("ExcelId=" & AppSettings.SelectedCode)(0)("Label"))
                        LabelText1 = Common.CheckDBNull(_reportData.Tables("Table").Select("ExcelId=" & CInt(contextvalue(3)))(0)("Description")) & " - " & Common.CheckDBNull(_reportData.Tables("Table").Select("ExcelId=" & CInt(contextvalue(3)))(0)("Label"))
                        ' Either the entry id itself or its error_correction_api can match. For
                        ' example, contextvalue(2) = 12 whose error_correction_api is 40, and a
                        ' group row with ElementId 40, triggers the prompt.
                        If CInt(contextvalue(2)) = CDbl(Common.CheckDBNull(drContEntryusername("ElementId"))) Or valuetoCompare = CDbl(Common.CheckDBNull(drContEntryusername("ElementId"))) Then
                            Dim v(4) As String
                            v(0) = "This Element and Value is Already defined below -"
                            v(1) = LabelText1
                            v(2) = "With Value -"
                            v(3) = LabelText
                            v(4) = "Do You Want To Bypass"
                            ' The method returns without writing unless Yes is clicked.
                            Dim s1 As DialogResult = MessageBox.Show(String.Join(Environment.NewLine, v), "XBRL", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            If s1 <> DialogResult.Yes Then
                                Exit Sub
                            End If
                        End If

                    Next

                    ' This second pass looks the other way. It takes the rows whose ExcelId is the
                    ' selected code and compares their own error_correction_api with
                    ' contextvalue(2). The labels swap places in this prompt relative to the first
                    ' one.
                    For Each drContEntrytitle As DataRow In _reportData.Tables("Table").Select("ExcelId=" & AppSettings.SelectedCode)
                        contextvalue = LoadDropdownItems(CStr(ExcelObj.ActiveSheet.Range("a" & btnclickcount.ToString(), Missing.Value).Text))

                        valuetoCompare = CDec(CDbl(Common.CheckDBNull(_reportData.Tables("Table").Select("ExcelId=" & CInt(contextvalue(2)))(0)("error_correction_api"))))
                        LabelText1 = Common.CheckDBNull(_reportData.Tables("Table").Select("ExcelId=" & AppSettings.SelectedCode)(0)("Description")) & " - " & Common.CheckDBNull(_reportData.Tables("Table").Select("ExcelId=" & AppSettings.SelectedCode)(0)("Label"))
                        LabelText = Common.CheckDBNull(_reportData.Tables("Table").Select("ExcelId=" & CInt(contextvalue(3)))(0)("Description")) & " - " & Common.CheckDBNull(_reportData.Tables("Table").Select("ExcelId=" & CInt(contextvalue(3)))(0)("Label"))
                        Dim LabelText2 As String = Common.CheckDBNull(_reportData.Tables("Table").Select("ExcelId=" & CInt(contextvalue(1)))(0)("Description")) & " - " & Common.CheckDBNull(_reportData.Tables("Table").Select("ExcelId=" & CInt(contextvalue(1)))(0)("Label"))
                        ' When the existing entry has a nonzero error_correction_api, the prompt
                        ' names that entry instead of contextvalue(3).
                        If valuetoCompare <> 0 Then
                            LabelText = Common.CheckDBNull(_reportData.Tables("Table").Select("ExcelId=" & valuetoCompare)(0)("Description")) & " - " & Common.CheckDBNull(_reportData.Tables("Table").Select("ExcelId=" & valuetoCompare)(0)("Label"))
                        End If

                        If CInt(contextvalue(2)) = CDbl(Common.CheckDBNull(drContEntrytitle("error_correction_api"))) Then
                            Dim v(4) As String

                            v(0) = "This Element and Value is Already defined below -"
                            v(1) = LabelText
                            v(2) = "With Value -"
                            v(3) = LabelText1
                            v(4) = "Do You Want To Bypass"

                            ' Same as above: returns unless Yes is clicked.
                            Dim s1 As DialogResult = MessageBox.Show(String.Join(Environment.NewLine, v), "XBRL", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            If s1 <> DialogResult.Yes Then
                                Exit Sub
                            End If

                        End If
                    Next
                End If
            Next

            ' Protection is turned off so the write can succeed, and it is not turned back on
            ' here.
            If ExcelObj.ActiveSheet.Protection.Enabled Then
                ExcelObj.ActiveSheet.Protection.Enabled = False
            End If

            ExcelObj.ActiveCell.Value = AppSettings.SelectedName
            Dim StrColIndex As String = ExcelObj.ActiveCell.Address(, , OWC11.XlReferenceStyle.xlA1, Missing.Value, Missing.Value)
            ' The A1 address has the form "$D$15". Dropping the first character leaves "D$15".
            Dim FCol As String = Mid(ExcelObj.ActiveCell.Address(, , OWC11.XlReferenceStyle.xlA1, Missing.Value, Missing.Value), 2)
            Dim match As Integer
            ' InStr finds the "$" at position 2, so Mid starts at 3 and yields "15". That number
            ' is the row whose column D is coloured below.
            match = CInt(Mid(FCol, InStr(FCol, "$") + 1))
            FCol = FctValue(FCol, 0, FCol.IndexOf("$"))
            ' This is the same rule as ApplyCellColors, applied only to the written row and tested
            ' against SelectedName. Labels pass through FunctionTxt.ReplaceText before comparing.
            ' When _assetKey matches neither statement, no colour changes.
            If Trim(_assetKey) = FunctionTxt.ReplaceText("BalanceSheet") Then
                If Trim(CStr(AppSettings.SelectedName)) <> CStr(FunctionTxt.ReplaceText("Total")) And Trim(CStr(AppSettings.SelectedName)) <> CStr(FunctionTxt.ReplaceText("Sub Total")) And Trim(CStr(AppSettings.SelectedName)) <> CStr(FunctionTxt.ReplaceText("Grand Total")) Then
                    ExcelObj.ActiveSheet.Range(("D" & match.ToString()), Missing.Value).Interior.Color = ColorTranslator.ToOle(Color.PaleGreen)
                Else
                    ExcelObj.ActiveSheet.Range(("D" & match.ToString()), Missing.Value).Interior.Color = ColorTranslator.ToOle(Color.White)
                End If
            ElseIf Trim(_assetKey) = FunctionTxt.ReplaceText("ProfitAndLoss") Then
                If Trim(CStr(AppSettings.SelectedName)) <> CStr(FunctionTxt.ReplaceText("Total Income")) And Trim(CStr(AppSettings.SelectedName)) <> CStr(FunctionTxt.ReplaceText("Total Expenses")) Then
                    ExcelObj.ActiveSheet.Range(("D" & match.ToString()), Missing.Value).Interior.Color = ColorTranslator.ToOle(Color.PaleGreen)
                Else
                    ExcelObj.ActiveSheet.Range(("D" & match.ToString()), Missing.Value).Interior.Color = ColorTranslator.ToOle(Color.White)
                End If
            End If
            ' The reset happens only on this success path. Each early Exit Sub, and any exception,
            ' leaves SelectedName set.
            AppSettings.SelectedName = ""

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Recolours every non-empty row from 3 to 70 using that row's own column A text.
    ''' </summary>
    Private Sub ApplyCellColors()
        For rowIndex As Integer = 3 To 70
            ' Unlike ExportFixedAssets, the length is tested without Trim. A cell holding only
            ' spaces counts as filled and, since its trimmed text matches no total label, turns
            ' pale green.
            If Len(ExcelObj.ActiveSheet.Range("a" & rowIndex.ToString(), Missing.Value).Text) > 0 Then
                If Trim(_assetKey) = FunctionTxt.ReplaceText("BalanceSheet") Then
                    If Trim(CStr(ExcelObj.ActiveSheet.Range("a" & rowIndex.ToString(), Missing.Value).Text)) <> CStr(FunctionTxt.ReplaceText("Total")) And Trim(CStr(ExcelObj.ActiveSheet.Range("a" & rowIndex.ToString(), Missing.Value).Text)) <> CStr(FunctionTxt.ReplaceText("Sub Total")) And Trim(CStr(ExcelObj.ActiveSheet.Range("a" & rowIndex.ToString(), Missing.Value).Text)) <> CStr(FunctionTxt.ReplaceText("Grand Total")) Then
                        ExcelObj.ActiveSheet.Range(("D" & rowIndex.ToString()), Missing.Value).Interior.Color = ColorTranslator.ToOle(Color.PaleGreen)
                    Else
                        ExcelObj.ActiveSheet.Range(("D" & rowIndex.ToString()), Missing.Value).Interior.Color = ColorTranslator.ToOle(Color.White)
                    End If
                ElseIf Trim(_assetKey) = FunctionTxt.ReplaceText("ProfitAndLoss") Then
                    If Trim(CStr(ExcelObj.ActiveSheet.Range("a" & rowIndex.ToString(), Missing.Value).Text)) <> CStr(FunctionTxt.ReplaceText("Total Income")) And Trim(CStr(ExcelObj.ActiveSheet.Range("a" & rowIndex.ToString(), Missing.Value).Text)) <> CStr(FunctionTxt.ReplaceText("Total Expenses")) Then
                        ExcelObj.ActiveSheet.Range(("D" & rowIndex.ToString()), Missing.Value).Interior.Color = ColorTranslator.ToOle(Color.PaleGreen)
                    Else
                        ExcelObj.ActiveSheet.Range(("D" & rowIndex.ToString()), Missing.Value).Interior.Color = ColorTranslator.ToOle(Color.White)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the active cell's A1 address and finds the first position, from 3 onward, where
    ''' FctValue's piece passes IsNumeric. It converts the text from there to the end into
    ''' _currentRow. If no position qualifies, or anything throws, _currentRow keeps its old value.
    ''' </summary>
    Public Sub setCellStateCode()
        Try
            Dim colVal As String
            Dim sheetObj As OWC11.Range
            sheetObj = ExcelObj.ActiveCell

            colVal = sheetObj.Address(, , OWC11.XlReferenceStyle.xlA1, Missing.Value)
            Dim i As Integer = 0
            ' The loop stops at the second-to-last character, since the last one alone is never
            ' the start of the row number.
            For i = 3 To (Len(colVal) - 1)
                Dim str As String
                str = FctValue(colVal, i, 1)
                If IsNumeric(str) Then
                    Dim objval As String = FctValue(colVal, i, (Len(colVal) - i))

                    _currentRow = CInt(objval)

                    Exit Sub
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' This private IsNumeric hides Visual Basic's own within the class. It returns True only when
    ''' CInt succeeds, so an empty string or a value beyond the Integer range gives False.
    ''' </summary>
    Private Function IsNumeric(ByVal obj As Object) As Boolean
        Dim blnRetVal As Boolean
        Try
            Dim intValue As Integer = CInt(obj)
            blnRetVal = True
        Catch ex As Exception
            blnRetVal = False
        End Try
        Return blnRetVal
    End Function

#Region "Cell State Coding Part"

    ''' <summary>
    ''' Runs on Shown rather than Load, so LayoutLabels executes after the form is first displayed.
    ''' </summary>
    Private Sub HandleFormLoad(sender As Object, e As EventArgs) Handles MyBase.Shown
        LayoutLabels()
    End Sub

    ''' <summary>
    ''' A mouse press and a release both call the key-down handler with Nothing as its event data,
    ''' so clicks run through the same path as key presses.
    ''' </summary>
    Private Sub HandleMouseDown(sender As Object, e As MouseEventArgs) Handles ExcelObj.MouseDown

        HandleSpreadsheetKeyDown(sender, Nothing)

    End Sub
    Private Sub HandleMouseUp(sender As Object, e As MouseEventArgs) Handles ExcelObj.MouseUp
        HandleSpreadsheetKeyDown(sender, Nothing)
    End Sub

#End Region
    ''' <summary>
    ''' Protection is turned off before ShowExcel is called with the spreadsheet control.
    ''' </summary>
    Private Sub OnRefreshClick(sender As Object, e As EventArgs) Handles btn_Reset.Click
        If ExcelObj.ActiveSheet.Protection.Enabled Then
            ExcelObj.ActiveSheet.Protection.Enabled = False
        End If
        ShowExcel(ExcelObj)
    End Sub
    ''' <summary>
    ''' After any spreadsheet command, five cells of row 3 are processed, starting at
    ''' CoreComponent.ColId(3).
    ''' </summary>
    Private Sub HandleCommandExecute(sender As Object, e As AxOWC11.ISpreadsheetEventSink_CommandExecuteEvent) Handles AxSpreadsheet1.CommandExecute
        Try
            If AxSpreadsheet1.ActiveSheet.Protection.Enabled Then
                AxSpreadsheet1.ActiveSheet.Protection.Enabled = False
            End If
            Dim columncount As Integer = 3
            For ToalCRCount As Integer = 0 To 4
                If CStr(AxSpreadsheet1.ActiveSheet.Range(CStr(CoreComponent.ColId(columncount)) & "3", Missing.Value).Text) <> "" Then
                    ' An error value is blanked. Continue For skips the increment at the loop's
                    ' end, so the column advances here instead.
                    If CStr(AxSpreadsheet1.ActiveSheet.Range(CStr(CoreComponent.ColId(columncount)) & "3", Missing.Value).Text) = "#DIV/0!" Then
                        AxSpreadsheet1.ActiveSheet.Range(CStr(CoreComponent.ColId(columncount)) & "3", Missing.Value).Value = ""
                        columncount = columncount + 1
                        Continue For
                    End If
                    ' The two formats differ only in the negative-number section, which shows two
                    ' decimals for modes 3 and 4 and one decimal otherwise.
                    If _assetMode = 3 Or _assetMode = 4 Then
                        AxSpreadsheet1.ActiveSheet.Range(CStr(CoreComponent.ColId(columncount)) & "3", Missing.Value).NumberFormat = ("#,##,##0.00_);(#,##,##0.00)")
                        ' The value is written back as a number; NumberFormat controls its display.
                        AxSpreadsheet1.ActiveSheet.Range(CStr(CoreComponent.ColId(columncount)) & "3", Missing.Value).Value = ParseCellValue(CStr(AxSpreadsheet1.ActiveSheet.Range(CStr(CoreComponent.ColId(columncount)) & "3", Missing.Value).Value))
                    Else
                        AxSpreadsheet1.ActiveSheet.Range(CStr(CoreComponent.ColId(columncount)) & "3", Missing.Value).NumberFormat = ("#,##,##0.00_);(#,##,##0.0)")
                        AxSpreadsheet1.ActiveSheet.Range(CStr(CoreComponent.ColId(columncount)) & "3", Missing.Value).Value = ParseCellValue(CStr(AxSpreadsheet1.ActiveSheet.Range(CStr(CoreComponent.ColId(columncount)) & "3", Missing.Value).Value))
                    End If
                End If
                columncount = columncount + 1
            Next
        Catch ex As Exception
        End Try
        ' This call sits outside the Try, so headers are rewritten even when the loop throws.
        WriteSheetHeaders(1)
    End Sub

    ''' <summary>
    ''' Both branches apply the same ParseCellValue conversion to the edited value, so _assetMode
    ''' does not change the result. WriteSheetHeaders(1) then runs regardless of errors.
    ''' </summary>
    Private Sub HandleEndEdit2(sender As Object, e As AxOWC11.ISpreadsheetEventSink_EndEditEvent) Handles AxSpreadsheet1.EndEdit
        Try
            If _assetMode = 3 Or _assetMode = 4 Then
                e.finalValue.Value = ParseCellValue(CStr(e.finalValue.Value))
            Else
                e.finalValue.Value = ParseCellValue(CStr(e.finalValue.Value))
            End If

        Catch ex As Exception
        End Try
        WriteSheetHeaders(1)
    End Sub

End Class
