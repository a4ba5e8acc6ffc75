' Loads a report from the remote server into the XBRL generation form, then pushes its stored
' values into date pickers, check boxes, text boxes, document-level properties and the
' CalendarTree grid. LoadDataTables builds the empty working tables, and it must run before
' LoadDataSets, which clears _contextTable's rows before fetching. LoadDataSets fills _dataSet and
' then calls ApplyDateSettings, but only when every fetch succeeded. LoadReportAndTree reads
' _dataSet too, so it needs a loaded _dataSet. Most errors are either shown in a message box or
' ignored, and LoadDataSets signals failure only through its False result.
Imports App
Imports RemoteClass
Imports WebControlCS

Partial Public Class frm_GenerateXml2011
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Switches all ten date pickers to Custom format with the same custom format string, so every
    ''' date that ApplyDateSettings places in them is displayed the same way; CustomFormat only
    ''' takes effect once Format is Custom.
    ''' </summary>
    Private Sub ConfigureDatePickers()
        dte_CStart.Format = DateTimePickerFormat.Custom
        dte_CStart.CustomFormat = ""
        dte_CEnd.Format = DateTimePickerFormat.Custom
        dte_CEnd.CustomFormat = ""
        dte_CMeetng.Format = DateTimePickerFormat.Custom
        dte_CMeetng.CustomFormat = ""
        dte_CClosureStart.Format = DateTimePickerFormat.Custom
        dte_CClosureStart.CustomFormat = ""
        dte_CClosureEnd.Format = DateTimePickerFormat.Custom
        dte_CClosureEnd.CustomFormat = ""
        dte_PStart.Format = DateTimePickerFormat.Custom
        dte_PStart.CustomFormat = ""
        dte_PEnd.Format = DateTimePickerFormat.Custom
        dte_PEnd.CustomFormat = ""
        dte_PMeetng.Format = DateTimePickerFormat.Custom
        dte_PMeetng.CustomFormat = ""
        dte_OStart.Format = DateTimePickerFormat.Custom
        dte_OStart.CustomFormat = ""
        dte_OEnd.Format = DateTimePickerFormat.Custom
        dte_OEnd.CustomFormat = ""
    End Sub
    ''' <summary>
    ''' Builds schema-only working tables: _contextTable with three text and three boolean columns,
    ''' DtDel with one of each, and dtRec. Clone copies the columns but no rows, so each snapshot
    ''' table starts empty with the same schema. AcceptChanges on a new table leaves no pending
    ''' changes, so rows added later are its only changes.
    ''' </summary>
    Private Sub LoadDataTables()
        Try
            _contextTable = New DataTable

            Dim dtCol1 As DataColumn = _contextTable.Columns.Add("cmb", GetType(String))
            Dim dtCol2 As DataColumn = _contextTable.Columns.Add("cmb1", GetType(String))
            Dim dtCol3 As DataColumn = _contextTable.Columns.Add("def", GetType(String))
            Dim dtCol8 As DataColumn = _contextTable.Columns.Add("chk", GetType(Boolean))
            Dim dtCol9 As DataColumn = _contextTable.Columns.Add("chk1", GetType(Boolean))
            Dim dtcol10 As DataColumn = _contextTable.Columns.Add("chk2", GetType(Boolean))

            _contextTable.AcceptChanges()

            _contextTableSnapshot = _contextTable.Clone()
            _contextTableSnapshot.AcceptChanges()

            'Delete
            DtDel = New DataTable
            Dim bcol1 As DataColumn = DtDel.Columns.Add("cmb", GetType(String))
            Dim vcol8 As DataColumn = DtDel.Columns.Add("chk", GetType(Boolean))
            DtDel.AcceptChanges()
            PrevDtDel = DtDel.Clone()
            PrevDtDel.AcceptChanges()
        Catch ex As Exception
            ' A failure in this first block is shown to the user, and the dtRec block below still
            ' runs.
            Dim msg As DialogResult = MessageBox.Show(ex.Message)
        End Try

        ' Any failure in this block is ignored, leaving dtRec built only as far as the failing
        ' step.
        Try
            dtRec = New DataTable

            Dim dtCol1 As DataColumn = dtRec.Columns.Add("cmb", GetType(String))
            Dim dtCol2 As DataColumn = dtRec.Columns.Add("INVLST", GetType(Boolean))
            Dim dtcol3 As DataColumn = dtRec.Columns.Add("CHK", GetType(Boolean))
            Dim dtCOl5 As DataColumn = dtRec.Columns.Add("NAME", GetType(String))
            Dim dtcol6 As DataColumn = dtRec.Columns.Add("PID", GetType(String))
            dtRec.AcceptChanges()

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns False if the connection or any fetch throws; _dataSet may then be partly filled and
    ''' ApplyDateSettings is skipped. Exceptions raised inside ApplyDateSettings are not caught here
    ''' and reach the caller.
    ''' </summary>
    Private Function LoadDataSets() As Boolean

        _contextTable.Rows.Clear()
        CalendarTree.Nodes.Clear()
        If Not AppSettings.IsOffline Then
            _currentPath = AppSettings.ReportFileName
        Else
            _currentPath = AppSettings.ReportBackupName
        End If
        ' String.Replace removes every occurrence of the user name from the chosen path, not just
        ' the first.
        _currentPath = _currentPath.Replace(AppSettings.UserName, "")

        Try
            ' The connection is initialised before any fetch, and every fetch below uses the same
            ' ReportSubtitle, LastMessage and _dataSet arguments.
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, _currentPath, common_base.GetConnStr, AppSettings.gv_passwd)
            _dataSet = New DataSet
            ' The table names passed in these calls are the names ApplyDateSettings later uses to
            ' look tables up, such as "ACT_VAL".
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, "SELECT * FROM XBRL_DOC", AppSettings.LastMessage, _dataSet, "XBRL_DOC")
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, "SELECT * FROM XBRL_COVER", AppSettings.LastMessage, _dataSet, "XBRL_COVER")
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, "SELECT * FROM XBRL_DOC_DATE ", AppSettings.LastMessage, _dataSet, "XBRL_DOC_DATE")
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, "SELECT * FROM XBRL_TOS", AppSettings.LastMessage, _dataSet, "XBRL_TOS")
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, "SELECT * FROM XBRL_DM_UNIT_MAP", AppSettings.LastMessage, _dataSet, "XBRL_DM_UNIT_MAP")

            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, "select * from ACT_LVL", AppSettings.LastMessage, _dataSet, "ACT_LVL")
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, "select * from ACT_VAL", AppSettings.LastMessage, _dataSet, "ACT_VAL")

            _masterTable = New DataTable
            ' ACT_VAL is fetched a second time into _masterTable, which is a table separate from
            ' the ACT_VAL table in _dataSet.
            _remoteServer.GetDataTable(AppSettings.ReportSubtitle, "select * from ACT_VAL", AppSettings.LastMessage, _masterTable, "ACT_VAL")

            ' _isFilling is cleared only when every fetch above succeeded.
            _isFilling = False
        Catch ex As Exception
            Return False
        End Try

        ApplyDateSettings()
        Return True

    End Function
    ''' <summary>
    ''' Copies stored dates and values from _dataSet into the form controls. This method only ever
    ''' checks controls; none is unchecked here, so state from an earlier load stays. When several
    ''' rows select the same picker, each one overwrites the last, so the last matching row wins.
    ''' </summary>
    Private Sub ApplyDateSettings()

        ' Only the first ACT_VAL row is read, so an empty table throws. Any text other than "True"
        ' leaves the box unchecked.
        If CStr(SessionState.Clean(_dataSet.Tables("ACT_VAL").Rows(0)(AppSettings.COLUMNNAME10))) = "True" Then
            YearOfOperationCheck.Checked = True
        Else
            YearOfOperationCheck.Checked = False
        End If

        ' Rows matching SECVAL hold start dates. HeadColA selects the picker: the current-period
        ' picker for DefaultDateFormat, the previous-period picker for DefaultNumberFormat, or the
        ' other picker for one less than DefaultNumberFormat.
        Dim rws() As DataRow = _dataSet.Tables(AppSettings.TBL4).Select(AppSettings.SECVAL)
        For k As Integer = 0 To rws.Length - 1
            Dim RowK As DataRow = DirectCast(rws(k), DataRow)
            Dim roundstr As String

            If CStr(SessionState.Clean(RowK(AppSettings.HeadColA))) = AppSettings.DefaultDateFormat Then
                dte_CStart.Checked = True
                dte_CStart.Value = UtilHelper.NumberToDate(CStr(SessionState.Clean(RowK(AppSettings.COLUMNNAME7))))
            ElseIf CStr(SessionState.Clean(RowK(AppSettings.HeadColA))) = AppSettings.DefaultNumberFormat Then
                dte_PStart.Checked = True
                dte_PStart.Value = UtilHelper.NumberToDate(CStr(SessionState.Clean(RowK(AppSettings.COLUMNNAME7))))
            Else
                roundstr = CStr(SessionState.Clean(RowK(AppSettings.HeadColA)))
                ' Val turns DefaultNumberFormat into a Double, subtracts one and formats the
                ' result back to text. If it were "2018", a row whose HeadColA is "2017" would
                ' match. Rows that match none of the three cases are ignored.
                If roundstr = (Val(AppSettings.DefaultNumberFormat) - 1).ToString() Then
                    dte_OStart.Checked = True
                    dte_OStart.Value = UtilHelper.NumberToDate(CStr(SessionState.Clean(RowK(AppSettings.COLUMNNAME7))))
                End If
            End If
        Next

        ' Same three-way choice as the start dates, applied to the end-date pickers for rows
        ' matching SECVAL1.
        Dim _rws() As DataRow = _dataSet.Tables(AppSettings.TBL4).Select(AppSettings.SECVAL1)
        For k As Integer = 0 To _rws.Length - 1
            Dim RowK As DataRow = _rws(k)
            Dim roundstr As String

            If CStr(SessionState.Clean(RowK(AppSettings.HeadColA))) = AppSettings.DefaultDateFormat Then
                dte_CEnd.Checked = True
                dte_CEnd.Value = UtilHelper.NumberToDate(CStr(SessionState.Clean(RowK(AppSettings.COLUMNNAME7))))
            ElseIf CStr(SessionState.Clean(RowK(AppSettings.HeadColA))) = AppSettings.DefaultNumberFormat Then
                dte_PEnd.Checked = True
                dte_PEnd.Value = UtilHelper.NumberToDate(CStr(SessionState.Clean(RowK(AppSettings.COLUMNNAME7))))
            Else
                roundstr = CStr(SessionState.Clean(RowK(AppSettings.HeadColA)))
                If roundstr = (Val(AppSettings.DefaultNumberFormat) - 1).ToString() Then
                    dte_OEnd.Checked = True
                    dte_OEnd.Value = UtilHelper.NumberToDate(CStr(SessionState.Clean(RowK(AppSettings.COLUMNNAME7))))
                End If
            End If
        Next

        ' Meeting dates have only a current and a previous picker, so rows with any other HeadColA
        ' are ignored.
        Dim __rws() As DataRow = _dataSet.Tables(AppSettings.TBL4).Select(AppSettings.SECVAL2)
        For k As Integer = 0 To __rws.Length - 1
            Dim RowK As DataRow = __rws(k)

            If CStr(SessionState.Clean(RowK(AppSettings.HeadColA))) = AppSettings.DefaultDateFormat Then
                dte_CMeetng.Checked = True
                dte_CMeetng.Value = UtilHelper.NumberToDate(CStr(SessionState.Clean(RowK(AppSettings.COLUMNNAME7))))
            ElseIf CStr(SessionState.Clean(RowK(AppSettings.HeadColA))) = AppSettings.DefaultNumberFormat Then
                dte_PMeetng.Checked = True
                dte_PMeetng.Value = UtilHelper.NumberToDate(CStr(SessionState.Clean(RowK(AppSettings.COLUMNNAME7))))
            End If
        Next

        ' Only the first row matching SECVAL3 is used, and the Select runs twice. An empty value
        ' leaves both controls unchanged.
        If _dataSet.Tables(AppSettings.TBL4).Select(AppSettings.SECVAL3).Length > 0 Then
            Dim RowK As DataRow = _dataSet.Tables(AppSettings.TBL4).Select(AppSettings.SECVAL3)(0)
            If CStr(SessionState.Clean(RowK(AppSettings.COLUMNNAME7))) <> "" Then

                CheckBox1.Checked = True
                txt_Srn1.Text = CStr(SessionState.Clean(RowK(AppSettings.COLUMNNAME7)))

            End If
        End If
        ' This branch also checks CheckBox1, so a non-empty value from either SECVAL3 or SECVAL4
        ' checks it.
        If _dataSet.Tables(AppSettings.TBL4).Select(AppSettings.SECVAL4).Length > 0 Then
            Dim RowK As DataRow = _dataSet.Tables(AppSettings.TBL4).Select(AppSettings.SECVAL4)(0)
            If CStr(SessionState.Clean(RowK(AppSettings.COLUMNNAME7))) <> "" Then

                CheckBox1.Checked = True
                txt_period.Text = CStr(SessionState.Clean(RowK(AppSettings.COLUMNNAME7)))

            End If
        End If

        ' The closure dates ignore HeadColA and always go to the current-period closure pickers,
        ' taken from the first matching row.
        If _dataSet.Tables(AppSettings.TBL4).Select(AppSettings.SECVAL5).Length > 0 Then
            Dim RowK As DataRow = _dataSet.Tables(AppSettings.TBL4).Select(AppSettings.SECVAL5)(0)
            If CStr(SessionState.Clean(RowK(AppSettings.COLUMNNAME7))) <> "" Then

                dte_CClosureStart.Checked = True
                dte_CClosureStart.Value = UtilHelper.NumberToDate(CStr(SessionState.Clean(RowK(AppSettings.COLUMNNAME7))))

            End If
        End If
        If _dataSet.Tables(AppSettings.TBL4).Select(AppSettings.SECVAL6).Length > 0 Then
            Dim RowK As DataRow = _dataSet.Tables(AppSettings.TBL4).Select(AppSettings.SECVAL6)(0)

            If CStr(SessionState.Clean(RowK(AppSettings.COLUMNNAME7))) <> "" Then

                dte_CClosureEnd.Checked = True
                dte_CClosureEnd.Value = UtilHelper.NumberToDate(CStr(SessionState.Clean(RowK(AppSettings.COLUMNNAME7))))

            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets indentation and tab settings and document-level properties from the first row of table
    ''' 20, then rebuilds CalendarTree from the cover rows in table 10. Both tables are read by
    ''' position, so this depends on the order of tables in _dataSet. The two parts are guarded
    ''' separately, so a failure in the first still lets the tree rebuild.
    ''' </summary>
    Private Sub LoadReportAndTree()

        dtRec.Rows.Clear()

        _columnIndexes = New ArrayList

        Dim i1 As Integer = _columnIndexes.BinarySearch(1)
        Dim i2 As Integer = _columnIndexes.BinarySearch(2)
        Dim i3 As Integer = _columnIndexes.BinarySearch(3)
        Dim i4 As Integer = _columnIndexes.BinarySearch(4)
        Dim i5 As Integer = _columnIndexes.BinarySearch(5)
        Dim i6 As Integer = _columnIndexes.BinarySearch(6)
        Dim i7 As Integer = _columnIndexes.BinarySearch(7)


        Try
            ' An empty table throws here; the message is shown and none of the properties below
            ' are assigned.
            Dim drDoc As DataRow = _dataSet.Tables(20).Rows(0)

            ' Val reads only a leading number and gives 0 for text with none. If no branch
            ' matches, IndentLevel and TabWidth keep their earlier values. Only IND_GEN_1 sets an
            ' IndentLevel other than INDAS.
            If Val(CStr(SessionState.Clean(drDoc(AppSettings.LvlRound)))) = AppSettings.IND_AS _
                    Or Val(CStr(SessionState.Clean(drDoc(AppSettings.LvlRound)))) = AppSettings.IND_CA _
                    Then
                AppSettings.IndentLevel = AppSettings.INDAS
                AppSettings.TabWidth = AppSettings.MOVAS
            ElseIf Val(CStr(SessionState.Clean(drDoc(AppSettings.LvlRound)))) = AppSettings.IND_ASCFY2016 Then
                AppSettings.IndentLevel = AppSettings.INDAS
                AppSettings.TabWidth = AppSettings.MOVAS
            ElseIf Val(CStr(SessionState.Clean(drDoc(AppSettings.LvlRound)))) = AppSettings.IND_AS_CFY2017 Then
                AppSettings.IndentLevel = AppSettings.INDAS
                AppSettings.TabWidth = AppSettings.BALGCFY2017

            ElseIf Val(CStr(SessionState.Clean(drDoc(AppSettings.LvlRound)))) = AppSettings.IND_AS_CFY2018 Then
                AppSettings.IndentLevel = AppSettings.INDAS
                AppSettings.TabWidth = AppSettings.BALGCFY2018

            ElseIf Val(CStr(SessionState.Clean(drDoc(AppSettings.LvlRound)))) = AppSettings.IND_NB_AS_CFY2018 Then
                AppSettings.IndentLevel = AppSettings.INDAS
                AppSettings.TabWidth = AppSettings.NB_6_BALGCFY2018

            ElseIf Val(CStr(SessionState.Clean(drDoc(AppSettings.LvlRound)))) = AppSettings.IND_GEN_1 Then
                AppSettings.IndentLevel = AppSettings.GENT2017
                AppSettings.TabWidth = AppSettings.GEN2017

            End If


            NameOfCompany = CStr(SessionState.Clean(drDoc(AppSettings.CmpnyNme)))

            CorporateIdentityNumber = CStr(SessionState.Clean(drDoc(AppSettings.Cinno)))

            PermanentAccountNumberOfEntity = CStr(SessionState.Clean(drDoc(AppSettings.Pan)))

            ' The seven address parts are joined in order with no separator between them, and
            ' empty parts add nothing. IIf evaluates both of its branches, so every column is read
            ' even when the part is empty.
            AddressOfRegisteredOfficeOfCompany = CStr(
                IIf(CStr(SessionState.Clean(drDoc(AppSettings.Add1))) <> "", CStr(SessionState.Clean(drDoc(AppSettings.Add1))) & "", "") &
                IIf(CStr(SessionState.Clean(drDoc(AppSettings.Add2))) <> "", CStr(SessionState.Clean(drDoc(AppSettings.Add2))) & "", "") &
                IIf(CStr(SessionState.Clean(drDoc(AppSettings.Add3))) <> "", CStr(SessionState.Clean(drDoc(AppSettings.Add3))) & "", "") &
                IIf(CStr(SessionState.Clean(drDoc(AppSettings.Add4))) <> "", CStr(SessionState.Clean(drDoc(AppSettings.Add4))) & "", "") &
                IIf(CStr(SessionState.Clean(drDoc(AppSettings.Add5))) <> "", CStr(SessionState.Clean(drDoc(AppSettings.Add5))) & "", "") &
                IIf(CStr(SessionState.Clean(drDoc(AppSettings.Add6))) <> "", CStr(SessionState.Clean(drDoc(AppSettings.Add6))), "") &
                IIf(CStr(SessionState.Clean(drDoc(AppSettings.Add7))) <> "", "" & CStr(SessionState.Clean(drDoc(AppSettings.Add7))), ""))

            ' Any WebCombo1 value other than Standalone gives ConsDocContent.
            ContentOfReport = CStr(IIf(WebCombo1.Value = AppSettings.Standalone, AppSettings.Standalone, AppSettings.ConsDocContent))

            ' Any CcDocClr value other than CoInd maps to SchIII.
            NatureOfReportStandaloneConsolidated = CStr(IIf(CStr(SessionState.Clean(drDoc(AppSettings.CcDocClr))) = AppSettings.CoInd, AppSettings.CoInd, AppSettings.SchIII))

            DescriptionOfPresentationCurrency = AppSettings.DesDefPresentationCurr

            ' Val then CInt rounds to the nearest integer, with ties going to the even number:
            ' "2.5" becomes 2.5, then 2. Non-numeric text gives 0.
            LevelOfRoundingUsedInFinancialStatements = CInt(Val(CStr(SessionState.Clean(drDoc(AppSettings.LvlRound)))))
            TypeOfIncomeStatement = CStr(SessionState.Clean(drDoc(AppSettings.IcDocClr)))
            TypeOfCashFlowStatement = CStr(SessionState.Clean(drDoc(AppSettings.CashFDocClr)))

        Catch ex As Exception
            Dim msg As DialogResult = MessageBox.Show(ex.Message)
        End Try

        Try
            CalendarTree.Nodes.Clear()
            ' CheckDt is replaced by a new, empty Hashtable on every rebuild.
            CheckDt = New Hashtable

            ' The filter wraps CnstrtsDs in single quotes. Table 10 is searched here and is also
            ' the table passed to PopulateTree.
            Dim dr_Def() As DataRow = _dataSet.Tables(10).Select(AppSettings.CoverName & "='" & AppSettings.CnstrtsDs & "'")

            For i As Integer = 0 To dr_Def.Length - 1

                Dim drNew As DataRow = dr_Def(i)
                Dim nd As AdvancedDataGridView.TreeGridNode = CalendarTree.Nodes.Add("")
                Dim t As AdvancedDataGridView.TreeGridNode = CalendarTree.Nodes(0)
                Dim tx As New TreeNode
                ' tx is never added to the tree. It only carries the title from the CHK column,
                ' trimmed by TrimAfterMarker, into the node's cell.
                tx.Text = TrimAfterMarker(drNew("CHK").ToString())
                tx.Tag = tx.Text
                ' The node's Tag is an ArrayList with the cmb value at index 0 and the AsType
                ' value at index 1.
                t.Tag = New ArrayList
                t.Tag.Add(drNew("cmb").ToString())
                t.Tag.Add(CStr(SessionState.Clean(drNew(AppSettings.AsType))))
                tx.Name = drNew("cmb").ToString()
                Try
                    ' Any failure to set the cell at index 3, for example in a grid with fewer
                    ' columns, is ignored.
                    t.Cells(3).Value = tx.Text
                Catch ex As Exception
                End Try


                t.ImageIndex = 0

                ' The CnstrtsSdln or CnstrtsCons key chosen from WebCombo1 is passed to
                ' PopulateTree. If WebCombo1 is neither Standalone nor Consolidated, PopulateTree
                ' is not called for the node.
                If WebCombo1.Value = AppSettings.Standalone Then
                    PopulateTree(drNew, t, _dataSet.Tables(10), AppSettings.CnstrtsSdln)
                ElseIf WebCombo1.Value = AppSettings.Consolidated Then
                    PopulateTree(drNew, t, _dataSet.Tables(10), AppSettings.CnstrtsCons)
                End If
            Next

            ' With no matching rows, there is no node to expand.
            If CalendarTree.Nodes.Count > 0 AndAlso CalendarTree.Nodes(0).Expand() Then

            End If

        Catch ex As Exception
            Dim msg As DialogResult = MessageBox.Show(ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Shortens a title only when modGlobal.itBeginsWith matches it against NameOfASIRistText;
    ''' otherwise the title is returned unchanged.
    ''' </summary>
    Private Function TrimAfterMarker(ByVal givenFullTitle As String) As String
        If modGlobal.itBeginsWith(givenFullTitle, AppSettings.NameOfASIRistText) = True Then
            ' InStr is 1-based and returns 0 when the opening marker is absent, and Left keeps
            ' that position plus one characters. With the marker found at position 5, the first 6
            ' characters are kept; with no marker, only the first character is kept.
            Return Microsoft.VisualBasic.Left(givenFullTitle, InStr(givenFullTitle, AppSettings.NameOfASIRistTextOpen) + 1)
        Else
            Return givenFullTitle
        End If
    End Function

End Class
