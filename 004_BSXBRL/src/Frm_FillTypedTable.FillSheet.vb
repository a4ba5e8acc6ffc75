' Fills the active spreadsheet with rows read from a database when either fill button is clicked,
' and releases the spreadsheet when the form closes. The click handler picks one of two paths by
' _reportType. One path queries the company's FinancialPosition template database into
' _primaryDataSet. The other reads a note record for its RefID, then loads the matching datatype
' rows into _secondaryDataSet. Both paths walk the loaded rows in order, read a header cell in
' each of _columnSpan columns to decide which field goes there, and write a serial number beside
' each row.
Imports App

Partial Public Class Frm_FillTypedTable
    Inherits Form

    ''' <summary>
    ''' Only "PPE_Column" is compared without regard to case; the other report types must match
    ''' exactly, and any type not listed here or as "Typed" makes the click do nothing.
    ''' </summary>
    Private Sub FillTypedTable(sender As Object, e As EventArgs) Handles btn_FillDirector.Click, Btn_FillDir.Click
        If _reportType = "TAS" Or _reportType = "TFRS" Or _reportType = "SOCE" Or _reportType = "PPE_Line" Or UCase(_reportType) = UCase("PPE_Column") Then
            Try
                ' The selection ends at column 1 + _columnSpan on row AppSettings.ScrollOffsetY,
                ' so with _columnSpan = 3 it ends in ColumnLetter(4).
                ExcelObj.ActiveSheet.Range("", ColumnLetter(1 + _columnSpan) & AppSettings.ScrollOffsetY).Select()

                ' actRowIndex and serialNo both start at 1 and rise together once per data row, so
                ' the nth data row lands on sheet row n with serial n; minColIndex stays 1, so
                ' data columns start at ColumnLetter(2).
                Dim actRowIndex, minColIndex, serialNo As Integer
                actRowIndex = 1
                minColIndex = 1
                serialNo = 1
                ' A fresh DataSet on every click keeps rows from an earlier fill out of this one.
                _primaryDataSet = New DataSet
                Dim actTFS As String = ""
                If UCase(_reportType) = UCase("PPE_Column") Then
                    actTFS = ""
                Else
                    actTFS = ""
                End If

                ' The connection must be opened before GetDataSet, which reads through the same
                ' AppSettings.Connection; the file path is built from ConnectionString and
                ' CompanyId.
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "\Templates\FinancialPosition.mdb", Application.StartupPath, 48)
                _remoteServer.GetDataSet(AppSettings.Connection, actTFS, AppSettings.ConnectionStatus, _primaryDataSet, "")

                ' Each data row yields one sheet row; for each column the header text is
                ' upper-cased on both sides, so the match ignores case.
                For Each rowdt As DataRow In _primaryDataSet.Tables("").Rows
                    For iCol As Integer = 0 To _columnSpan - 1
                        ' The If/ElseIf chain stops at the first header that matches, so branch
                        ' order decides which field a column receives; this first branch accepts
                        ' the label with or without a leading asterisk.
                        If UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & Trim("")).Value)) = UCase("*Prefix:Elem_Element LabelToCopy") Or
                                UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & Trim("")).Value)) = UCase("Prefix:Elem_Element LabelToCopy") Then
                            ' The serial cell is rewritten once per matching column on the same
                            ' row, always with the same value.
                            ExcelObj.ActiveSheet.Range("" & actRowIndex.ToString()).Value = serialNo.ToString()
                            ' With a blank middle field the cell gets ref:refelement, e.g. ref "A"
                            ' and refelement "B" give "A:B".
                            If Len(Trim(CStr(rowdt("")))) = 0 Then
                                ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & actRowIndex.ToString()).Value = CStr(rowdt("ref")) & ":" & CStr(rowdt("refelement"))
                            ElseIf Len(Trim(CStr(rowdt("refelement")))) = 0 And Len(Trim(CStr(rowdt("")))) = 0 Then
                                ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & actRowIndex.ToString()).Value = CStr(rowdt("ref"))
                            Else
                                ' Otherwise all three fields are joined, e.g. "A", "M", "B" give
                                ' "A:M:B".
                                ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & actRowIndex.ToString()).Value = CStr(rowdt("ref")) & ":" & CStr(rowdt("")) & ":" & CStr(rowdt("refelement"))
                            End If
                        ElseIf UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & Trim("")).Value)) = UCase("") Or
                                UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & Trim("")).Value)) = UCase("") Then
                            ExcelObj.ActiveSheet.Range("" & actRowIndex.ToString()).Value = serialNo.ToString()
                            ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & actRowIndex.ToString()).Value = CStr(rowdt(""))
                        ElseIf UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & Trim("")).Value)) = UCase("") Or
                                UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & Trim("")).Value)) = UCase("") Then
                            ExcelObj.ActiveSheet.Range("" & actRowIndex.ToString()).Value = serialNo.ToString()
                            ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & actRowIndex.ToString()).Value = CStr(rowdt("refelement"))
                        ElseIf UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & Trim("")).Value)) = UCase("") Or
                                UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & Trim("")).Value)) = UCase("") Then
                            ExcelObj.ActiveSheet.Range("" & actRowIndex.ToString()).Value = serialNo.ToString()
                            ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & actRowIndex.ToString()).Value = CStr(rowdt("ref"))
                        ElseIf UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & Trim("")).Value)) = UCase("") Or
                                UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & Trim("")).Value)) = UCase("") Then
                            ExcelObj.ActiveSheet.Range("" & actRowIndex.ToString()).Value = serialNo.ToString()
                            ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & actRowIndex.ToString()).Value = rowdt("")
                        ElseIf UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & Trim("")).Value)) = UCase("") Or
                                UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & Trim("")).Value)) = UCase("") Then
                            ExcelObj.ActiveSheet.Range("" & actRowIndex.ToString()).Value = serialNo.ToString()
                            Try
                                ' The date is formatted with the current culture's short date
                                ' pattern; a failed conversion or cast writes the fallback value
                                ' instead of ending the whole fill.
                                ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & actRowIndex.ToString()).Value = DirectCast(WebControlCS.UtilHelper.ConvertToDate(rowdt("")), Date).ToShortDateString().Replace("", "")
                            Catch dateEx As Exception
                                ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & actRowIndex.ToString()).Value = ""
                            End Try
                        ElseIf UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & Trim("")).Value)) = UCase("") Or
                                UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & Trim("")).Value)) = UCase("") Then
                            ExcelObj.ActiveSheet.Range("" & actRowIndex.ToString()).Value = serialNo.ToString()
                            ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & actRowIndex.ToString()).Value = rowdt("")
                        ElseIf UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & Trim("")).Value)) = UCase("") Then
                            ExcelObj.ActiveSheet.Range("" & actRowIndex.ToString()).Value = serialNo.ToString()
                            ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & actRowIndex.ToString()).Value = rowdt("")
                        End If
                    Next iCol
                    ' Both counters advance even when no header matched, so such a row still uses
                    ' up a sheet row and a serial number.
                    serialNo += 1
                    actRowIndex += 1
                Next rowdt
            Catch ex As Exception
                ' Any failure, such as a connection error, a missing table or column, or a bad
                ' cast, stops the fill here; rows already written stay in the sheet.
                MessageBox.Show(ex.Message)
            End Try
        ElseIf _reportType = "Typed" Then
            Try
                ExcelObj.ActiveSheet.Range("", ColumnLetter(1 + _columnSpan) & AppSettings.ScrollOffsetY).Select()

                ' noteRefId links the note lookup to the datatype query that follows.
                Dim noteRefId, actRowIndex, minColIndex, serialNo As Integer
                noteRefId = 0
                actRowIndex = 1
                minColIndex = 1
                serialNo = 1
                Dim GroupTypeTFS As String
                Dim AppPathGroupType As String
                Dim GroupTypeSource As String
                Dim NoteQuery As String

                GroupTypeTFS = ""
                ' The database path is built under the application's startup folder.
                AppPathGroupType = Application.StartupPath & "" & GroupTypeTFS
                GroupTypeSource = "" & AppPathGroupType
                _secondaryDataSet = New DataSet
                ' The note query ends with CompanyName2, so which note is found depends on that
                ' setting.
                NoteQuery = "" & AppSettings.CompanyName2

                ' The connection must be initialised before either query below.
                _remoteServer.InitialiseConn(AppSettings.Connection, GroupTypeSource, Application.StartupPath, 49)
                _remoteServer.GetDataSet(AppSettings.Connection, NoteQuery, AppSettings.ConnectionStatus, _secondaryDataSet, "XBRLNote")
                ' Only the first note row's RefID is used; if the note query returns no rows,
                ' Rows(0) throws and the Catch reports it.
                noteRefId = CInt(_secondaryDataSet.Tables("XBRLNote").Rows(0).Item("RefID"))
                ' RefID is appended to the query text, and the result goes into the same data set
                ' under its own table name.
                _remoteServer.GetDataSet(AppSettings.Connection, "" & noteRefId, AppSettings.ConnectionStatus, _secondaryDataSet, "XBRLDatatype")

                ' This is the same row-by-row, column-by-column walk as the other path, with every
                ' value passed through SessionState.Clean before it is written.
                For Each rowdt As DataRow In _secondaryDataSet.Tables("XBRLDatatype").Rows
                    For iCol As Integer = 0 To _columnSpan - 1
                        If UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & Trim("")).Value)) = UCase("") Then
                            ExcelObj.ActiveSheet.Range("" & actRowIndex.ToString()).Value = serialNo.ToString()
                            ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & actRowIndex.ToString()).Value = SessionState.Clean(rowdt(""))
                        ElseIf UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & Trim("")).Value)) = UCase("") Then
                            ExcelObj.ActiveSheet.Range("" & actRowIndex.ToString()).Value = serialNo.ToString()
                            ' The two trimmed fields are joined with no separator between them.
                            ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & actRowIndex.ToString()).Value = Trim(SessionState.Clean(rowdt(""))) & Trim(SessionState.Clean(rowdt("")))
                        ElseIf UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & Trim("")).Value)) = UCase("") Then
                            ExcelObj.ActiveSheet.Range("" & actRowIndex.ToString()).Value = serialNo.ToString()
                            ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & actRowIndex.ToString()).Value = SessionState.Clean(rowdt(""))
                        ElseIf UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & Trim("")).Value)) = UCase("") Then
                            ExcelObj.ActiveSheet.Range("" & actRowIndex.ToString()).Value = serialNo.ToString()
                            ' CDbl throws on text that is not numeric, which ends the fill through
                            ' the Catch below.
                            ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & actRowIndex.ToString()).Value = "" & CDbl(SessionState.Clean(rowdt(""))).ToString("")
                        ElseIf UCase(CStr(ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & Trim("")).Value)) = UCase("") Then
                            ExcelObj.ActiveSheet.Range("" & actRowIndex.ToString()).Value = serialNo.ToString()
                            ExcelObj.ActiveSheet.Range(ColumnLetter(minColIndex + iCol + 1) & actRowIndex.ToString()).Value = SessionState.Clean(rowdt(""))
                        End If
                    Next iCol
                    ' Both counters advance once per data row, whether or not any column matched.
                    serialNo += 1
                    actRowIndex += 1
                Next rowdt
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' On close, sheet protection is turned off if it is on, and then ExcelObj is disposed, so the
    ''' sheet cannot be used after this.
    ''' </summary>
    Private Sub ReleaseSpreadsheet(sender As Object, e As EventArgs) Handles Me.FormClosed
        If ExcelObj.ActiveSheet.Protection.Enabled Then
            ExcelObj.ActiveSheet.Protection.Enabled = False
        End If
        ExcelObj.Dispose()
    End Sub

    ''' <summary>
    ''' Starts DownLoadFile.exe from the startup folder; if it fails to start, the error is
    ''' swallowed and nothing is reported.
    ''' </summary>
    Private Sub OpenDocument(sender As Object, e As EventArgs)
        Try
            Dim Shell As Process = Process.Start(Application.StartupPath & "\DownLoadFile.exe")
        Catch ex As Exception
        End Try
    End Sub

End Class
