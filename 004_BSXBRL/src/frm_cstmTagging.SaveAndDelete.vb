' Saves, deletes and resets custom tags for the node selected in the tgv_Taxonomy tree grid, and
' also handles a few menu and close actions. Saving opens a details dialog, then adds two rows to
' _workTable, fills missing amount cells from the "Data" table, recomputes the node's cells 4 and
' 6 from dt_SaveData and persists through SaveTaggingData; the footnote variant also writes
' current- and previous-year footnote records. Every database step goes through _remoteServer, and
' most calls reinitialise its connection before executing. A write counts as successful when it
' reports a positive row count, or, in most calls, when AppSettings.ConnectionStatus is empty.
' Reset soft-deletes both tag instances, then rebuilds the "Data" table, the custom table and the
' tree.
Imports WebControlCS.CDate_Time
Imports RemoteClass
Imports WebControl
Imports System.Drawing.Drawing2D
Imports Microsoft.Web.WebUtilClient
Imports BSXBRL.Global_Variables
Imports BSXBRL.clsUtil
Imports Brasatia.CGST.ENTITY
Imports System.Web
Imports WebControlCS.DataSetCodec
Imports WebControlCS.classutil_class
Imports BSXBRL.MdiMain
Imports Brasatia.CGST.DALC
Imports exIstence
Imports BSXBRL.Gen_Funcs
Imports App

