' Prepares a form's reporting-period date pickers and its taxonomy tree grid. It fills a list of
' namespace URIs, rebuilds the empty in-memory tables for saved, cached and taxonomy rows, seeds
' default dates, and validates the dates the user picks. Each tree loader first calls
' BuildDataTables and resets the shared path hashtables. It then adds a root node for each
' level-one row of an exported element table and passes that node and the table to a child-loading
' routine. SetDefaultDates checks every picker, which is what lets ValidateDates' presence checks
' pass until a user clears one.
Imports App
Imports WebControlCS

Partial Public Class frm_GenerateXmlNewCi
    Inherits System.Windows.Forms.Form

    '/* --------- variable used in data table  for maintening label ---------------*/
    '/* ------- used in data table  for maintening label --------*/

    '/* --------------------- Variable For Taxonomy form -------------------*/
    '/* --------------------- Variable For Taxonomy form -------------------*/

    '/* -------------------- For ST data -------------------------------------- */
    '/* -------------------- For ST data -------------------------------------- */

    Private Sub LoadColumnIndexes()
        ' Each call replaces the list, so entries always start at index 0 in the order they are
        ' added below.
        _columnList = New ArrayList()

        ' ArrayList.Add returns the zero-based position of the new entry, so each local holds its
        ' entry's index: this first URI gets 0, the next 1, up to 31 for the last of the 32
        ' entries. Inserting or reordering a line shifts the index of every entry after it.
        Dim in_be As Integer = _columnList.Add("http://www.lse.co.uk/fr/be/2002-09-12")
        Dim in_bus As Integer = _columnList.Add("http://www.xbrl.org/uk/bus/2002-06-30")
        Dim in_cbs As Integer = _columnList.Add("http://www.sebi.org/fr/2004-06-30/cbs")
        Dim in_ds As Integer = _columnList.Add("http://www.lse.co.uk/fr/ds/2002-06-30")
        Dim in_twd As Integer = _columnList.Add("http://www.lse.co.uk/fr/twd/2002-09-12")
        Dim in_twds As Integer = _columnList.Add("http://www.lse.co.uk/fr/twds/2002-09-12")

        Dim in_eq As Integer = _columnList.Add("http://www.sebi.org/fr/2011-03-28/eq")
        Dim in_ipp As Integer = _columnList.Add("http://www.sebi.org/fr/2011-03-28/ipp")
        Dim in_membership As Integer = _columnList.Add("http://www.sebi.org/fr/2011-03-28/membership")
        Dim in_Int As Integer = _columnList.Add("http://www.sebi.org/fr/2012-10-31/int")
        Dim in_glcp As Integer = _columnList.Add("http://www.sebi.org/fr/2012-10-31/glcp")
        Dim in_cefq As Integer = _columnList.Add("http://www.sebi.org/fr/2013-03-31/cefq")


        Dim in_cp As Integer = _columnList.Add("http://www.sebi.org/fr/2011-03-28/cp")
        Dim in_cg As Integer = _columnList.Add("http://www.sebi.org/fr/2011-03-28/cg")
        Dim in_rmc As Integer = _columnList.Add("http://www.sebi.org/fr/2011-03-28/rmc")

        Dim in_qe_gca As Integer = _columnList.Add("http://www.sebi.org/fr/2012-07-30/qe_gca")
        Dim in_qe_sci As Integer = _columnList.Add("http://www.sebi.org/fr/2012-07-30/qe_sci")
        Dim in_qe_pl As Integer = _columnList.Add("http://www.sebi.org/fr/2012-07-30/qe_pl")
        Dim in_qe_bs As Integer = _columnList.Add("http://www.sebi.org/fr/2012-07-30/qe_bs")
        Dim in_qe_sheq As Integer = _columnList.Add("http://www.sebi.org/fr/2012-07-30/qe_sheq")
        Dim in_ce_cgov As Integer = _columnList.Add("http://www.sebi.org/fr/2017-03-31/ce_cgov")
        Dim in_ce_psc As Integer = _columnList.Add("http://www.sebi.org/fr/2017-03-31/ce_psc")
        Dim in_ce_sanco As Integer = _columnList.Add("http://www.sebi.org/fr/2017-03-31/ce_sanco")


        Dim in_ce_Qbs As Integer = _columnList.Add("http://www.sebi.org/fr/2017-03-31/ce_qbs")
        Dim in_ce_Psl As Integer = _columnList.Add("http://www.sebi.org/fr/2017-03-31/ce_psl")
        Dim in_ce_csa As Integer = _columnList.Add("http://www.sebi.org/fr/2017-03-31/ce_csa")
        Dim in_ce_latestqp As Integer = _columnList.Add("http://www.sebi.org/fr/2018-03-31/ce_latestqp")



        Dim in_in As Integer = _columnList.Add("http://www.sebi.org/fr/2011-03-28/in")
        Dim in_ps As Integer = _columnList.Add("http://www.sebi.org/fr/2011-03-28/ps")
        Dim in_common As Integer = _columnList.Add("http://www.xbrl.org/uk/fr/common/2009-09-01")

        Dim in_attr As Integer = _columnList.Add("http://www.xbrl.org/2005/xbrldt")
        Dim in_label As Integer = _columnList.Add("http://www.xbrl.org/2003/linkbase")

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order, and the first failing one shows a message, focuses the picker
    ''' at fault and returns False. Later rules can therefore rely on earlier ones having passed. An
    ''' unchecked picker means that date was not supplied.
    ''' </summary>
    Private Function ValidateDates() As Boolean
        If (Not dte_CStart.Checked) Then
            Dim res = MessageBox.Show(DateErrMsg)
            dte_CStart.Focus()
            Return False
        End If
        ' The limit is 1 January of the year after XBRL.MaxYearAllowed_New, so a start anywhere
        ' within that maximum year passes and any later start fails.
        If (UtilHelper.DateToNumber(dte_CStart.Value) >= UtilHelper.DateToNumber(New DateTime(XBRL.MaxYearAllowed_New + 1, 1, 1))) Then
            Dim res = MessageBox.Show(DateErrMsg1 & XBRL.MaxYearAllowed_New)
            dte_CStart.Focus()
            Return False
        ElseIf (Not dte_CEnd.Checked) Then
            Dim res = MessageBox.Show(DateErrMsg)
            dte_CEnd.Focus()
            Return False
        ElseIf (dte_CMeetng.Checked = False And UCase(NatureOfReport) <> UCase("Consolidated")) Then
            Dim res = MessageBox.Show(DateErrMsg)
            dte_CMeetng.Focus()
            Return False
        ElseIf (dte_CClosureStart.Checked = False And dte_CClosureEnd.Checked) Then
            Dim res = MessageBox.Show(DateErrMsg)
            dte_CClosureStart.Focus()
            Return False
        ElseIf (dte_CClosureEnd.Checked = False And dte_CClosureStart.Checked) Then
            Dim res = MessageBox.Show(DateErrMsg)
            dte_CClosureEnd.Focus()

            Return False
        ElseIf (UtilHelper.DateToNumber(dte_CClosureStart.Value) < UtilHelper.DateToNumber(dte_CMeetng.Value) And (dte_CClosureEnd.Checked Or dte_CClosureStart.Checked) And dte_CMeetng.Checked) Then
            Dim res = MessageBox.Show("Closure start cannot be less than board meeting date", ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            dte_CClosureStart.Focus()
            Return False
        ElseIf (UtilHelper.DateToNumber(dte_CClosureEnd.Value) < UtilHelper.DateToNumber(dte_CClosureStart.Value) And (dte_CClosureEnd.Checked Or dte_CClosureStart.Checked)) Then
            Dim res = MessageBox.Show("Closure end cannot be less than closure start", ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            dte_CClosureEnd.Focus()
            Return False
        ElseIf (UtilHelper.DateToNumber(dte_CMeetng.Value) < UtilHelper.DateToNumber(dte_CEnd.Value) And dte_CMeetng.Checked) Then
            Dim res = MessageBox.Show("Board meeting date cannot be greater than current year end", ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            dte_CMeetng.Focus()
            Return False
        ElseIf (UtilHelper.DateToNumber(dte_CEnd.Value) < UtilHelper.DateToNumber(dte_CStart.Value)) Then
            Dim res = MessageBox.Show("Current year end cannot be less than current year start", ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            dte_CEnd.Focus()
            Return False
        ElseIf (UtilHelper.DateToNumber(dte_CStart.Value) = UtilHelper.DateToNumber(dte_PStart.Value)) Then
            Dim res = MessageBox.Show("Current year start and Previous year start date cannot be same", ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            dte_CStart.Focus()
            Return False
        ElseIf (UtilHelper.DateToNumber(dte_CEnd.Value) = UtilHelper.DateToNumber(dte_PEnd.Value)) Then
            Dim res = MessageBox.Show("Current year end and Previous year end date cannot be same", ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            dte_CEnd.Focus()
            Return False
        ElseIf (Not Chk_YrOfOp.Checked) Then

            If (Not dte_PStart.Checked) Then
                Dim res = MessageBox.Show(DateErrMsg)
                dte_PStart.Focus()
                Return False
            ElseIf (Not dte_PEnd.Checked) Then
                Dim res = MessageBox.Show(DateErrMsg)
                dte_PEnd.Focus()
                Return False
            ElseIf (UtilHelper.DateToNumber(dte_PEnd.Value) < UtilHelper.DateToNumber(dte_PStart.Value)) Then
                Dim res = MessageBox.Show("Previous year end cannot be less than Previous year start", ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                dte_PEnd.Focus()
                Return False
            ElseIf (dte_OStart.Checked And UtilHelper.DateToNumber(dte_OEnd.Value) < UtilHelper.DateToNumber(dte_OStart.Value)) Then
                Dim res = MessageBox.Show("Other year end cannot be less than other year start", ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                dte_OEnd.Focus()
                Return False
            ElseIf (UtilHelper.DateToNumber(dte_PMeetng.Value) < UtilHelper.DateToNumber(dte_PEnd.Value) And dte_PMeetng.Checked) Then
                Dim res = MessageBox.Show("Previous year board meeting date cannot be less than Previous year end", ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                dte_PMeetng.Focus()
                Return False
            ElseIf (dte_OEnd.Checked And UtilHelper.DateToNumber(dte_PStart.Value) > UtilHelper.DateToNumber(dte_OEnd.Value) = False) Then
                Dim res = MessageBox.Show("Current year end cannot be less than Other year start", ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                dte_OEnd.Focus()
                Return False
            ElseIf (UtilHelper.DateToNumber(dte_CStart.Value) > UtilHelper.DateToNumber(dte_PEnd.Value) = False And dte_PMeetng.Checked) Then
                Dim res = MessageBox.Show("Current year start cannot be less than Previous year end", ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                dte_PMeetng.Focus()
                Return False
            End If
        ElseIf (AppSettings.ColumnCount = 0 And (dte_OStart.Checked = False Or dte_OEnd.Checked = False)) Then
            Dim res = MessageBox.Show("Details not filled for other year of operation", ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            dte_OStart.Focus()
            Return False
        End If

        ' Reached when no rule failed, including when Chk_YrOfOp is unchecked and all of its inner
        ' checks pass.
        Return True

    End Function

    ''' <summary>
    ''' Recreates the three in-memory tables empty on every call, discarding any rows they held.
    ''' Both tree loaders call it before filling the grid.
    ''' </summary>
    Private Sub BuildDataTables()
        '/* Create Data Table for which will be used for entry in database and array list here. */
        dt_SaveData = New DataTable()

        Dim col_Save_AbsoluteParentElementId As DataColumn = dt_SaveData.Columns.Add("AbsoluteParentElementId", Type.GetType("System.Int32"))
        Dim dtc_Save_ElementId As DataColumn = dt_SaveData.Columns.Add("ElementId", Type.GetType("System.Int32"))
        Dim dtc_Save_FirstSubsidaryElementID As DataColumn = dt_SaveData.Columns.Add("FirstSubsidaryElementID", Type.GetType("System.Int32"))
        Dim col_Save_GridCol0_0 As DataColumn = dt_SaveData.Columns.Add("GridCol0_0", Type.GetType("System.Int32"))
        Dim col_Save_GridCol0_1 As DataColumn = dt_SaveData.Columns.Add("GridCol0_1", Type.GetType("System.String"))
        Dim col_Save_GridCol1_1 As DataColumn = dt_SaveData.Columns.Add("GridCol1_1", Type.GetType("System.String"))

        dt_SaveData.AcceptChanges()

        '/* Create Data Table for which will be used for entry in database and array list here. */

        _cachedTable = New DataTable()

        ' _cachedTable carries the same columns as dt_SaveData except the string GridCol0_1.
        Dim col_Select_AbsoluteParentElementId As DataColumn = _cachedTable.Columns.Add("AbsoluteParentElementId", Type.GetType("System.Int32"))
        Dim dtc_Select_ElementId As DataColumn = _cachedTable.Columns.Add("ElementId", Type.GetType("System.Int32"))
        Dim dtc_Select_FirstSubsidaryElementID As DataColumn = _cachedTable.Columns.Add("FirstSubsidaryElementID", Type.GetType("System.Int32"))
        Dim col_Select_GridCol0_0 As DataColumn = _cachedTable.Columns.Add("GridCol0_0", Type.GetType("System.Int32"))
        Dim col_Select_GridCol1_1 As DataColumn = _cachedTable.Columns.Add("GridCol1_1", Type.GetType("System.String"))

        ' The row sequence restarts at 2 whenever the tables are rebuilt.
        _rowSequence = 2

        '/* --------------------- Define data table structure for Taxonomy form -------------------*/
        dt_taxonomy = New DataTable()

        Dim col_800 As DataColumn = dt_taxonomy.Columns.Add("label_lab_en-US_lab_800", Type.GetType("System.String"))

        Dim col_strLabel As DataColumn = dt_taxonomy.Columns.Add("strLabel", Type.GetType("System.String"))
        Dim col_strXBRLTag As DataColumn = dt_taxonomy.Columns.Add("strXBRLTag", Type.GetType("System.String"))
        Dim col_strData As DataColumn = dt_taxonomy.Columns.Add("strData", Type.GetType("System.String"))
        Dim col_ElementId As DataColumn = dt_taxonomy.Columns.Add("ElementId", Type.GetType("System.Int32"))
        Dim col_FirstSubsidaryElementID As DataColumn = dt_taxonomy.Columns.Add("FirstSubsidaryElementID", Type.GetType("System.Int32"))
        Dim col_GridCol0_0 As DataColumn = dt_taxonomy.Columns.Add("GridCol0_0", Type.GetType("System.Int32"))
        ' strContextRef, strUnitRef and strDecimals are Int32 columns despite their names, so
        ' values stored in them must convert to integers or the DataTable throws.
        Dim col_strContextRef As DataColumn = dt_taxonomy.Columns.Add("strContextRef", Type.GetType("System.Int32"))
        Dim col_strUnitRef As DataColumn = dt_taxonomy.Columns.Add("strUnitRef", Type.GetType("System.Int32"))
        Dim col_strDecimals As DataColumn = dt_taxonomy.Columns.Add("strDecimals", Type.GetType("System.Int32"))
        Dim col_MandatoryOrOptional As DataColumn = dt_taxonomy.Columns.Add("MandatoryOrOptional", Type.GetType("System.Int32"))
        Dim col_GridCol0_1 As DataColumn = dt_taxonomy.Columns.Add("GridCol0_1", Type.GetType("System.String"))
        Dim col_Type As DataColumn = dt_taxonomy.Columns.Add("Type", Type.GetType("System.Int32"))
        Dim col_Balance As DataColumn = dt_taxonomy.Columns.Add("Balance", Type.GetType("System.String"))
        Dim col_ItemSign As DataColumn = dt_taxonomy.Columns.Add("ItemSign", Type.GetType("System.String"))
        Dim col_ReportingLevel As DataColumn = dt_taxonomy.Columns.Add("ReportingLevel", Type.GetType("System.String"))

        dt_taxonomy.AcceptChanges()
        '/* --------------------- Define data table structure for Taxonomy form -------------------*/

    End Sub

    ''' <summary>
    ''' Takes a year Y from Val(AppSettings.DefaultNumberFormat) and a year Z from
    ''' Val(AppSettings.DefaultDateFormat). The current period runs from 1 April Y to 31 March Z,
    ''' the previous period from 1 April Y-1 to 31 March Y, and the other period from 1 April Y-2 to
    ''' 31 March Y-1. Closure and current meeting dates fall on 31 March Z, and the previous meeting
    ''' on 31 March Y.
    ''' </summary>
    Private Sub SetDefaultDates()
        Try
            ' Val returns 0 for text that does not start with a number, and a year below 1 makes
            ' the Date constructor throw. The catch then reports the message, leaving earlier
            ' assignments in place and no Checked flag set.
            dte_CStart.Value = New Date(CInt(Val(AppSettings.DefaultNumberFormat)), 4, 1)
            dte_PStart.Value = New Date(CInt(Val(AppSettings.DefaultNumberFormat) - 1), 4, 1)
            dte_OStart.Value = New Date(CInt(Val(AppSettings.DefaultNumberFormat) - 2), 4, 1)
            dte_CEnd.Value = New Date(CInt(Val(AppSettings.DefaultDateFormat)), 3, 31)
            dte_PEnd.Value = New Date(CInt(Val(AppSettings.DefaultNumberFormat)), 3, 31)
            dte_OEnd.Value = New Date(CInt(Val(AppSettings.DefaultNumberFormat) - 1), 3, 31)
            dte_CClosureStart.Value = New Date(CInt(Val(AppSettings.DefaultDateFormat)), 3, 31)
            dte_CClosureEnd.Value = New Date(CInt(Val(AppSettings.DefaultDateFormat)), 3, 31)
            dte_CMeetng.Value = New Date(CInt(Val(AppSettings.DefaultDateFormat)), 3, 31)
            dte_PMeetng.Value = New Date(CInt(Val(AppSettings.DefaultNumberFormat)), 3, 31)
            ' Checking every picker marks all dates as supplied, so ValidateDates' presence checks
            ' pass until the user clears one.
            dte_CStart.Checked = True
            dte_PStart.Checked = True
            dte_OStart.Checked = True
            dte_CEnd.Checked = True
            dte_PEnd.Checked = True
            dte_OEnd.Checked = True
            dte_CClosureStart.Checked = True
            dte_CClosureEnd.Checked = True
            dte_CMeetng.Checked = True
            dte_PMeetng.Checked = True

        Catch ex As Exception
            SessionState.ShowError(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the tree from the rows of "dt_element_tr" whose is_level is '1', giving each row a
    ''' root node and handing it to AddTaxonomyNodes2 for its children.
    ''' </summary>
    Private Sub LoadTaxonomyTree()

        BuildDataTables()

        tgv_Taxonomy.Nodes.Clear()

        ' Fresh hashtables keep entries from an earlier load from surviving a rebuild.
        PathByParentKey = New Hashtable()
        PathByCode = New Hashtable()

        _isBuilding = False

        For Each dtr As DataRow In AppSettings.ExportData.Tables("dt_element_tr").Select("is_level='1'")
            ' Any exception for a row is swallowed, so a bad row skips only itself and the loop
            ' continues.
            Try

                ' PathBuilder is a form field that is reset for each root row and read after
                ' AddTaxonomyNodes2 returns.
                PathBuilder = New System.Text.StringBuilder()

                Dim tgn_Level_one As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes.Add("")
                Dim tn_1 As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes.Item(0)
                Dim tn As New System.Windows.Forms.TreeNode()

                ' The node's Tag is an ArrayList whose first item is the row's
                ' label_lab_en-US_lab_800 value, which is also the key used in PathByCode.
                tn_1.Tag = New ArrayList()
                tn_1.Tag.Add(dtr("label_lab_en-US_lab_800"))

                tn_1.Nodes.Add(New AdvancedDataGridView.TreeGridNode())

                ' A failure to set the first cell, such as a missing Label_ID column, is ignored
                ' and the node still loads.
                Try
                    tn_1.Cells(0).Value = dtr("Label_ID")
                Catch ex As Exception
                End Try
                tn_1.ImageIndex = 0
                ' The Hashtable indexer returns Nothing for a missing key while Add throws on a
                ' duplicate, so this guard keeps the first mapping when two roots share a label.
                If (PathByCode(tn_1.Tag(0)) Is Nothing) Then
                    PathByCode.Add(tn_1.Tag(0), _keyPrefix)
                End If

                AddTaxonomyNodes2(dtr, tn_1, AppSettings.ExportData.Tables("dt_element_tr"), "parent_id", 0)

                ' The temp file is opened with append set to False, so each root row that produced
                ' text overwrites it; after the loop it holds the text of the last such row.
                If (SessionState.Clean(PathBuilder.ToString()) <> "") Then
                    Dim sw As New System.IO.StreamWriter(System.IO.Path.GetTempPath() & "Namespace_New.txt", False)
                    sw.Write(PathBuilder.ToString())
                    sw.Flush()
                    sw.Close()
                End If

            Catch ex As Exception
            End Try
        Next

        ''/* For Expand the tree */
        Try
            _isBuilding = False
            ' Expands the first root; with no level-one rows, Nodes(0) throws and the catch leaves
            ' the tree empty.
            Dim i As Boolean = tgv_Taxonomy.Nodes(0).Expand()
        Catch ex As Exception
        End Try
        ''/* For Expand the tree */

        SessionState.SaveEntryNameSpace()
        AppSettings.ShowHeaders = False
        AppSettings.ShowBorders = False
    End Sub

    ''' <summary>
    ''' Same flow as LoadTaxonomyTree, but it reads "dt_element_lvl2", fills children through
    ''' AddTaxonomyNodes, fills the node just added for each row, and ends with PromptReopenExcel.
    ''' </summary>
    Private Sub LoadTaxonomyTreeAndWarn()

        BuildDataTables()

        ' ExportBuffers.VisibleColumns is reset to an empty list on every load, before any rows
        ' are read.
        ExportBuffers.VisibleColumns = New ArrayList()

        tgv_Taxonomy.Nodes.Clear()

        PathByParentKey = New Hashtable()
        PathByCode = New Hashtable()

        _isBuilding = False

        For Each dtr As DataRow In AppSettings.ExportData.Tables("dt_element_lvl2").Select("is_level='1'")
            Try

                PathBuilder = New System.Text.StringBuilder()

                Dim tgn_Level_one As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes.Add("")
                Dim tn_1 As AdvancedDataGridView.TreeGridNode = tgn_Level_one
                Dim tn As New System.Windows.Forms.TreeNode()

                tn_1.Tag = New ArrayList()
                tn_1.Tag.Add(dtr("label_lab_en-US_lab_800"))

                tn_1.Nodes.Add(New AdvancedDataGridView.TreeGridNode())

                Try
                    tn_1.Cells(0).Value = dtr("Label_ID")
                Catch ex As Exception
                End Try
                tn_1.ImageIndex = 0
                If (PathByCode(tn_1.Tag(0)) Is Nothing) Then
                    PathByCode.Add(tn_1.Tag(0), _keyPrefix)
                End If

                AddTaxonomyNodes(dtr, tn_1, AppSettings.ExportData.Tables("dt_element_lvl2"), "parent_id", 0)

                If (SessionState.Clean(PathBuilder.ToString()) <> "") Then
                    Dim sw As New System.IO.StreamWriter(System.IO.Path.GetTempPath() & "Namespace_New.txt", False)
                    sw.Write(PathBuilder.ToString())
                    sw.Flush()
                    sw.Close()
                End If

            Catch ex As Exception
            End Try
        Next

        ''/* For Expand the tree */
        Try
            _isBuilding = False
            Dim i As Boolean = tgv_Taxonomy.Nodes(0).Expand()
        Catch ex As Exception
        End Try
        ''/* For Expand the tree */

        SessionState.SaveEntryNameSpace()
        AppSettings.ShowHeaders = False
        AppSettings.ShowBorders = False

        ' Runs after the headers and borders flags are cleared, whether or not any row loaded.
        PromptReopenExcel()
    End Sub


End Class
