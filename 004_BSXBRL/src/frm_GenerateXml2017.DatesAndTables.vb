' Prepares the form's date pickers and working tables, validates the period dates the user
' entered, and fills the taxonomy tree grid from tables in AppSettings.ExportData. InitializeDates
' seeds the current, previous and other period pickers from year values held in AppSettings, and
' ValidateDates later checks those pickers in a fixed order, stopping at the first failure. Both
' tree loaders call CreateDataTables first, so every load starts with empty save and taxonomy
' tables. They then reset the shared NodeIndexPaths and CodeIndexPaths hashtables and add one
' top-level node per selected row, keeping IsLoadingTree True while building. The view-based
' loader finishes by calling PromptReopenExcel.
#Region "Imports"
Imports System.IO
Imports WebControlCS.UtilHelper
Imports BSXBRL.XBRL
Imports BSXBRL.SharedClass
Imports App
#End Region


Partial Public Class frm_GenerateXml2017
    Inherits System.Windows.Forms.Form

#Region "Variables"
#End Region


    ''' <summary>
    ''' Rebuilds ColumnIndexList in a fixed order; ArrayList.Add returns the zero-based position of
    ''' the new entry, so the order of these calls decides each string's index, from 0 for the first
    ''' entry to 22 for the twenty-third.
    ''' </summary>
    Private Sub LoadColumnIndexes()
        ' A new list is made on every call so a repeated call starts again at index 0 instead of
        ' appending after the earlier entries.
        ColumnIndexList = New ArrayList

        Dim strID As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(369610))
        Dim strP As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(369721))
        Dim strR As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(369750))
        Dim strRo As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(369853))
        Dim strV As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(369956))

        Dim clsExcel As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(370425))
        Dim clsFileDialog As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(370631))
        Dim clsFileDialogFilters As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(370823))
        Dim clsFileDialogSelectedItems As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(127754))
        Dim clsFileSystemAccess As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(370908))
        Dim clsRangeEntry As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(371092))
        Dim clsRangeLink As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(371189))

        Dim colCells As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(371306))

        Dim cmdAcceptLabeledRanges As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(371385))
        Dim cmdEditRange As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(371480))

        Dim dgvLabeledRanges As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(371515))
        Dim dtpDateTime As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(153755))

        Dim exlApplication As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(371580))

        Dim frmLabeledRanges As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(371623))

        Dim htmTestHTML As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(371688))

        Dim imgAGENCYicon As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(371763))

        Dim lblProperties As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(371890))

        Dim mnuRangeEntryPopup As Integer = ColumnIndexList.Add(ManifestDataHolder.GetString2(371991))

    End Sub
    ''' <summary>
    ''' This method will validation on date in main form
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ValidateDates() As Boolean
        ' The checks form one ElseIf chain, so only the first failing rule is reported, and the
        ' offending picker gets focus; the current period start must always be ticked.
        If Not dte_CStart.Checked Then
            MessageBox.Show(ManifestDataHolder.GetString2(613838))
            dte_CStart.Focus()
            Return False
        ElseIf CDbl(DateToNumber(dte_CStart.Value)) >= Val(CDbl(XBRL.MaxYearAllowed_New).ToString & ManifestDataHolder.GetString2(613935)) Then
            MessageBox.Show(ManifestDataHolder.GetString2(613944) & XBRL.MaxYearAllowed_New.ToString)
            dte_CStart.Focus()
            Return False
        ElseIf Not dte_CEnd.Checked Then
            MessageBox.Show(ManifestDataHolder.GetString2(614104))
            dte_CEnd.Focus()
            Return False
        ElseIf dte_CMeetng.Checked = True And TextNormalizer.Normalize(NatureOfReport) <> TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(107313)) Then
            MessageBox.Show(ManifestDataHolder.GetString2(614197))
            dte_CMeetng.Focus()
            Return False
        ElseIf dte_CClosureStart.Checked = False And dte_CClosureEnd.Checked Then
            MessageBox.Show(ManifestDataHolder.GetString2(614339))
            dte_CClosureStart.Focus()
            Return False
        ElseIf dte_CClosureEnd.Checked = False And dte_CClosureStart.Checked Then
            MessageBox.Show(ManifestDataHolder.GetString2(614473))
            dte_CClosureEnd.Focus()
            Return False
        ElseIf DateToNumber(dte_CClosureStart.Value) < DateToNumber(dte_CMeetng.Value) And (dte_CClosureEnd.Checked = True Or dte_CClosureStart.Checked = True) And dte_CMeetng.Checked = True Then
            MessageBox.Show("Date of approval of the board's report must be between the period of the board's report.", "XBRL", MessageBoxButtons.OK, MessageBoxIcon.Error)
            dte_CClosureStart.Focus()
            Return False
        ElseIf DateToNumber(dte_CClosureEnd.Value) < DateToNumber(dte_CClosureStart.Value) And (dte_CClosureEnd.Checked = True Or dte_CClosureStart.Checked = True) Then
            MessageBox.Show("End date must be greater than or equal to start date.", "XBRL", MessageBoxButtons.OK, MessageBoxIcon.Error)
            dte_CClosureEnd.Focus()
            Return False
        ElseIf DateToNumber(dte_CMeetng.Value) < DateToNumber(dte_CEnd.Value) And dte_CMeetng.Checked = True Then
            MessageBox.Show("Date of approval of the board's report must be between the period of the board's report.", "XBRL", MessageBoxButtons.OK, MessageBoxIcon.Error)
            dte_CMeetng.Focus()
            Return False
        ElseIf DateToNumber(dte_CEnd.Value) < DateToNumber(dte_CStart.Value) Then
            MessageBox.Show("End date must be greater than or equal to start date.", "XBRL", MessageBoxButtons.OK, MessageBoxIcon.Error)
            dte_CEnd.Focus()
            Return False
        ElseIf DateToNumber(dte_CStart.Value) = DateToNumber(dte_PStart.Value) Then
            MessageBox.Show(ManifestDataHolder.GetString2(614932), "XBRL", MessageBoxButtons.OK, MessageBoxIcon.Error)
            dte_CStart.Focus()
            Return False
        ElseIf DateToNumber(dte_CEnd.Value) = DateToNumber(dte_PEnd.Value) Then
            MessageBox.Show(ManifestDataHolder.GetString2(614932), "XBRL", MessageBoxButtons.OK, MessageBoxIcon.Error)
            dte_CEnd.Focus()
            Return False
        ElseIf YearOfOperationCheck.Checked = True And (AppSettings.ColumnCount = Industry_Type.Insurance And (dte_OStart.Checked = True Or dte_OEnd.Checked = True)) Then
            MessageBox.Show("Previous year checkbox and other year are not equal.", "XBRL", MessageBoxButtons.OK, MessageBoxIcon.Error)
            dte_OStart.Focus()
            Return False
        ElseIf YearOfOperationCheck.Checked = False Then
            If Not dte_PStart.Checked Then
                MessageBox.Show(ManifestDataHolder.GetString2(613838))
                dte_PStart.Focus()
                Return False
            ElseIf Not dte_PEnd.Checked Then
                MessageBox.Show(ManifestDataHolder.GetString2(614104))
                dte_PEnd.Focus()
                Return False
            ElseIf DateToNumber(dte_PEnd.Value) < DateToNumber(dte_PStart.Value) Then
                MessageBox.Show("End date must be greater than or equal to start date.", "XBRL", MessageBoxButtons.OK, MessageBoxIcon.Error)
                dte_PEnd.Focus()
                Return False
            ElseIf dte_OStart.Checked = True And DateToNumber(dte_OEnd.Value) < DateToNumber(dte_OStart.Value) Then
                MessageBox.Show("End date must be greater than or equal to start date.", "XBRL", MessageBoxButtons.OK, MessageBoxIcon.Error)
                dte_OEnd.Focus()
                Return False
            ElseIf DateToNumber(dte_PMeetng.Value) < DateToNumber(dte_PEnd.Value) And dte_PMeetng.Checked = True Then
                MessageBox.Show("Date of approval of the board's report must be between the period of the board's report.", "XBRL", MessageBoxButtons.OK, MessageBoxIcon.Error)
                dte_PMeetng.Focus()
                Return False
            ElseIf dte_OEnd.Checked = True And (DateToNumber(dte_PStart.Value) > DateToNumber(dte_OEnd.Value)) = False Then
                MessageBox.Show("Date of other period must be less than previous start date.", "XBRL", MessageBoxButtons.OK, MessageBoxIcon.Error)
                dte_OEnd.Focus()
                Return False
            ElseIf (DateToNumber(dte_CStart.Value) > DateToNumber(dte_PEnd.Value)) = False And dte_PMeetng.Checked = True Then
                MessageBox.Show("Date of approval of the board's report must be between the period of the board's report.", "XBRL", MessageBoxButtons.OK, MessageBoxIcon.Error)
                dte_PMeetng.Focus()
                Return False
            End If
        End If

        ' Reached only when no rule in the chain matched.
        Return True
    End Function

    ''' <summary>
    ''' Creating the tables that hold the saved values and the taxonomy rows
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateDataTables()
        ' dt_SaveData is replaced on every call, so rows saved earlier are dropped. Its six
        ' columns take their names and types from looked-up strings, with only two distinct type
        ' names among them.
        dt_SaveData = New DataTable
        Dim colPara As DataColumn = dt_SaveData.Columns.Add(ManifestDataHolder.GetString2(218258), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim colDim As DataColumn = dt_SaveData.Columns.Add(ManifestDataHolder.GetString2(135666), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim colPer As DataColumn = dt_SaveData.Columns.Add(ManifestDataHolder.GetString2(219197), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim colCspH As DataColumn = dt_SaveData.Columns.Add(ManifestDataHolder.GetString2(28060), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim colVali As DataColumn = dt_SaveData.Columns.Add(ManifestDataHolder.GetString2(21383), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim colScal As DataColumn = dt_SaveData.Columns.Add(ManifestDataHolder.GetString2(45848), Type.GetType(ManifestDataHolder.GetString2(76066)))
        dt_SaveData.AcceptChanges()

        ' SecondSaveData repeats five of dt_SaveData's column keys in the same order and leaves
        ' out the one that dt_taxonomy reuses for clm_Dim_Name. Resetting _rowCounter here keeps
        ' its count in step with the new, empty table.
        SecondSaveData = New DataTable
        Dim clmPa As DataColumn = SecondSaveData.Columns.Add(ManifestDataHolder.GetString2(218258), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim clmDi As DataColumn = SecondSaveData.Columns.Add(ManifestDataHolder.GetString2(135666), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim clmPer As DataColumn = SecondSaveData.Columns.Add(ManifestDataHolder.GetString2(219197), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim clmCsp As DataColumn = SecondSaveData.Columns.Add(ManifestDataHolder.GetString2(28060), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim clmScal As DataColumn = SecondSaveData.Columns.Add(ManifestDataHolder.GetString2(45848), Type.GetType(ManifestDataHolder.GetString2(76066)))
        _rowCounter = 0

        'Create structure to show Taxonomy values
        dt_taxonomy = New DataTable
        ' dt_taxonomy gets sixteen columns; several share the name keys used for the save tables,
        ' so values can be copied between them by column name.
        Dim clm_Taxonomy As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(26016), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim clm_label As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(219181), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim clm_reference As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(128536), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim clm_Value_Type As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(219188), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim clm_Field_Type As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(135666), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim clm_IsSuffix As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(219197), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim clm_Next_Line As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(28060), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim clm_Format_1 As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(21113), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim clm_Format_2 As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(81708), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim clm_Pattern As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(81691), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim clm_Dim_Id As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(36402), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim clm_Dim_Name As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(21383), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim clm_Dim_Value As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(27604), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim clm_Mem_Id As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(615736), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim clm_Mem_Name As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(21098), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim clm_Mem_Def_Val As DataColumn = dt_taxonomy.Columns.Add(ManifestDataHolder.GetString2(19812), Type.GetType(ManifestDataHolder.GetString2(76066)))

        ' The table has no rows at this point, so AcceptChanges leaves it with a clean row state
        ' before it is filled.
        dt_taxonomy.AcceptChanges()
    End Sub


    ''' <summary>
    ''' Assigning default dates to the period controls
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeDates()
        Try
            ' Start dates use the constants C_MONTH_ONE and C_DAY_ONE. The year comes from
            ' Val(AppSettings.DefaultNumberFormat), less C_YEAR_ONE for the previous period and
            ' less C_YEAR_TWO for the other period. Text that Val cannot read gives 0, and year 0
            ' makes the DateTime constructor throw.
            dte_CStart.Value = New DateTime(CInt(Val(AppSettings.DefaultNumberFormat)), C_MONTH_ONE, C_DAY_ONE)
            dte_PStart.Value = New DateTime(CInt(Val(AppSettings.DefaultNumberFormat) - C_YEAR_ONE), C_MONTH_ONE, C_DAY_ONE)
            dte_OStart.Value = New DateTime(CInt(Val(AppSettings.DefaultNumberFormat) - C_YEAR_TWO), C_MONTH_ONE, C_DAY_ONE)

            ' Current end, closure and current meeting pickers take their year from
            ' AppSettings.DefaultDateFormat. The previous end and previous meeting take it from
            ' DefaultNumberFormat without subtracting a year, and the other end subtracts
            ' C_YEAR_TWO.
            dte_CEnd.Value = New DateTime(CInt(Val(AppSettings.DefaultDateFormat)), C_MONTH_LAST, C_DAY_LAST)
            dte_PEnd.Value = New DateTime(CInt(Val(AppSettings.DefaultNumberFormat)), C_MONTH_LAST, C_DAY_LAST)
            dte_OEnd.Value = New DateTime(CInt(Val(AppSettings.DefaultNumberFormat) - C_YEAR_TWO), C_MONTH_LAST, C_DAY_LAST)

            dte_CClosureStart.Value = New DateTime(CInt(Val(AppSettings.DefaultDateFormat)), C_MONTH_LAST, C_DAY_LAST)
            dte_CClosureEnd.Value = New DateTime(CInt(Val(AppSettings.DefaultDateFormat)), C_MONTH_LAST, C_DAY_LAST)
            dte_CMeetng.Value = New DateTime(CInt(Val(AppSettings.DefaultDateFormat)), C_MONTH_LAST, C_DAY_LAST)
            dte_PMeetng.Value = New DateTime(CInt(Val(AppSettings.DefaultNumberFormat)), C_MONTH_LAST, C_DAY_LAST)

            ' Formatting is applied only after every value is set, so a failed assignment above
            ' skips formatting for all ten pickers.
            SetDateCustomFormat(dte_CStart, True)
            SetDateCustomFormat(dte_PStart, True)
            SetDateCustomFormat(dte_OStart, True)

            SetDateCustomFormat(dte_CEnd, True)
            SetDateCustomFormat(dte_PEnd, True)
            SetDateCustomFormat(dte_OEnd, True)

            SetDateCustomFormat(dte_CClosureStart, True)
            SetDateCustomFormat(dte_CClosureEnd, True)
            SetDateCustomFormat(dte_CMeetng, True)

            SetDateCustomFormat(dte_PMeetng, True)
        Catch ex As Exception
            ' One exception stops the sequence, so pickers assigned before the failing line keep
            ' their new values and the rest keep their old ones.
            SessionState.ShowError(ManifestDataHolder.GetString2(615749) & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Loads the taxonomy tree from the export data
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadTaxonomyTree()
        ' Fresh tables must exist before nodes are built, since the child-building code and later
        ' saving work on these shared fields.
        CreateDataTables()

        ' The grid and both lookup tables are cleared together so stale node paths or codes cannot
        ' point into the new tree.
        tgv_Taxonomy.Nodes.Clear()
        NodeIndexPaths = New Hashtable
        CodeIndexPaths = New Hashtable
        IsLoadingTree = True

        ' Top-level rows are those of the named export table that match the fixed filter
        ' expression; each one yields a top-level node.
        Dim dr_taxonomy As DataRow() = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(26001))
        For Each drow As DataRow In dr_taxonomy
            Try
                ' OutputBuilder is reset for each row, so the text checked below holds only the
                ' output collected while building that row's subtree.
                OutputBuilder = New System.Text.StringBuilder
                Dim mainnode As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes.Add("")
                ' oNewNode is the node at position C_TREE_ONE_ZERO of the top-level collection,
                ' not necessarily the one just added; LoadTaxonomyTreeFromView uses the added
                ' node.
                Dim oNewNode As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes(C_TREE_ONE_ZERO)
                Dim node As TreeNode = New TreeNode()

                ' Element 0 of the Tag list holds the row's code value, which is also the key into
                ' CodeIndexPaths.
                oNewNode.Tag = New ArrayList
                oNewNode.Tag.Add(drow.Item(ManifestDataHolder.GetString2(26016)))
                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(oNewNode), NodeStyleColorProvider.CreateDefault())

                ' A missing or unreadable caption column is ignored and the node keeps its empty
                ' first cell.
                Try
                    oNewNode.Cells(C_COL_INDEX_ZERO).Value = drow.Item(ADDITIONAL_COL_CAPTION)
                Catch ex As Exception
                End Try

                oNewNode.ImageIndex = C_TREE_ONE_ZERO
                ' Only the first node seen for a code is recorded; a duplicate code keeps the
                ' LookupKey stored for its first occurrence.
                If CodeIndexPaths(oNewNode.Tag(0)) Is Nothing Then
                    CodeIndexPaths.Add(oNewNode.Tag(0), LookupKey)
                End If

                'Build child nodes
                PopulateTreeNodes(drow, oNewNode, AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(26277)), ManifestDataHolder.GetString2(219316), C_STR_ARRAY_ZERO)

                ' When the cleaned output differs from the fixed comparison string, it is written
                ' to a file under the startup path. Append is False, so each such row overwrites
                ' the file and it ends up holding only the last row's text.
                If SessionState.Clean(OutputBuilder.ToString) <> ManifestDataHolder.GetString2(45514) Then
                    Dim sw As StreamWriter = New StreamWriter(Application.StartupPath & ManifestDataHolder.GetString2(367907), False)
                    sw.Write(OutputBuilder.ToString)
                    sw.Flush()
                    sw.Close()
                End If
            Catch ex As Exception
            End Try
        Next
        ' IsLoadingTree is cleared inside the Try before Expand, so it is reset even when no nodes
        ' exist and Expand throws.
        Try
            IsLoadingTree = False
            Dim CheckExpand As Boolean = tgv_Taxonomy.Nodes(C_TREE_ONE_ZERO).Expand()
        Catch ex As Exception
        End Try
        ' Headers and borders are switched off in AppSettings after every row has been processed.
        SessionState.gCalculateRunningTime()
        AppSettings.ShowHeaders = False
        AppSettings.ShowBorders = False
    End Sub

    ''' <summary>
    ''' Loads the taxonomy tree from the statement view of the export data
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadTaxonomyTreeFromView()
        ' Follows the same steps as LoadTaxonomyTree, but it reads a different export table and
        ' builds children with AddTaxonomyNodes. It also clears ExportBuffers.VisibleColumns and
        ' ends by offering to reopen Excel.
        CreateDataTables()

        ExportBuffers.VisibleColumns = New ArrayList
        tgv_Taxonomy.Nodes.Clear()
        NodeIndexPaths = New Hashtable
        CodeIndexPaths = New Hashtable
        IsLoadingTree = True

        Dim dr_taxonomy As DataRow() = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(26001))
        For Each drow As DataRow In dr_taxonomy
            Try
                OutputBuilder = New System.Text.StringBuilder
                Dim mainnode As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes.Add("")
                ' The node just added is used directly, so each row's subtree hangs under its own
                ' top-level node.
                Dim oNewNode As AdvancedDataGridView.TreeGridNode = mainnode
                Dim node As TreeNode = New TreeNode()

                oNewNode.Tag = New ArrayList
                oNewNode.Tag.Add(drow.Item(ManifestDataHolder.GetString2(26016)))
                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(oNewNode), NodeStyleColorProvider.CreateDefault())

                Try
                    oNewNode.Cells(C_COL_INDEX_ZERO).Value = drow.Item(ADDITIONAL_COL_CAPTION)
                Catch ex As Exception
                End Try

                oNewNode.ImageIndex = C_TREE_ONE_ZERO
                ' As in LoadTaxonomyTree, a repeated code keeps the LookupKey of its first node.
                If CodeIndexPaths(oNewNode.Tag(0)) Is Nothing Then
                    CodeIndexPaths.Add(oNewNode.Tag(0), LookupKey)
                End If

                'Build child nodes
                AddTaxonomyNodes(drow, oNewNode, AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(20559)), ManifestDataHolder.GetString2(219316), C_STR_ARRAY_ZERO)

                ' Output is written per row with overwrite, so the file ends with the last
                ' non-matching row's text only.
                If SessionState.Clean(OutputBuilder.ToString) <> ManifestDataHolder.GetString2(45514) Then
                    Dim sw As StreamWriter = New StreamWriter(Application.StartupPath & ManifestDataHolder.GetString2(367907), False)
                    sw.Write(OutputBuilder.ToString)
                    sw.Flush()
                    sw.Close()
                End If
            Catch ex As Exception
            End Try
        Next
        Try
            ' Cleared before Expand so an empty tree still leaves IsLoadingTree False.
            IsLoadingTree = False
            Dim CheckExpand As Boolean = tgv_Taxonomy.Nodes(C_TREE_ONE_ZERO).Expand()
        Catch ex As Exception
        End Try

        SessionState.gCalculateRunningTime()
        AppSettings.ShowHeaders = False
        AppSettings.ShowBorders = False
        ' Runs only after the tree is built and the display flags are set, so any reopening
        ' happens against the finished tree.
        PromptReopenExcel()
    End Sub


    ''' <summary>
    ''' Offers to reopen the Excel workbook when the export data asks for it
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PromptReopenExcel()
        Try
            ' The prompt appears only when at least one row of the named table matches the filter.
            ' The dialog's buttons and icon, and the result that triggers reopening, all come from
            ' EnumLookup.
            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(381899)).Select(ManifestDataHolder.GetString2(381924)).Count() > 0 Then
                If MessageBox.Show(ManifestDataHolder.GetString2(615788), "XBRL", CType(EnumLookup.GetInt(545528), MessageBoxButtons), CType(EnumLookup.GetInt(545532), MessageBoxIcon)) = CType(EnumLookup.GetInt(545536), DialogResult) Then
                    ' Reopening is delegated to the main form held in FormRegistry; any other
                    ' dialog result leaves Excel as it is.
                    FormRegistry.MainForm.ReOpenExcel()
                End If
            End If
        Catch ex As Exception
            ' Any failure, including a missing table in ExportData, is reported with the exception
            ' message rather than thrown to the caller.
            SessionState.ShowError(ManifestDataHolder.GetString2(615932) & ex.Message)
        End Try
    End Sub

End Class
