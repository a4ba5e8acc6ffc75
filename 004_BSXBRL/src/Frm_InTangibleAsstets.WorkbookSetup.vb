' Picks a report view name from the provider setting, loads that view through the remote server
' into `_dataTable`, and looks up amount and description columns by row code. It also lays out the
' spreadsheet grid and writes remaining-balance amounts back to `View_p_14000`. `sendOption` must
' run before `LoadDataTable`, because the view name is concatenated into the query. The two lookup
' methods depend on `_dataTable` and on `WebCombo1.CodeId`. `PostBalances` reads row codes from
' `LookupData` and amounts from `_addedData` and `RemoteResult`, then issues six update statements
' in a fixed order.
Imports WebControl
Imports WebControlCS
Imports System.Data.OleDb
Imports RemoteClass
Imports App

Partial Public Class Frm_InTangibleAsstets
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The title stays unchanged when ProviderName matches none of the three values. LoadDataTable
    ''' then builds "Select * From  Order By col01", the error is shown and _dataTable keeps its
    ''' earlier value.
    ''' </summary>
    Sub sendOption()
        Try
            ' Each provider value maps to its own view, and `_reportTitle` holds the view name
            ' that later queries are built from.
            If AppSettings.ProviderName = "Web" Then
                _reportTitle = "View_p_14000s"
            ElseIf AppSettings.ProviderName = "Lot" Then
                _reportTitle = "View_p_14000"
            ElseIf AppSettings.ProviderName = "LocalsBase" Then
                _reportTitle = "View_p_14000_"
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LoadDataTable()
        Try
            ' The query text is built from `_reportTitle`, rows are sorted by `col01`, and the
            ' remote result passes through `DataSetCodec.DecompressDataTable` with argument 0
            ' before replacing `_dataTable`.
            Me._dataTable = WebControlCS.DataSetCodec.DecompressDataTable(_remoteServer.GetDataTableNew(AppSettings.Connection, "Select * From " & _reportTitle & " Order By col01", AppSettings.ConnectionStatus), 0)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns `col77` of the first row matching the code beyond the start index, passed through
    ''' `SessionState.Clean`. It returns "" when no row matches or anything throws, including when
    ''' `_dataTable` has not been loaded yet.
    ''' </summary>
    Private Function LookupAmount(rowCode As String) As String
        Try
            Dim vrsResult As String
            Dim startindex As Integer
            ' The start index comes from `AppSettings.Original` when `CodeId` is "1`, and from
            ' `AppSettings.Current` otherwise. `Val` reads leading digits, so "12abc" gives 12 and
            ' a non-numeric setting gives 0.
            If WebCombo1.CodeId = "1" Then
                startindex = CInt(Val(AppSettings.Original))
            Else
                startindex = CInt(Val(AppSettings.Current))
            End If

            ' With rowCode "A1" and a start index of 12, the filter is `col01 = 'A1' And
            ' col02>12`; only the first matching row is used.
            Dim drResult() As DataRow = _dataTable.Select("col01 = '" & SessionState.ToStr(rowCode) & "' And col02>" & startindex)
            If drResult.Length > 0 Then
                vrsResult = SessionState.Clean(drResult(0)("col77"))
            Else
                vrsResult = ""
            End If

            Return vrsResult
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Uses the same code and start-index filter as `LookupAmount`, but returns column `col79`
    ''' instead of `col77`.
    ''' </summary>
    Private Function LookupDescription(rowCode As String) As String
        Try
            Dim vrsResult As String
            Dim startindex As Integer
            If WebCombo1.CodeId = "1" Then
                startindex = CInt(Val(AppSettings.Original))
            Else
                startindex = CInt(Val(AppSettings.Current))
            End If

            Dim drResult() As DataRow = _dataTable.Select("col01 = '" & SessionState.ToStr(rowCode) & "' And col02>" & startindex)
            If drResult.Length > 0 Then
                vrsResult = SessionState.Clean(drResult(0)("col79"))
            Else
                vrsResult = ""
            End If

            Return vrsResult
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The steps must run in this order: the template sheet is copied before it is formatted and
    ''' filled, and the combo is set to index 0 before formulas and grid are reset for index 0. Any
    ''' exception stops the remaining steps silently.
    ''' </summary>
    Private Sub SetupWorkbook()
        Try
            Call CopyTemplateSheet()
            Call FormatReportSheet2()
            Call LayoutLabels()
            Call LoadWorkbookData()
            WebCombo1.SelectedIndex = 0
            Call FillFormulas(0)
            Call ResetGrid(0)
            ' `FormatReportSheet` already ran once inside `FormatReportSheet2`; it runs again here
            ' after the data and formulas are in place.
            Call FormatReportSheet()
            ' `CBool(0)` is False, so the group box is hidden and also sent behind the other
            ' controls.
            AiGroupBox.Visible = CBool(0)
            AiGroupBox.SendToBack()
            ExcelObj.Refresh()
        Catch ex As Exception
        Finally
            ' Runs whether setup succeeded or threw, so the cursor never stays in a busy state.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#Region "Remove Asset"
    ''' <summary>
    ''' Recomputes the `col77` and `col78` amounts on the `ap_Remaining` and `cp_Remaining` rows of
    ''' `View_p_14000`. The amounts are sums of start plus add or delete amounts taken from
    ''' `_addedData` and `RemoteResult`. A missing or unparsable value in `LookupData` throws before
    ''' any update is sent, and the error message is shown.
    ''' </summary>
    Private Sub PostBalances()
        Try
            ' Each named row's `col05` is parsed with `CDbl`, then `CInt`, so "14.0" becomes code
            ' 14. That code is then matched against `col02` in the other tables.
            Dim cp_Remaining As Integer = CInt(CDbl(LookupData.Tables(0).Select("col01 = 'cp_Remaining'")(0)("col05")))
            Dim cp_Start As Integer = CInt(CDbl(LookupData.Tables(0).Select("col01 = 'cp_Start'")(0)("col05")))
            Dim cp_Add As Integer = CInt(CDbl(LookupData.Tables(0).Select("col01 = 'cp_Add'")(0)("col05")))
            Dim ap_Remaining As Integer = CInt(CDbl(LookupData.Tables(0).Select("col01 = 'ap_Remaining'")(0)("col05")))
            Dim ap_Start As Integer = CInt(CDbl(LookupData.Tables(0).Select("col01 = 'ap_Start'")(0)("col05")))
            Dim ap_Delete As Integer = CInt(CDbl(LookupData.Tables(0).Select("col01 = 'ap_Delete'")(0)("col05")))

            Dim cp_StartPP As Double = 0
            Dim cp_AddPP As Double = 0
            Dim cp_StartPY As Double = 0
            Dim cp_AddPY As Double = 0
            Dim ap_StartPP As Double = 0
            Dim ap_DeletePP As Double = 0

            ' Amounts for `col77` come from `_addedData`. A code with no row contributes 0 to the
            ' sums.
            If _addedData.Tables(0).Select("col02 = " & cp_Start).Length > 0 Then
                cp_StartPP = ParseCellAmount(SessionState.Clean(_addedData.Tables(0).Select("col02 = " & cp_Start)(0)("col77")))
            Else
                cp_StartPP = 0
            End If

            If _addedData.Tables(0).Select("col02 = " & cp_Add).Length > 0 Then
                cp_AddPP = ParseCellAmount(SessionState.Clean(_addedData.Tables(0).Select("col02 = " & cp_Add)(0)("col77")))
            Else
                cp_AddPP = 0
            End If

            If _addedData.Tables(0).Select("col02 = " & ap_Start).Length > 0 Then
                ap_StartPP = ParseCellAmount(SessionState.Clean(_addedData.Tables(0).Select("col02 = " & ap_Start)(0)("col77")))
            Else
                ap_StartPP = 0
            End If

            If _addedData.Tables(0).Select("col02 = " & ap_Delete).Length > 0 Then
                ap_DeletePP = ParseCellAmount(SessionState.Clean(_addedData.Tables(0).Select("col02 = " & ap_Delete)(0)("col77")))
            Else
                ap_DeletePP = 0
            End If

            ' These first-pass amounts come from `RemoteResult` and feed the `cp_Remaining`
            ' `col78` update.
            If RemoteResult.Tables(0).Select("col02 = " & cp_Add).Length > 0 Then
                cp_AddPY = ParseCellAmount(SessionState.Clean(RemoteResult.Tables(0).Select("col02 = " & cp_Add)(0)("col77")))
            Else
                cp_AddPY = 0
            End If

            If RemoteResult.Tables(0).Select("col02 = " & cp_Start).Length > 0 Then
                cp_StartPY = ParseCellAmount(SessionState.Clean(RemoteResult.Tables(0).Select("col02 = " & cp_Start)(0)("col77")))
            Else
                cp_StartPY = 0
            End If

            Dim sqlstr As String = ""

            ' If the start and delete amounts parse to 1500 and 200, this sets `col77` to '1700'
            ' on the row whose `col02` equals `ap_Remaining`.
            sqlstr = "UPDATE t SET t.col77 = v.Amount FROM View_p_14000 t INNER JOIN (SELECT '" & ap_Remaining & "' AS col02, '" & (ap_StartPP + ap_DeletePP) & "' AS Amount) v ON t.col02 = v.col02"

            ' A message box appears when the call returns nonzero or `ConnectionStatus` is
            ' non-empty. The remaining statements still run afterwards.
            If Not CBool(_dataServer.ExecuteNonQueryNew(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, Nothing) = 0 And Trim(AppSettings.ConnectionStatus) = "") Then
                Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If

            sqlstr = "UPDATE t SET t.col77 = v.Amount FROM View_p_14000 t INNER JOIN (SELECT '" & cp_Remaining & "' AS col02, '" & (cp_StartPP + cp_AddPP) & "' AS Amount) v ON t.col02 = v.col02"

            If Not CBool(_dataServer.ExecuteNonQueryNew(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, Nothing) = 0 And Trim(AppSettings.ConnectionStatus) = "") Then
                Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If

            ' `col78` of the `ap_Remaining` row is written here and again by the later statement.
            ' When both succeed, the later value computed from `RemoteResult` is what remains.
            sqlstr = "UPDATE t SET t.col78 = v.Amount FROM View_p_14000 t INNER JOIN (SELECT '" & ap_Remaining & "' AS col02, '" & (cp_StartPP + cp_AddPP) & "' AS Amount) v ON t.col02 = v.col02"

            If Not CBool(_dataServer.ExecuteNonQueryNew(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, Nothing) = 0 And Trim(AppSettings.ConnectionStatus) = "") Then
                Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If

            sqlstr = "UPDATE t SET t.col78 = v.Amount FROM View_p_14000 t INNER JOIN (SELECT '" & cp_Remaining & "' AS col02, '" & (cp_StartPY + cp_AddPY) & "' AS Amount) v ON t.col02 = v.col02"

            If Not CBool(_dataServer.ExecuteNonQueryNew(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, Nothing) = 0 And Trim(AppSettings.ConnectionStatus) = "") Then
                Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If

            ' The same variables are reloaded from `RemoteResult`, replacing the `_addedData`
            ' values, for the final two updates.
            If RemoteResult.Tables(0).Select("col02 = " & cp_Start).Length > 0 Then
                cp_StartPP = ParseCellAmount(SessionState.Clean(RemoteResult.Tables(0).Select("col02 = " & cp_Start)(0)("col77")))
            Else
                cp_StartPP = 0
            End If

            If RemoteResult.Tables(0).Select("col02 = " & cp_Add).Length > 0 Then
                cp_AddPP = ParseCellAmount(SessionState.Clean(RemoteResult.Tables(0).Select("col02 = " & cp_Add)(0)("col77")))
            Else
                cp_AddPP = 0
            End If

            If RemoteResult.Tables(0).Select("col02 = " & ap_Start).Length > 0 Then
                ap_StartPP = ParseCellAmount(SessionState.Clean(RemoteResult.Tables(0).Select("col02 = " & ap_Start)(0)("col77")))
            Else
                ap_StartPP = 0
            End If

            If RemoteResult.Tables(0).Select("col02 = " & ap_Delete).Length > 0 Then
                ap_DeletePP = ParseCellAmount(SessionState.Clean(RemoteResult.Tables(0).Select("col02 = " & ap_Delete)(0)("col77")))
            Else
                ap_DeletePP = 0
            End If

            sqlstr = "UPDATE t SET t.col78 = v.Amount FROM View_p_14000 t INNER JOIN (SELECT '" & ap_Remaining & "' AS col02, '" & (ap_StartPP + ap_DeletePP) & "' AS Amount) v ON t.col02 = v.col02"

            If Not CBool(_dataServer.ExecuteNonQueryNew(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, Nothing) = 0 And Trim(AppSettings.ConnectionStatus) = "") Then
                Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If

            ' After the reload, `cp_StartPP + cp_AddPP` equals the `cp_StartPY + cp_AddPY` sum
            ' written earlier to the same cell.
            sqlstr = "UPDATE t SET t.col78 = v.Amount FROM View_p_14000 t INNER JOIN (SELECT '" & cp_Remaining & "' AS col02, '" & (cp_StartPP + cp_AddPP) & "' AS Amount) v ON t.col02 = v.col02"

            Dim result As Object = _dataServer.ExecuteNonQueryNew(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, Nothing)
            If Not CBool(result = 0 And Trim(AppSettings.ConnectionStatus) = "") Then
                Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If

        Catch ex As System.Exception
            ' Errors from the lookups, parsing, or the server call end the method here, and any
            ' updates already sent are not undone.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

#Region "Grid"
    ''' <summary>
    ''' Writes the six header labels in row 1, sets columns A to F to width 15, and styles the
    ''' header on `Excel_AI`'s active sheet, then fills the column F formulas.
    ''' </summary>
    Private Sub FormatReportSheet()
        Excel_AI.ActiveSheet.Range("A" & 1).Value = "Radif"
        Excel_AI.ActiveSheet.Range("B" & 1).Value = "Year"
        Excel_AI.ActiveSheet.Range("C" & 1).Value = Trim("Start_Stage")
        Excel_AI.ActiveSheet.Range("D" & 1).Value = Trim("Add_Stage")
        Excel_AI.ActiveSheet.Range("E" & 1).Value = Trim("Diven_Stage")
        Excel_AI.ActiveSheet.Range("F" & 1).Value = Trim("Total_Stage")

        For col As Integer = 1 To 6
            Excel_AI.ActiveSheet.Columns(col).ColumnWidth = 15
        Next

        Excel_AI.ActiveSheet.Range("A1", "F1").Interior.Color = "#D9D9D9"
        Excel_AI.ActiveSheet.Range("A1", "F1").Font.Name = "Tahoma"
        Excel_AI.ActiveSheet.Range("A1", "F1").Font.Size = 10
        Excel_AI.ActiveSheet.Range("A1", "F1").Font.Color = "Black"
        Excel_AI.ActiveSheet.Range("A1", "F1").RowHeight = 22
        Excel_AI.ActiveSheet.Range("A1", "F1").Borders.Color = RGB(0, 0, 0)
        Excel_AI.ActiveSheet.Range("A1", "F1").Cells.VerticalAlignment = OWC11.XlVAlign.xlVAlignCenter
        Excel_AI.ActiveSheet.Range("C" & 1).EntireColumn.WrapText = True
        Excel_AI.ActiveWindow.DisplayGridlines = False
        Excel_AI.ActiveWindow.DisplayColumnHeadings = False
        Excel_AI.ActiveWindow.FreezePanes = True
        Call FormatHeaderRows()
    End Sub

    ''' <summary>
    ''' Rows 2 through 20 get a formula in column F, so row 5 becomes `=C5+D5`; column E is not part
    ''' of the sum.
    ''' </summary>
    Private Sub FormatHeaderRows()
        For rowIndex As Integer = 2 To 20
            Excel_AI.ActiveSheet.Range("F" & rowIndex).Formula = "=C" & rowIndex & "+D" & rowIndex
            Excel_AI.ActiveSheet.Range("F" & rowIndex).Font.Name = "Tahoma"
        Next
    End Sub

    ''' <summary>
    ''' Formats `Excel_AI` through `FormatReportSheet`, then adds the column G header and restyles
    ''' A1:G1 on `ExcelObj`'s active sheet.
    ''' </summary>
    Private Sub FormatReportSheet2()
        ' The two `ToStr` calls sit outside the Try, so the second one runs even when formatting
        ' throws.
        SessionState.ToStr("FormatReportSheet2", 1, 0)
        Try
            Call FormatReportSheet()
            ExcelObj.ActiveSheet.Range("G" & 1).Value = "Remaining_date"
            ExcelObj.ActiveSheet.Range("G" & 1).EntireColumn.WrapText = True
            ExcelObj.ActiveSheet.Range("A1", "G1").Interior.Color = "#D9D9D9"
            ExcelObj.ActiveSheet.Range("A1", "G1").Font.Name = "Tahoma"
            ExcelObj.ActiveSheet.Range("A1", "G1").Font.Size = 10
            ExcelObj.ActiveSheet.Range("A1", "G1").Font.Color = "Black"
            ExcelObj.ActiveSheet.Range("A1", "G1").RowHeight = 22
            ExcelObj.ActiveSheet.Range("A1", "G1").Borders.Color = RGB(0, 0, 0)
            ExcelObj.ActiveSheet.Range("A1", "G1").Cells.VerticalAlignment = OWC11.XlVAlign.xlVAlignCenter
        Catch ex As Exception
        End Try
        SessionState.ToStr("FormatReportSheet2", 2, 0)
    End Sub
#End Region

    ''' <summary>
    ''' Returns "1" only for "true" in any case with surrounding spaces, such as " True ". Any other
    ''' text, or Nothing, returns Nothing.
    ''' </summary>
    Private Function ResolveStatus(value As String) As String
        Dim result As String = Nothing
        Dim key As String = Trim(UCase(value))
        If key = "TRUE" Then
            result = "1"
        End If
        Return result
    End Function

End Class