Partial Public Class frm_cstmTagging
    Inherits Form

    ''' <summary>
    ''' The returned DialogResult is never used. The branch is chosen from Save_Flag and
    ''' SaveWidFootNote_Flag as they stand after ShowDialog returns, and Save_Flag wins when both
    ''' are True. If neither is True, nothing is saved.
    ''' </summary>
    Private Sub OnSaveClicked(ByVal sender As Object, ByVal e As EventArgs) Handles ViewDetailsToolStripMenuItem.Click
        Try
            Dim detailsForm As Frm_ShowDetailsNew = New Frm_ShowDetailsNew()
            detailsForm.SendOption(ModelDataSet, tgv_Taxonomy.CurrentNode, EnumLookup.GetInt(272096))
            Dim result As DialogResult = detailsForm.ShowDialog()

            ' Two _workTable rows are added for the current node's tag, one flagged
            ' AppSettings.Original and one AppSettings.Current. This keeps both flag values in
            ' step for later steps.
            If Save_Flag = True Then
                Dim curRows As DataRowCollection = _workTable.Rows
                Dim curRow As DataRow = curRows.Add("", tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272120)), "", "", AppSettings.Original)
                Dim preRows As DataRowCollection = _workTable.Rows
                Dim preRow As DataRow = preRows.Add("", tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272156)), "", "", AppSettings.Current)
                Dim dataTbl As DataTable = ModelDataSet.Tables("Data")
                ' The filter joins the node's tag value, a separator string and the selected
                ' cmb_Name entry's ItemData1. Each matching row whose "Amt"+acd key is not yet in
                ' dt_SaveData goes to WriteCellText, so rows already present are not written a
                ' second time.
                Dim dataRows As DataRow() = dataTbl.Select("acd='" & CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272192))) & ManifestDataHolder.GetString2(393556) & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & "'")
                For Each row As DataRow In dataRows
                    If dt_SaveData.Select("ccd='" & "Amt" & CStr(row("acd")) & "'").Length <= 0 Then
                        WriteCellText(CStr(row("acd")))
                    End If
                Next
                ' Cell 4 gets the dt_SaveData aggregate for this tag with the Original flag, and
                ' cell 6 gets the same aggregate with the Current flag. Each result passes through
                ' SessionState.Clean and then NumberConverter.Format before display.
                tgv_Taxonomy.CurrentNode.Cells(4).Value = NumberConverter.Format(SessionState.Clean(dt_SaveData.Compute(ManifestDataHolder.GetString2(378187), "acd='" & CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272232))) & ManifestDataHolder.GetString2(42244) & AppSettings.Original)))
                tgv_Taxonomy.CurrentNode.Cells(6).Value = NumberConverter.Format(SessionState.Clean(dt_SaveData.Compute(ManifestDataHolder.GetString2(378187), "acd='" & CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272248))) & ManifestDataHolder.GetString2(42244) & AppSettings.Current)))
                ' When the normalised tag text contains "10000", the parent node's totals are
                ' updated first. In both cases RefreshTaxonomyRow receives a tag value whose index
                ' depends on whether LookupTaxonomyField returns a non-empty string.
                If StringMatcher.Contains(TextNormalizer.Normalize(CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272260)))), "10000") Then
                    UpdateNodeTotals(tgv_Taxonomy.CurrentNode.Parent)
                    If LookupTaxonomyField(CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272272)))) <> "" Then
                        RefreshTaxonomyRow(CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272288))))
                    Else
                        RefreshTaxonomyRow(CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272300))))
                    End If
                Else
                    If LookupTaxonomyField(CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272312)))) <> "" Then
                        RefreshTaxonomyRow(CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272328))))
                    Else
                        RefreshTaxonomyRow(CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272340))))
                    End If
                End If
                ' Persisting runs only after the grid cells and totals are updated.
                ' HandleNodeChanged is then called for the same current node.
                SaveTaggingData()
                HandleNodeChanged(tgv_Taxonomy.CurrentNode)
            ElseIf SaveWidFootNote_Flag = True Then
                Dim curRows As DataRowCollection = _workTable.Rows
                Dim curRow As DataRow = curRows.Add("", tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272364)), "", "", AppSettings.Original)
                Dim preRows As DataRowCollection = _workTable.Rows
                Dim preRow As DataRow = preRows.Add("", tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272400)), "", "", AppSettings.Current)
                Dim dataTbl As DataTable = ModelDataSet.Tables("Data")
                Dim dataRows As DataRow() = dataTbl.Select("acd='" & CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272436))) & ManifestDataHolder.GetString2(393556) & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & "'")
                For Each row As DataRow In dataRows
                    If dt_SaveData.Select("ccd='" & "Amt" & CStr(row("acd")) & "'").Length <= 0 Then
                        WriteCellText(CStr(row("acd")))
                    End If
                Next
                tgv_Taxonomy.CurrentNode.Cells(4).Value = NumberConverter.Format(SessionState.Clean(dt_SaveData.Compute(ManifestDataHolder.GetString2(378187), "acd='" & CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272476))) & ManifestDataHolder.GetString2(42244) & AppSettings.Original)))
                tgv_Taxonomy.CurrentNode.Cells(6).Value = NumberConverter.Format(SessionState.Clean(dt_SaveData.Compute(ManifestDataHolder.GetString2(378187), "acd='" & CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272492))) & ManifestDataHolder.GetString2(42244) & AppSettings.Current)))
                If StringMatcher.Contains(TextNormalizer.Normalize(CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272504)))), "10000") Then
                    UpdateNodeTotals(tgv_Taxonomy.CurrentNode.Parent)
                    If LookupTaxonomyField(CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272516)))) <> "" Then
                        RefreshTaxonomyRow(CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272532))))
                    Else
                        RefreshTaxonomyRow(CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272544))))
                    End If
                Else
                    If LookupTaxonomyField(CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272556)))) <> "" Then
                        RefreshTaxonomyRow(CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272572))))
                    Else
                        RefreshTaxonomyRow(CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272584))))
                    End If
                End If
                SaveTaggingData()
                HandleNodeChanged(tgv_Taxonomy.CurrentNode)
                ' For the current-year record, CurrYrFootNote supplies both the FinFootNote and
                ' the PrevYrVal parameters.
                Dim CurrFinFootNote, cFN, prevFinFootNote, pFN As String
                CurrFinFootNote = CurrYrFootNote
                cFN = CurrYrFootNote
                Dim cmd As OleDbCommand = New OleDbCommand()
                ' The connection is reinitialised to the source path before each pair of remote
                ' calls. A plain statement keyed on the entity prefix, the node tag and the
                ' Original flag runs before the parameterised command.
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, Single_User_Windows(), EnumLookup.GetInt(272588))
                Dim Part1 As Integer = _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, ManifestDataHolder.GetString2(140433) & CStr(cmb_Name.ItemData(cmb_Name.SelectedIndex)) & ManifestDataHolder.GetString2(81708) & CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272620))) & ManifestDataHolder.GetString2(21329) & AppSettings.Original, AppSettings.ConnectionStatus, Nothing)
                cmd.CommandText = ManifestDataHolder.GetString2(140027)
                Dim iPrmtr As OleDbParameterCollection = cmd.Parameters
                ' The key is the selected cmb_Name ItemData value plus a separator plus the node
                ' tag, which is the same shape DeleteTag builds. The parameters reach
                ' wsGetInDataReturnStringParameters in the order they are added here.
                Dim fp1 As OleDbParameter = iPrmtr.AddWithValue("acd", CStr(cmb_Name.ItemData(cmb_Name.SelectedIndex)) & ManifestDataHolder.GetString2(81708) & tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272640)))
                Dim fp As OleDbParameter = cmd.Parameters.AddWithValue("FinFootNote", CurrFinFootNote)
                Dim fp23 As OleDbParameter = cmd.Parameters.AddWithValue("FinfootNoteFlag", AppSettings.Original)
                Dim fp2 As OleDbParameter = cmd.Parameters.AddWithValue("Source", EnumLookup.GetInt(272644))
                Dim fp3 As OleDbParameter = cmd.Parameters.AddWithValue("modifyFlg", AppSettings.Original)
                Dim fp4 As OleDbParameter = cmd.Parameters.AddWithValue("ReadOnly", AppSettings.Current)
                Dim fp6 As OleDbParameter = cmd.Parameters.AddWithValue("PrevYrVal", cFN)
                ' Or evaluates both sides, so the command always runs before the status is read. A
                ' count of 0 with an empty status still counts as success, and column 1 is then
                ' shown in bold blue.
                If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, wsGetInDataReturnStringParameters(cmd))) > 0 Or StringConverter2.AsString(AppSettings.ConnectionStatus) = "" Then
                    SetModifiedFont(tgv_Taxonomy.CurrentNode, 1)
                Else
                    SessionState.ShowError(AppSettings.ConnectionStatus & ManifestDataHolder.GetString2(393641))
                End If

                ' The previous-year pass mirrors the first. The only differences are PrvYrFootNote
                ' for both values and AppSettings.Current as FinfootNoteFlag; modifyFlg and
                ' ReadOnly are unchanged.
                prevFinFootNote = PrvYrFootNote
                pFN = PrvYrFootNote
                cmd = New OleDbCommand()
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, Single_User_Windows(), EnumLookup.GetInt(272664))
                Dim Part2 As Integer = _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, ManifestDataHolder.GetString2(140433) & CStr(cmb_Name.ItemData(cmb_Name.SelectedIndex)) & ManifestDataHolder.GetString2(81708) & CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272696))) & ManifestDataHolder.GetString2(21329) & AppSettings.Current, AppSettings.ConnectionStatus, Nothing)
                cmd.CommandText = ManifestDataHolder.GetString2(140027)
                Dim iPrmtr1 As OleDbParameterCollection = cmd.Parameters
                Dim fp11 As OleDbParameter = iPrmtr1.AddWithValue("acd", CStr(cmb_Name.ItemData(cmb_Name.SelectedIndex)) & ManifestDataHolder.GetString2(81708) & tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272716)))
                Dim fp12 As OleDbParameter = cmd.Parameters.AddWithValue("FinFootNote", prevFinFootNote)
                Dim fp123 As OleDbParameter = cmd.Parameters.AddWithValue("FinfootNoteFlag", AppSettings.Current)
                Dim fp22 As OleDbParameter = cmd.Parameters.AddWithValue("Source", EnumLookup.GetInt(272720))
                Dim fp31 As OleDbParameter = cmd.Parameters.AddWithValue("modifyFlg", AppSettings.Original)
                Dim fp41 As OleDbParameter = cmd.Parameters.AddWithValue("ReadOnly", AppSettings.Current)
                Dim fp61 As OleDbParameter = cmd.Parameters.AddWithValue("PrevYrVal", pFN)
                If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, wsGetInDataReturnStringParameters(cmd))) > 0 Or StringConverter2.AsString(AppSettings.ConnectionStatus) = "" Then
                    SetModifiedFont(tgv_Taxonomy.CurrentNode, 1)
                Else
                    SessionState.ShowError(AppSettings.ConnectionStatus & ManifestDataHolder.GetString2(393641))
                End If
                ' Taxonomy data is reloaded only after both footnote writes, whether each write
                ' succeeded or showed an error.
                ReloadTaxonomyData()
            End If
        Catch ex As Exception
            ' Any exception in either branch is shown as a message. Rows already added, cells
            ' already changed and writes already made are not undone.
            SessionState.ShowError(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A property form is created, configured with the node's tag as an integer and kept in
    ''' FormRegistry.PropertyForm. The dialog actually shown is the opacity form, whose shared
    ''' FormType is set before ShowDialog.
    ''' </summary>
    Private Sub OpenPropertyForm(ByVal sender As Object, ByVal e As EventArgs) Handles PropertiesToolStripMenuItem.Click
        FormRegistry.PropertyForm = New Frm_Property()
        FormRegistry.PropertyForm.TopMost = True
        FormRegistry.PropertyForm.SendOption(CInt(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272752))), ManifestDataHolder.GetString2(392751))
        FormRegistry.OpacityForm = New Frm_Opacity()
        Frm_Opacity.FormType = "SameDef"
        Dim result As DialogResult = FormRegistry.OpacityForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Marks column i of the node as modified: blue text in bold 8-point Times New Roman. A new
    ''' Font is created on each call.
    ''' </summary>
    Sub SetModifiedFont(ByVal node As AdvancedDataGridView.TreeGridNode, ByVal i As Integer)
        node.Cells(i).Style.ForeColor = Color.Blue
        node.Cells(i).Style.Font = New Font("Times New Roman", 8, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' Stores the parent cell text and the primary label in fields before anything else, so they
    ''' are set even if the delete fails. The command uses the same prefix-plus-tag key that the
    ''' save path writes.
    ''' </summary>
    Private Sub DeleteTag(ByVal sender As Object, ByVal e As EventArgs)
        Try
            _currentYearLabel = GetParentCellText(tgv_Taxonomy.CurrentNode)
            _previousYearLabel = GetPrimaryLabel(tgv_Taxonomy.CurrentNode)
            Dim tablePrefix As String = CStr(cmb_Name.ItemData(cmb_Name.SelectedIndex)) & ManifestDataHolder.GetString2(81708)
            Dim conceptKey As String = CStr(tablePrefix & tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(272772)))
            Dim cmd As OleDbCommand = New OleDbCommand()
            cmd.CommandText = ManifestDataHolder.GetString2(378494)
            Dim keyParam As OleDbParameter = cmd.Parameters.AddWithValue("acd", conceptKey)
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, Single_User_Windows(), EnumLookup.GetInt(272776))
            ' Local rows are touched only when the remote delete reports at least one row.
            ' Otherwise the user gets a message box and the local data is left as it was.
            If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, wsGetInDataReturnStringParameters(cmd))) > 0 Then
                Dim Custom_tagging As DataRow()
                ' Select returns an array, so deleting rows inside the loop does not disturb the
                ' iteration. Delete only marks rows as deleted, except for rows added since the
                ' last AcceptChanges, which are removed at once.
                Custom_tagging = ModelDataSet.Tables("Custom_Tagging").Select(ManifestDataHolder.GetString2(129004) & CStr(TextConverter.Normalize(conceptKey)) & ManifestDataHolder.GetString2(235902))
                For Each ccRow As DataRow In Custom_tagging
                    ccRow.Delete()
                Next
                ApplyCellStyles(tgv_Taxonomy.CurrentNode)
            Else
                Dim msgResult As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(378619), CType(EnumLookup.GetInt(272792), MsgBoxStyle))
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Performs a soft delete by setting DelFlag to 'Y' for the given instance; no row is removed.
    ''' Status text is shown only when no row changed and ConnectionStatus is not empty, so 0 rows
    ''' with an empty status stays silent.
    ''' </summary>
    Private Sub RemoveTagById(ByVal e As Integer)
        Try
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, Single_User_Windows(), EnumLookup.GetInt(272796))
            If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, "Update Cstm_Tag_Mst_new SET DelFlag='Y' Where custom_Tagging_inst=" & CStr(e), AppSettings.ConnectionStatus, Nothing) > 0 Or StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                Dim dsMsg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If
        Catch ex As Exception
            SessionState.ShowError(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the dataset from the server. The "Data" table arrives as compressed bytes and is
    ''' decompressed locally, while the second table is filled directly over a separately built
    ''' connection.
    ''' </summary>
    Private Sub ReloadDataSets()
        Dim customDtl As DataTable = New DataTable()
        Dim tableBytes As Byte() = _remoteServer.GetDataTableNew(AppSettings.Connection, ManifestDataHolder.GetString2(11584), AppSettings.ConnectionStatus)
        Dim dataTbl As DataTable
        Dim JK As Integer = 0
        dataTbl = WebControlCS.DataSetCodec.DecompressDataTable(tableBytes, JK)
        dataTbl.TableName = "Data"
        _remoteServer.InitialiseConn(AppSettings.Connection, ManifestDataHolder.GetString2(57823) & Single_User_Windows() & ManifestDataHolder.GetString2(95705), Single_User_Windows(), EnumLookup.GetInt(272820))
        _remoteServer.GetDataTable(AppSettings.Connection, ManifestDataHolder.GetString2(393716), AppSettings.ConnectionStatus, customDtl, ManifestDataHolder.GetString2(20559))
        ' The connection is pointed back at the source path so that later calls do not keep using
        ' the connection built for the custom table.
        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, Single_User_Windows(), EnumLookup.GetInt(272824))
        ' Each old table is removed before its replacement is added, because adding a table with a
        ' name already in the collection throws. Removing a table that is absent also throws, so
        ' both tables must already exist.
        ModelDataSet.Tables.Remove("Data")
        ModelDataSet.Tables.Remove(ManifestDataHolder.GetString2(20559))
        ModelDataSet.Tables.Add(dataTbl)
        ModelDataSet.Tables.Add(customDtl)
        ' AcceptChanges clears the pending state of every row before the tree is rebuilt from the
        ' fresh tables.
        ModelDataSet.AcceptChanges()
        BuildTaxonomyNodes()
    End Sub

    ''' <summary>
    ''' On Yes, both instance ids are soft-deleted, and CInt requires AppSettings.Original and
    ''' Current to hold numeric text. RemoveTagById catches its own errors, so the reload and
    ''' ClearState still run if one delete fails.
    ''' </summary>
    Private Sub OnResetClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim Instance_Id As Integer = 0
        If MessageBox.Show(ManifestDataHolder.GetString2(378715), ManifestDataHolder.GetString2(355591), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Instance_Id = CInt(AppSettings.Original)
            RemoveTagById(Instance_Id)
            Instance_Id = CInt(AppSettings.Current)
            RemoveTagById(Instance_Id)
            ReloadDataSets()
            ClearState()
        End If
    End Sub

    Private Sub OnNodeClicked(ByVal Loc_Nd As AdvancedDataGridView.TreeGridNode)

    End Sub

    ''' <summary>
    ''' Makes btn_AutoTag visible again before closing the form.
    ''' </summary>
    Private Sub ToggleAutoTagButton(sender As Object, e As EventArgs) Handles btn_Close.Click
        btn_AutoTag.Visible = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Expands nodes depth-first, parent before children, so recursion depth equals the subtree's
    ''' depth. The value returned by Expand is discarded.
    ''' </summary>
    Private Sub ExpandAllNodes(ByVal tempNode As AdvancedDataGridView.TreeGridNode)
        Dim tempBool As Boolean = tempNode.Expand()
        For Each currNode As AdvancedDataGridView.TreeGridNode In tempNode.Nodes
            ExpandAllNodes(currNode)
        Next
    End Sub

    ''' <summary>
    ''' Only the current node's subtree is expanded, and nothing happens when no node is selected.
    ''' </summary>
    Private Sub OnExpandAllClicked(sender As Object, e As EventArgs) Handles ExpandAllToolStripMenuItem.Click
        If tgv_Taxonomy.CurrentNode IsNot Nothing Then
            ExpandAllNodes(tgv_Taxonomy.CurrentNode)
        End If
    End Sub

    ''' <summary>
    ''' Runs each time the box gains focus, clearing any text and restoring black text, not only the
    ''' first time.
    ''' </summary>
    Private Sub OnClearFilterClicked(sender As Object, e As EventArgs) Handles WebTextBox1.Enter
        WebTextBox1.Text = ""
        WebTextBox1.ForeColor = Color.Black
    End Sub

End Class
