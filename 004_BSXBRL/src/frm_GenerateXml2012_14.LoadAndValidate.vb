' Loads the report model from a remote server, checks the period and meeting dates entered on the
' form, builds the in-memory tables used for generation and fills the taxonomy tree grid. GetData
' fills ModelDataSet. LoadTaxonomyTree, RowHasMarker and RowHasMarkerInParents then read that
' dataset through its table-map table. LoadTaxonomyTree calls BuildDataTables first, so the
' working tables and node lookups are recreated on every load. ValidateInputs stops at the first
' failed rule: it shows a message, passes the offending picker to SelectControlText and returns
' False. SetDefaultDates seeds every date picker from year values held in application settings.
Imports System.IO
Imports System.Text
Imports Brasatia.CGST.DALC.DataAccess
Imports WebControlCS
Imports App
Imports AdvancedDataGridView
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class frm_GenerateXml2012_14
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When this box is unchecked, ValidateInputs also checks the previous and comparative period
    ''' dates. When it is checked, those checks are skipped.
    ''' </summary>
    Public WithEvents YearOfOperationCheckBox As System.Windows.Forms.CheckBox
    Public WithEvents txt_Prec As Microsoft.Web.WebUtil.WebTextBox
    ''' <summary>
    ''' Declared WithEvents so that Handles clauses can bind to events raised by this Excel
    ''' application instance.
    ''' </summary>
    Private WithEvents ExcelApp As Excel.Application

    ''' <summary>
    ''' Adds five columns to ReportStateOne.ReportPublicTable. Four are typed System.String and one
    ''' takes a type resolved at run time from a stored type name. DataColumnCollection.Add throws
    ''' DuplicateNameException when a name already exists, so the method can run only once per table
    ''' instance.
    ''' </summary>
    Private Function ValidateColumns() As Boolean
        Dim amt As DataColumn = ReportStateOne.ReportPublicTable.Columns.Add(ManifestDataHolder.GetString2(12515), Type.GetType("System.String"))
        Dim gst_vch_sumy As DataColumn = ReportStateOne.ReportPublicTable.Columns.Add(ManifestDataHolder.GetString2(12557), Type.GetType("System.String"))
        Dim gst_vch_dtl As DataColumn = ReportStateOne.ReportPublicTable.Columns.Add(ManifestDataHolder.GetString2(12574), Type.GetType("System.String"))
        Dim gst_sygnd_by As DataColumn = ReportStateOne.ReportPublicTable.Columns.Add(ManifestDataHolder.GetString2(12589), Type.GetType(ManifestDataHolder.GetString2(12600)))
        Dim gst_sygnd_dte As DataColumn = ReportStateOne.ReportPublicTable.Columns.Add(ManifestDataHolder.GetString2(12625), Type.GetType("System.String"))
    End Function

    Public Sub GetData()
        Try
            ' This call gives ModelDataSet its first value. If InitialiseConn or either remote
            ' fetch throws, the dataset keeps this value because the exception is caught below.
            ModelDataSet = GetAllTable()

            ' Opens the remote connection with the report file path built from ReportFileName plus
            ' InputFile. It must run before any other _remoteServer call in this method.
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetAppPath(), DataDictionary.PortNumber)
            ' XBRL.Type picks the transport. The OutlookEmail path returns a DataSet directly. The
            ' other path returns compressed data that DataSetCodec decompresses, with PortNumber
            ' passed as its second argument.
            If XBRL.Type = DataDictionary.OutlookEmail Then
                ModelDataSet = _remoteServer.GetGenerateDataSet(AppSettings.ReportSubtitle, AppSettings.LastMessage)
            Else
                ModelDataSet = DataSetCodec.DecompressDataSet(_remoteServer.GetGenerateData(AppSettings.ReportSubtitle, AppSettings.LastMessage), DataDictionary.PortNumber)
            End If
            ' LastMessage is passed into the remote calls. If it is non-blank afterwards, it is
            ' shown as an error, but the dialog result is not acted on and loading continues.
            If NullToBlank(AppSettings.LastMessage) <> "" Then
                Dim msg As MsgBoxResult = ErrorMessage(AppSettings.LastMessage)
            End If

            ' The taxonomy table is fetched and decompressed on its own, then keyed on DSM_ID
            ' before it is merged into the dataset's child table.
            Dim dt_Data As DataTable = DataSetCodec.DecompressDataTable(_remoteServer.GetDataTableNew(AppSettings.ReportSubtitle, DataDictionary.Taxonomy, AppSettings.LastMessage), DataDictionary.PortNumber)
            CreatePrimaryKey(dt_Data, DataDictionary.DSM_ID)
            ' The validation table is removed before the cleaning. Both steps are skipped when the
            ' dataset has no validation table.
            If ChildTableExist(GetDsChildTable(ModelDataSet), DataDictionary.ValidationTable) Then
                DataTableRemover.Remove(GetDsChildTable(ModelDataSet).Tables, DataDictionary.ValidationTable)
                TableCleaner.Clean(ModelDataSet)
            End If
            ' dt_Data is added after the removal and cleaning steps, so TableCleaner.Clean never
            ' sees it.
            AddTableToDataSet(GetDsChildTable(ModelDataSet), dt_Data)
            SessionState.Prepare(ModelDataSet, "")
        Catch ex As Exception
        End Try
        ' This call sits outside the Try, so LoadReportPeriod runs whether or not any step above
        ' threw.
        LoadReportPeriod()
    End Sub

    ''' <summary>
    ''' Replaces _columnIndexes with a new list on every call. The order of the Add calls fixes each
    ''' position: ArrayList.Add returns the new index, so the index column constant lands at 0, the
    ''' FY column at 1 and Column10 at 11.
    ''' </summary>
    Private Sub LoadColumnIndexes()
        _columnIndexes = New ArrayList
        Dim vid_rnme As Integer = _columnIndexes.Add(GenerateXmlTaxoMapIndexRwsIndxCol)
        Dim shtnm_rnme As Integer = _columnIndexes.Add(GenerateXmlTaxoMapIndexFYCol)
        Dim elwoehdr_rnme As Integer = _columnIndexes.Add(GenerateXmlTaxoMapIndexColumnCol)
        Dim rowno_rnme As Integer = _columnIndexes.Add(GenerateXmlTaxoMapIndexColumn2Col)
        Dim elwhdr_rnme As Integer = _columnIndexes.Add(GenerateXmlTaxoMapIndexColumn3Col)
        Dim usr_vid_rnme As Integer = _columnIndexes.Add(GenerateXmlTaxoMapIndexColumn4Col)
        Dim DstCtrctDimMmbr_rnme As Integer = _columnIndexes.Add(GenerateXmlTaxoMapIndexColumn5Col)
        Dim upprhdrassctd_rnme As Integer = _columnIndexes.Add(GenerateXmlTaxoMapIndexColumn6Col)
        Dim rmrk_rnme As Integer = _columnIndexes.Add(GenerateXmlTaxoMapIndexColumn7Col)
        Dim moaspss_Rnme As Integer = _columnIndexes.Add(GenerateXmlTaxoMapIndexColumn8Col)
        Dim taxonomyrow_rnme As Integer = _columnIndexes.Add(GenerateXmlTaxoMapIndexColumn9Col)
        Dim ElementType_rnme As Integer = _columnIndexes.Add(GenerateXmlTaxoMapIndexColumn10Col)
    End Sub

    ''' <summary>
    ''' Rules are checked in a fixed order. Only the first failure is reported, so fixing one field
    ''' can expose the next failing rule. Each ElseIf uses And, which evaluates both operands even
    ''' when the first is False.
    ''' </summary>
    Private Function ValidateInputs() As Boolean
        If NullToBlank(WebCombo1.Text) = "" Then
            Dim msg As DialogResult = ErrorMessage("Please select Report Type.")
            SelectControlText(WebCombo1)
            Return False
        End If
        If Not CheckDate(dte_CStart) Then
            Dim msg As DialogResult = ErrorMessage("Please enter Date Of Start of Current Period of Report.")
            SelectControlText(dte_CStart)
            Return False
        Else
            ' The start date is turned into a number by UtilHelper.DateToNumber. The limit is
            ' built by appending a stored string to MaxYearAllowed_New and converting the result
            ' with Val. A start date equal to or above that limit is rejected.
            If UtilHelper.DateToNumber(dte_CStart.Value.Date) >= Val(Val(XBRL.MaxYearAllowed_New) & ManifestDataHolder.GetString2(633031)) Then
                Dim msg As DialogResult = ErrorMessage("Please enter Date Of Start of Current Period of Report must be in" & XBRL.MaxYearAllowed_New & ".")
                SelectControlText(dte_CStart)
                Return False
            End If
        End If
        If NullToBlank(WebCombo1.Text) = "" Then
            Dim msg As DialogResult = ErrorMessage("Please select Report Type.")
            SelectControlText(WebCombo1)
            Return False
        End If
        If Not CheckDate(dte_CEnd) Then
            Dim msg As DialogResult = ErrorMessage("Please enter Date Of End of Current Period of Report.")
            SelectControlText(dte_CEnd)
            Return False
        ElseIf (Not (CheckDate(dte_CMeetng))) And (NatureOfReport <> gc_Type_Abvd.ToString) Then
            Dim msg As DialogResult = ErrorMessage("Please enter the Date of meeting at which report was approved.")
            SelectControlText(dte_CMeetng)
            Return False
        ElseIf (Not (CheckDate(dte_CClosureStart))) And CheckDate(dte_CClosureEnd) Then
            Dim msg As DialogResult = ErrorMessage("Please enter the Date of commencement of financial year.")
            SelectControlText(dte_CClosureStart)
            Return False
        ElseIf (Not (CheckDate(dte_CClosureEnd))) And CheckDate(dte_CClosureStart) Then
            Dim msg As DialogResult = ErrorMessage("Please enter the Date of closure of financial year.")
            SelectControlText(dte_CClosureEnd)
            Return False
        ElseIf (DateDiff(DateInterval.Day, CDate(dte_CMeetng.Value.Date), CDate(dte_CClosureStart.Value.Date)) < 0) And (CheckDate(dte_CClosureEnd) Or CheckDate(dte_CClosureStart)) And CheckDate(dte_CMeetng) Then
            Dim msg As DialogResult = ErrorMessage("Date Of End of Current Period of Report can not be greater than Date of meeting at which report was approved, Date of closure of financial year and Date of commencement of financial year.", "Illogical Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
            SelectControlText(dte_CClosureStart)
            Return False
        ElseIf (DateDiff(DateInterval.Day, CDate(dte_CClosureStart.Value.Date), CDate(dte_CClosureEnd.Value.Date)) < 0) And (CheckDate(dte_CClosureEnd) Or CheckDate(dte_CClosureStart)) Then
            Dim msg As DialogResult = ErrorMessage("Date of Closure of Financial Year can not be greater than the Date of commencement of Financial Year.", "Illogical Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
            SelectControlText(dte_CClosureEnd)
            Return False
        ElseIf (DateDiff(DateInterval.Day, CDate(dte_CEnd.Value.Date), CDate(dte_CMeetng.Value.Date)) < 0) And CheckDate(dte_CMeetng) Then
            Dim msg As DialogResult = ErrorMessage("Date of Meeting can not be greater than Date Of End of Current Period of Report.", "Illogical Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
            SelectControlText(dte_CEnd)
            Return False
        ElseIf (DateDiff(DateInterval.Day, CDate(dte_CStart.Value.Date), CDate(dte_CEnd.Value.Date)) < 0) Then
            Dim msg As DialogResult = ErrorMessage("Date Of End of Current Period of Report can not be less than Date Of Start of Current Period of Report.", "Illogical Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
            SelectControlText(dte_CStart)
            Return False
        ElseIf Not YearOfOperationCheckBox.Checked Then
            If Not CheckDate(dte_PStart) Then
                Dim msg As DialogResult = ErrorMessage("Please enter Date Of Start of Current Period of Report.")
                SelectControlText(dte_PStart)
                Return False

            ElseIf Not CheckDate(dte_PEnd) Then
                Dim msg As DialogResult = ErrorMessage("Please enter Date Of End of Current Period of Report.")
                SelectControlText(dte_PEnd)
                Return False

            ElseIf (DateDiff(DateInterval.Day, CDate(dte_PStart.Value.Date), CDate(dte_PEnd.Value.Date)) < 0) Then
                Dim msg As DialogResult = ErrorMessage("Date Of End of Current Period of Report can not be less than Date Of Start of Current Period of Report.", "Illogical Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
                SelectControlText(dte_PEnd)
                Return False
            ElseIf (CheckDate(dte_OStart)) And (DateDiff(DateInterval.Day, CDate(dte_OStart.Value.Date), CDate(dte_OEnd.Value.Date)) < 0) Then
                Dim msg As DialogResult = ErrorMessage("Date Of End of Previous Comparative Period of Report can not be less than Date Of Start of Previous Comparative Period of Report.", "Illogical Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
                SelectControlText(dte_OEnd)
                Return False
            ElseIf (CheckDate(dte_PMeetng)) And (DateDiff(DateInterval.Day, CDate(dte_PEnd.Value.Date), CDate(dte_PMeetng.Value.Date)) < 0) Then
                Dim msg As DialogResult = ErrorMessage("Date of Meeting can not be greater than Date Of End of Current Period of Report.", "Illogical Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
                SelectControlText(dte_PMeetng)
                Return False
            ElseIf (CheckDate(dte_OEnd)) And (DateDiff(DateInterval.Day, CDate(dte_PStart.Value.Date), CDate(dte_OEnd.Value.Date)) >= 0) Then
                Dim msg As DialogResult = ErrorMessage("Date Of End of Previous Comparative Period of Report can not be greater than Date Of Start of Current Period of Report.", "Illogical Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
                SelectControlText(dte_OEnd)
                Return False
            ElseIf (DateDiff(DateInterval.Day, CDate(dte_PEnd.Value.Date), CDate(dte_CStart.Value.Date)) <= 0) And (CheckDate(dte_PMeetng)) Then
                Dim msg As DialogResult = ErrorMessage("Date of Meeting can not be less than Date Of End of Current Period of Report.", "Illogical Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
                SelectControlText(dte_PMeetng)
                Return False
            End If
        End If
        ' Reached only when every rule that applies to the current checkbox state has passed.
        Return True
    End Function

    ''' <summary>
    ''' Creates dt_SaveData, _reportTable and dt_taxonomy afresh from CreateDTWithDefaultColumns and
    ''' drops any earlier instances. The first four extra columns of dt_SaveData and _reportTable
    ''' use the same name keys. _reportTable's fifth column reuses the name key of dt_SaveData's
    ''' sixth. Columns whose type comes from a stored name rely on Type.GetType resolving it.
    ''' </summary>
    Private Sub BuildDataTables()
        dt_SaveData = CreateDTWithDefaultColumns()
        Dim CodeCol As DataColumn = dt_SaveData.Columns.Add(ManifestDataHolder.GetString2(218258), Type.GetType("System.String"))
        Dim DisplayNamecol As DataColumn = dt_SaveData.Columns.Add(ManifestDataHolder.GetString2(135666), Type.GetType("System.String"))
        Dim datatypeCol As DataColumn = dt_SaveData.Columns.Add(ManifestDataHolder.GetString2(219197), Type.GetType("System.String"))
        Dim coaCol As DataColumn = dt_SaveData.Columns.Add(ManifestDataHolder.GetString2(28060), Type.GetType("System.String"))
        Dim meframeCol As DataColumn = dt_SaveData.Columns.Add(ManifestDataHolder.GetString2(21383), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim SegmentCol As DataColumn = dt_SaveData.Columns.Add(ManifestDataHolder.GetString2(45848), Type.GetType(ManifestDataHolder.GetString2(76066)))

        ' The schema must be complete before AcceptChanges is called. Columns added afterwards are not
        ' part of that call.
        TableChangesAccepter.AcceptChanges(dt_SaveData)

        _reportTable = CreateDTWithDefaultColumns()
        Dim CodeCol2 As DataColumn = _reportTable.Columns.Add(ManifestDataHolder.GetString2(218258), Type.GetType("System.String"))
        Dim DisplayNamecol2 As DataColumn = _reportTable.Columns.Add(ManifestDataHolder.GetString2(135666), Type.GetType("System.String"))
        Dim datatypeCol2 As DataColumn = _reportTable.Columns.Add(ManifestDataHolder.GetString2(219197), Type.GetType("System.String"))
        Dim coaCol2 As DataColumn = _reportTable.Columns.Add(ManifestDataHolder.GetString2(28060), Type.GetType("System.String"))
        Dim meframeCol2 As DataColumn = _reportTable.Columns.Add(ManifestDataHolder.GetString2(45848), Type.GetType(ManifestDataHolder.GetString2(76066)))

        ' The row counter restarts at 1 each time the working tables are rebuilt.
        _rowCounter = 1
        ' dt_taxonomy gets fourteen extra columns. Several name keys also appear in dt_SaveData,
        ' sometimes with a different declared type. For example, key 21383 takes the stored type
        ' in both tables, while key 28060 is a string here.
        dt_taxonomy = CreateDTWithDefaultColumns()
        Dim nameofstandardCol As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(26016), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim nameofroleCol As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(219181), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim nameofheadCol As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(128536), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim pathCol As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(219188), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim coaCode As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(135666), Type.GetType("System.String"))
        Dim Context As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(219197), Type.GetType("System.String"))
        Dim memberFrame As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(28060), Type.GetType("System.String"))
        Dim Segment As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(21113), Type.GetType("System.String"))
        Dim Scenarios As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(81708), Type.GetType("System.String"))
        Dim DataType As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(81691), Type.GetType("System.String"))
        Dim DisplayName As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(36402), Type.GetType("System.String"))
        Dim SubHead As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(21383), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim IndexName_Three As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(27604), Type.GetType("System.String"))
        Dim rnt_Col As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(615736), Type.GetType(ManifestDataHolder.GetString2(76066)))

        TableChangesAccepter.AcceptChanges(dt_taxonomy)
    End Sub

    ''' <summary>
    ''' Start dates step back one year each from the year parsed out of DefaultNumberFormat. If that
    ''' year is N, then CStart, PStart and OStart use N, N-1 and N-2 with gc_FirstMonth and
    ''' gc_FirstDate. Val returns 0 for non-numeric text, and New Date then throws
    ''' ArgumentOutOfRangeException because year 0 is outside 1 to 9999.
    ''' </summary>
    Private Sub SetDefaultDates()
        SetDateTime(dte_CStart, New Date(CInt(Val(AppSettings.DefaultNumberFormat)), gc_FirstMonth, gc_FirstDate))
        SetDateTime(dte_PStart, New Date(CInt(Val(AppSettings.DefaultNumberFormat) - 1), gc_FirstMonth, gc_FirstDate))
        SetDateTime(dte_OStart, New Date(CInt(Val(AppSettings.DefaultNumberFormat) - 2), gc_FirstMonth, gc_FirstDate))

        ' CEnd and the closure and meeting pickers take their year from DefaultDateFormat. PEnd
        ' and OEnd take N and N-1 from DefaultNumberFormat.
        SetDateTime(dte_CEnd, New Date(CInt(Val(AppSettings.DefaultDateFormat)), gc_LastMonth, gc_LastDate))
        SetDateTime(dte_PEnd, New Date(CInt(Val(AppSettings.DefaultNumberFormat)), gc_LastMonth, gc_LastDate))
        SetDateTime(dte_OEnd, New Date(CInt(Val(AppSettings.DefaultNumberFormat) - 1), gc_LastMonth, gc_LastDate))

        SetDateTime(dte_CClosureStart, New Date(CInt(Val(AppSettings.DefaultDateFormat)), gc_LastMonth, gc_LastDate))
        SetDateTime(dte_CClosureEnd, New Date(CInt(Val(AppSettings.DefaultDateFormat)), gc_LastMonth, gc_LastDate))
        SetDateTime(dte_CMeetng, New Date(CInt(Val(AppSettings.DefaultDateFormat)), gc_LastMonth, gc_LastDate))
        ' The previous meeting date takes its month and day from stored integer lookups rather
        ' than from the last-month and last-day constants.
        SetDateTime(dte_PMeetng, New Date(CInt(Val(AppSettings.DefaultNumberFormat)), ManifestKeyHolder.GetInt(585704), ManifestKeyHolder.GetInt(585708)))

        ' Formatting is applied to all ten pickers only after their values are set.
        SetDatesFormat(dte_CStart, True)
        SetDatesFormat(dte_PStart, True)
        SetDatesFormat(dte_OStart, True)

        SetDatesFormat(dte_CEnd, True)
        SetDatesFormat(dte_PEnd, True)
        SetDatesFormat(dte_OEnd, True)

        SetDatesFormat(dte_CClosureStart, True)
        SetDatesFormat(dte_CClosureEnd, True)
        SetDatesFormat(dte_CMeetng, True)

        SetDatesFormat(dte_PMeetng, True)
    End Sub

    ''' <summary>
    ''' Rebuilds the working tables and both lookup tables, clears the grid, then adds one top-level
    ''' node per table-map row in Sheet order. AddTaxonomyNodes fills in each node's children. Each
    ''' row has its own Try, so an error skips the rest of that row but the loop goes on to the next
    ''' row.
    ''' </summary>
    Private Sub LoadTaxonomyTree()

        BuildDataTables()
        tgv_Taxonomy.Nodes.Clear()
        _levelLookup = New Hashtable
        _nodePathsByKey = New Hashtable
        _expandOnLoad = False
        ' The second argument is a sort expression, so rows come back ordered by Sheet ascending.
        Dim ldr_TableRowCol() As DataRow = RowSelector2.Select(GetDsTable(ModelDataSet, DataDictionaryName.TableMap), DataDictionaryName.Sheet & " Ascending")

        For Each lDR_Row As DataRow In ldr_TableRowCol
            Try
                _labelBuilder = New StringBuilder
                Dim tn As TreeGridNode
                tn = tgv_Taxonomy.Nodes.Add("")
                Dim tn_RplcCtxtNde As New TreeNode
                ' The node just added is the last item in the collection, so tn is re-read from
                ' there.
                tn = tgv_Taxonomy.Nodes.Item(tgv_Taxonomy.Nodes.Count - 1)

                ' Each top-level node starts with an empty ArrayList as its Tag.
                NodeTagSetter.SetTag(tn, New ArrayList)
                ' CallByName invokes a method, named by a stored string, on the node's cells and
                ' passes the row's display name.
                CallByName(NodeAccessor.GetCells(tn), ManifestDataHolder.GetString2(32923), CallType.Method, lDR_Row(DataDictionaryName.DisplayName))
                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(tn), NodeStyleColorProvider.CreateDefault())

                ' The Code cell is set inside its own Try so that a failure here does not skip the
                ' lookup and child-node steps that follow.
                Try
                    tn.Cells(1).Value = lDR_Row(DataDictionaryName.Code)
                Catch ex As Exception
                End Try

                tn.ImageIndex = 0
                ' The Hashtable indexer returns Nothing for a missing key, so only the first node
                ' with a given first-cell key records _keyPrefix. Hashtable.Add would throw on a
                ' duplicate key.
                If _nodePathsByKey(NodeAccessor.GetCells(tn)(0)) Is Nothing Then
                    _nodePathsByKey.Add(NodeAccessor.GetCells(tn)(0), _keyPrefix)
                End If
                ' The report type in WebCombo1 chooses the column name and number passed to
                ' AddTaxonomyNodes. gc_Type_Halfy and gc_Type_Yrly each use stored values. Any
                ' other type uses Sheet and gc_NoneQrtrTmpltClmn.
                If (NumTransaction(WebCombo1) = gc_Type_Halfy) Then
                    AddTaxonomyNodes(lDR_Row, tn, GetDsTable(ModelDataSet, DataDictionaryName.TableMap), ManifestDataHolder.GetString2(219258), ManifestKeyHolder.GetInt(585832))
                ElseIf (NumTransaction(WebCombo1) = gc_Type_Yrly) Then
                    AddTaxonomyNodes(lDR_Row, tn, GetDsTable(ModelDataSet, DataDictionaryName.TableMap), ManifestDataHolder.GetString2(219287), ManifestKeyHolder.GetInt(585840))
                Else
                    AddTaxonomyNodes(lDR_Row, tn, GetDsTable(ModelDataSet, DataDictionaryName.TableMap), DataDictionaryName.Sheet, gc_NoneQrtrTmpltClmn)
                End If

                ' _labelBuilder starts empty for each row. If its cleaned text differs from
                ' gc_sel_Err, that text is written to gc_ErrFileNm under the application path. The
                ' StreamWriter appends when a stored integer is non-zero.
                If SessionState.Clean(_labelBuilder.ToString()) <> gc_sel_Err Then
                    Dim sw As StreamWriter = New StreamWriter(AppPaths2.GetAppPath() & gc_ErrFileNm, ManifestKeyHolder.GetInt(585852) <> 0)
                    WriteString(sw, CleanString(_labelBuilder))
                    ProcessAfterSWClosed(sw)
                    SwDispose(sw)
                End If

            Catch ex As Exception
            End Try

        Next
        ' If no row was added, Nodes(0) throws. The catch still lets Process_AfterDataLoad run.
        ' With no report type selected, the first node goes through ExpandAllNode. Otherwise
        ' _expandOnLoad is set to True before Expand, so the flag is already True while that
        ' expansion runs.
        Try
            If NullToBlank(WebCombo1.Text) = "" Then
                ExpandAllNode(tgv_Taxonomy.Nodes(0), False)
            Else
                _expandOnLoad = True
                tgv_Taxonomy.Nodes(0).Expand()
            End If
        Catch ex As Exception
        End Try
        Process_AfterDataLoad()
    End Sub

    ''' <summary>
    ''' Finds the table-map row matching sheetRow. If a stored column on that row is blank, the
    ''' method recurses on the row number held in a second column, so the chain of parent links must
    ''' not form a cycle. Otherwise it tests whether the normalised text contains a stored
    ''' substring. Each result is a stored integer compared with zero. Any exception, such as no
    ''' matching row or a non-numeric parent value, returns a third stored value.
    ''' </summary>
    Private Function RowHasMarkerInParents(ByVal sheetRow As Integer) As Boolean
        Try
            If SessionState.Clean(RowSelector2.Select(GetDsTable(ModelDataSet, DataDictionaryName.TableMap), ManifestDataHolder.GetString2(28053) & sheetRow)(0)(ManifestDataHolder.GetString2(157765))) = "" Then
                Return RowHasMarkerInParents(CInt(SessionState.Clean(RowSelector2.Select(GetDsTable(ModelDataSet, DataDictionaryName.TableMap), ManifestDataHolder.GetString2(28053) & sheetRow)(0)(ManifestDataHolder.GetString2(128536)))))
            End If
            If TextNormalizer.Normalize(SessionState.Clean(RowSelector2.Select(GetDsTable(ModelDataSet, DataDictionaryName.TableMap), ManifestDataHolder.GetString2(28053) & sheetRow)(0)(ManifestDataHolder.GetString2(157765)))).Contains(ManifestDataHolder.GetString2(219817)) Then
                Return ManifestKeyHolder.GetInt(585896) <> 0
            End If
            Return ManifestKeyHolder.GetInt(585900) <> 0
        Catch ex As Exception
            Return ManifestKeyHolder.GetInt(585904) <> 0
        End Try
    End Function

    ''' <summary>
    ''' Does the same lookup and substring test as RowHasMarkerInParents, with a different substring
    ''' and no recursion. It has no Try, so a sheetRow with no matching row throws
    ''' IndexOutOfRangeException when (0) is read from the empty result.
    ''' </summary>
    Private Function RowHasMarker(ByVal sheetRow As Integer) As Boolean
        If TextNormalizer.Normalize(SessionState.Clean(RowSelector2.Select(GetDsTable(ModelDataSet, DataDictionaryName.TableMap), ManifestDataHolder.GetString2(28053) & sheetRow)(0)(ManifestDataHolder.GetString2(157765)))).Contains(ManifestDataHolder.GetString2(219814)) Then
            Return ManifestKeyHolder.GetInt(585912) <> 0
        Else
            Return ManifestKeyHolder.GetInt(585916) <> 0
        End If
    End Function

End Class
