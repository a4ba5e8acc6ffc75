' Drives a form that fills a typed table shown in a spreadsheet control. On load it sets which
' controls are visible from the report type and loads the data in a fixed order. Ctrl+A opens a
' footnote dialog for the active cell and then reformats that cell. SaveRecord stores the monetary
' checkbox on the remote server and in AppSettings.WindowX, which the load step reads back.
' FillTableRows walks parent and child rows of the DOCTYP table depth-first and copies them into
' _dataTable.
Imports RemoteClass
Imports App

Partial Public Class Frm_FillTypedTable
    Inherits System.Windows.Forms.Form

    Private Sub ConfirmClose(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' 1 = 1 evaluates to True, so this is Dispose(True), run as the form closes.
        Me.Dispose(1 = 1)
    End Sub

    Private Sub HandleKeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+A opens the footnote dialog for the cell the user has selected.
        If e.Control = True And e.KeyCode = Keys.A Then
            Try
                Dim nType As Integer = 0
                ' Original is used when "Prior" is the chosen year or the year group is shown;
                ' otherwise Current.
                If cmb_year.Text = "Prior" Or grp_year.Visible = True Then
                    nType = AppSettings.Original
                Else
                    nType = AppSettings.Current
                End If

                FormRegistry.AddTrailFootNoteForm = New frm_AddTrailFootNote
                ' The key for the cell is its zero-based row index, then the value of the range
                ' named by its column letter, then _reportType; a cell in row 5 gives a key that
                ' starts with "4".
                Dim sRange As String = ReadCellText(ExcelObj.ActiveCell)
                ' The existing footnote is read before the dialog opens so the dialog can show it.
                Dim StrFoonote As String = LookupValue(sRange)
                FormRegistry.AddTrailFootNoteForm.SendOption(sRange, nType, "Typed_Table", StrFoonote, AddTrailFootNote.enmParaFrom.STATEMENTS)
                FormRegistry.AddTrailFootNoteForm.ShowDialog()
                ' The data table is reloaded before the second lookup so that it sees whatever the
                ' dialog saved.
                LoadDataTable()
                StrFoonote = LookupValue(sRange)
                ' With no footnote the cell goes back to black text; with a footnote it turns
                ' blue.
                If StrFoonote.Trim = "" Then
                    SetDoubleUnderline(ExcelObj.ActiveCell)
                Else
                    SetSingleUnderline(ExcelObj.ActiveCell)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Any error while formatting is ignored, so the Ctrl+A handler always goes on.
    ''' </summary>
    Private Sub SetSingleUnderline(ByVal oRange As OWC11.Range)
        Try
            oRange.Font.Underline = OWC11.XlUnderlineStyle.xlUnderlineStyleSingle
            oRange.Font.Color = Color.Blue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SetDoubleUnderline(ByVal oRange As OWC11.Range)
        Try
            oRange.Font.Underline = OWC11.XlUnderlineStyle.xlUnderlineStyleSingle
            oRange.Font.Color = Color.Black
        Catch ex As Exception
        End Try
    End Sub

    Private Function ReadCellText(ByVal oRange As OWC11.Range) As String
        Try
            Dim RowID As Integer = oRange.Row
            Dim ColIndex As Integer = oRange.Column - 1
            Dim rowIndex As Integer = RowID - 1
            ReadCellText = rowIndex.ToString & "" & ExcelObj.ActiveSheet.Range(ColumnLetter(1 + ColIndex) & "").Value & "" & _reportType
        Catch ex As Exception
            ' On any error the key is empty, and that empty key is then passed to LookupValue.
            ReadCellText = ""
        End Try
    End Function

    ''' <summary>
    ''' Maps 1 through 5 to "A" through "E"; for example 3 gives "C". Any other value, including 0
    ''' or a negative number, gives "A".
    ''' </summary>
    Private Function GetPeriodName(ByVal strCheck As Integer) As String
        If strCheck = 1 Then
            GetPeriodName = "A"
        ElseIf strCheck = 2 Then
            GetPeriodName = "B"
        ElseIf strCheck = 3 Then
            GetPeriodName = "C"
        ElseIf strCheck = 4 Then
            GetPeriodName = "D"
        ElseIf strCheck = 5 Then
            GetPeriodName = "E"
        Else
            GetPeriodName = "A"
        End If
    End Function

    ''' <summary>
    ''' Runs on Load. The two data loads come before RefreshSheetLayout, and visibility is set from
    ''' _reportType.
    ''' </summary>
    Private Sub RefreshFormState(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Joined here, after the designer's initial Checked value, so only the user's ticks run it.
        AddHandler chk_Applicable.CheckedChanged, AddressOf OnApplicableChanged
        ' In Notes mode the year is set directly to Original, and the year combo is left as it is.
        If _refreshMode = DocType.Notes Then
            _convertedYear = AppSettings.Original
        Else
            cmb_year.SelectedIndex = EnmFromYear.FromDei
        End If
        If _reportType = Codemodules.EMPLOYEEDETAILS Then
            Chk_monet.Visible = True
            ' A stored WindowX of 1, which SaveRecord writes, ticks the monetary box again.
            If AppSettings.WindowX = 1 Then
                Chk_monet.Checked = True
            End If
        Else
            Chk_monet.Visible = False
        End If
        If _reportType.ToUpper = UCase(Codemodules.ADDSchedule) Then
            Label1.Visible = True
        Else
            Label1.Visible = False
        End If

        lbl_Monetory.Text = "" & GetPeriodName(AppSettings.ItemCount) & ""
        Call LoadDataTable()
        Call LoadTableData()

        Call RefreshSheetLayout()
        _isApplicable = False
        ' The viewable range is built from the column letter at 1 + _columnSpan and the stored
        ' scroll offset; Val turns a non-numeric offset into 0.
        ExcelObj.ViewableRange = "" & ColumnLetter(1 + _columnSpan).ToString & "" & Val(AppSettings.ScrollOffsetY).ToString
        ' An empty report type also shows the director button.
        If (_reportType = Codemodules.PPED Or _reportType = Trim(Codemodules.PPEDND) Or _reportType = Trim(Codemodules.INVESTMENT_PROPERTYFORM) Or _reportType = Trim(Codemodules.GPP) Or _reportType = Codemodules.PPED Or _reportType = Codemodules.GID Or _reportType.ToUpper = UCase("")) Then
            btn_FillDirector.Visible = True
        Else
            btn_FillDirector.Visible = False
        End If
        If _reportType.ToUpper = UCase(Codemodules.NOTESONCSC) Or _reportType.ToUpper = UCase(Codemodules.RELATEDPARTY) Then
            ' The applicable checkbox appears only for the two note types, and only when the
            ' report type is not WORD.
            If AppSettings.ReportType <> Codemodules.WORD Then
                chk_Applicable.Visible = True
            Else
                chk_Applicable.Visible = False
            End If
        Else
            chk_Applicable.Visible = False
        End If
        If _reportType = Codemodules.BOARDOFDIRECTORS Then
            Button1.Visible = False
            Button2.Visible = False
        Else

            ' This branch only ever shows btn_AutoFill. For other report types the button keeps
            ' its designer visibility.
            If _reportType.Trim = Codemodules.ProductionData Or _reportType.Trim = Codemodules.EMPLOYEEDETAILS Or _reportType.Trim = Codemodules.BankData Or _reportType.Trim = Codemodules.OIFC Or _reportType.Trim = "" Then
                btn_AutoFill.Visible = True
            End If
        End If

    End Sub

    Private Sub SaveRecord()
        Dim nMonetary As Integer = 0
        If Chk_monet.Checked Then
            nMonetary = 1
        Else
            nMonetary = 0
        End If
        ' InitialiseConn runs before the Try, so any exception it throws goes to the caller.
        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, Application.StartupPath, 0)
        Try
            ' The status message is shown unless the call returned 1 and the status text is empty.
            If Not CBool(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, "" & nMonetary.ToString & "", AppSettings.ConnectionStatus, Nothing) = 1 And AppSettings.ConnectionStatus.Trim = "") Then
                MessageBox.Show(AppSettings.ConnectionStatus)
            End If
            ' WindowX is updated even after a status message. It is skipped only when an exception
            ' was thrown.
            AppSettings.WindowX = nMonetary
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each call overwrites _currentRecordId, so after the recursion it holds the last key visited.
    ''' The first error stops the whole fill, and that error is ignored.
    ''' </summary>
    Private Sub FillTableRows(ByVal RowCount As Integer)
        Try
            _currentRecordId = RowCount

            ' The id is compared as a quoted string against TYP_KEY.
            Dim foundrows() As System.Data.DataRow = _dataSet.Tables(DOCTYP).[Select]("TYP_KEY" & " ='" & _currentRecordId & "'", "")

            For Each dr1 As DataRow In foundrows
                ' No row keyed by this row's colname value means it has no children, so it is
                ' copied as a leaf.
                If _dataSet.Tables(DOCTYP).[Select]("TYP_KEY" & " ='" & dr1.Item(colname) & "'").Length = 0 Then
                    Dim dr As DataRow
                    dr = _dataTable.NewRow()
                    ' Inserting at Count - 1 keeps the table's last row at the end. With 3 rows,
                    ' the new row goes in at index 2, the count becomes 4, and the row is then
                    ' reached as Count - 2.
                    _dataTable.Rows.InsertAt(dr, _dataTable.Rows.Count() - 1)

                    _dataTable.Rows(_dataTable.Rows.Count() - 2).Item(colname) = dr1.Item(colname)
                    _dataTable.Rows(_dataTable.Rows.Count() - 2).Item("TYP_KEY") = dr1.Item("TYP_KEY")
                    _dataTable.Rows(_dataTable.Rows.Count() - 2).Item("TYP_DEFINITION") = dr1.Item("TYP_DEFINITION")
                    _dataTable.Rows(_dataTable.Rows.Count() - 2).Item("ELE_ID") = dr1.Item("ELE_ID")
                    _dataTable.Rows(_dataTable.Rows.Count() - 2).Item("VAL_ID") = dr1.Item("VAL_ID")
                    _dataTable.Rows(_dataTable.Rows.Count() - 2).Item(ColParent) = dr1.Item(ColParent)
                    _dataTable.Rows(_dataTable.Rows.Count() - 2).Item(ColExplicit) = dr1.Item(ColExplicit)
                Else
                    ' A row that has children is copied only when its member type cleans to
                    ' "Explicit". Its children are visited either way.
                    If SessionState.Clean(dr1.Item(TypeOfMember)) = "Explicit" Then
                        Dim dr As DataRow
                        dr = _dataTable.NewRow()
                        _dataTable.Rows.InsertAt(dr, _dataTable.Rows.Count() - 1)

                        _dataTable.Rows(_dataTable.Rows.Count() - 2).Item(colname) = dr1.Item(colname)
                        _dataTable.Rows(_dataTable.Rows.Count() - 2).Item("TYP_KEY") = dr1.Item("TYP_KEY")
                        _dataTable.Rows(_dataTable.Rows.Count() - 2).Item("TYP_DEFINITION") = dr1.Item("TYP_DEFINITION")
                        _dataTable.Rows(_dataTable.Rows.Count() - 2).Item("ELE_ID") = dr1.Item("ELE_ID")
                        _dataTable.Rows(_dataTable.Rows.Count() - 2).Item("VAL_ID") = dr1.Item("VAL_ID")
                        _dataTable.Rows(_dataTable.Rows.Count() - 2).Item(ColParent) = dr1.Item(ColParent)
                        _dataTable.Rows(_dataTable.Rows.Count() - 2).Item(ColExplicit) = dr1.Item(ColExplicit)
                    End If
                    ' Recursing with the child key puts descendants straight after their parent,
                    ' in depth-first order.
                    FillTableRows(dr1.Item(colname))
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
End Class
