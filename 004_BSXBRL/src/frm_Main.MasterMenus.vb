' Handles the main form's menus: running an update, opening the master and settings forms,
' building the calculation tree grid, and showing or hiding menu items by product type, demo
' status and settings values. Loading the tree runs on bkw_FillTree: LoadDataOnStart fills
' _dataSetSecondary, then hands FillTree to the UI thread, and FillTree and the recursive
' PopulateTree read Tables(0) of that data set. An update runs in order: CheckForUpdatesClick
' starts bkw_RunUpdate, RunProcessInBackground launches CopyUpdate.exe, and
' LaunchBackgroundProcess then starts tmr_update. Most form launchers keep one instance per form
' in a FormRegistry field and create a new one when that field is Nothing or disposed; the rest
' create a new form on every click.
Imports System.IO
Imports System.Data.OleDb
Imports App

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

#Region "Menus"

    ''' <summary>
    ''' Demo builds stop after the demo message and never download anything. Otherwise an update is
    ''' started only when HasNewerRevision returns True. The IsBusy check matters because
    ''' RunWorkerAsync throws InvalidOperationException while the worker is still running, so a
    ''' second click during a launch does nothing.
    ''' </summary>
    Private Sub CheckForUpdatesClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LiveUpdateToolStripMenuItem.Click
        If RemoteClass.XBRL.IsDemo = True Then
            Dim myVarDemo As MsgBoxResult = MsgBox(Constants.DEMOMSG, MsgBoxStyle.ApplicationModal, Nothing)
            Exit Sub
        End If

        ' The metadata download comes before the revision test on every non-demo click. When the
        ' test is False, the user gets the constNetConnection message and no update state is
        ' changed.
        DownloadMetadataFile()
        If Not HasNewerRevision() Then
            Dim myvatr As System.Windows.Forms.DialogResult = RemoteClass.MyMessageBox(constNetConnection, constHeaderMessage, System.Windows.Forms.MessageBoxButtons.OK)
            Exit Sub
        End If

        ' IsExpanded is set only on the path that goes on to launch the updater, before the worker
        ' starts.
        AppSettings.IsExpanded = True
        If Not bkw_RunUpdate.IsBusy Then
            ' Start the asynchronous operation.
            bkw_RunUpdate.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Looks for Viewer.exe in the startup folder. If the file is missing, it calls
    ''' SessionState.Clean() and checks for the file again, and starts it only if it now exists. If
    ''' it is still missing, nothing is started and no message appears. The started process is not
    ''' waited on.
    ''' </summary>
    Public Sub ViewerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewerToolStripMenuItem.Click
        ' Any exception is shown to the user in a message box.
        Try
            If File.Exists(Application.StartupPath & "\Viewer.exe") Then
                Dim viewerProcess As Process = Process.Start(Application.StartupPath & "\Viewer.exe")
            Else
                SessionState.Clean()
                If File.Exists(Application.StartupPath & "\Viewer.exe") Then
                    Dim downloadedProcess As Process = Process.Start(Application.StartupPath & "\Viewer.exe")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. It starts CopyUpdate.exe with the argument "Update" in a
    ''' normal window. Dispose frees only the Process component, and the started program keeps
    ''' running. If Start throws, for example a Win32Exception when the file is missing,
    ''' BackgroundWorker puts the exception in e.Error, and LaunchBackgroundProcess shows it.
    ''' </summary>
    Private Sub RunProcessInBackground(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bkw_RunUpdate.DoWork
        Dim objProcess As Process = New Process()
        Dim shell As Process = New Process()
        shell.StartInfo.FileName = Application.StartupPath & "\CopyUpdate.exe"
        shell.StartInfo.Arguments = "Update"
        shell.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        Dim started As Boolean = shell.Start()
        shell.Dispose()
    End Sub

    Private Sub LaunchBackgroundProcess(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bkw_RunUpdate.RunWorkerCompleted
        ' This runs on the UI thread after the worker ends. If CopyUpdate.exe did not
        ' start, the error is shown. The timer is started either way, so the update check
        ' it drives goes on. The timer ticks every 1000 ms (1 s).
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message)
        End If
        tmr_update.Interval = 1000
        tmr_update.Enabled = True
    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds the grid from the rows already loaded into _dataSetSecondary.Tables(0), using rows
    ''' whose Code_Type is 'Company2012' as roots. It touches trv_Calculation, so it must run on the
    ''' UI thread. Each root's Tag is an ArrayList with fixed positions: 0 code, 1 empty DataTable,
    ''' 2 code type, 3 order display, 4 a second empty DataTable. Child nodes built by PopulateTree
    ''' add a sixth entry. Any code that reads Tag by index depends on this order.
    ''' </summary>
    Sub FillTree()
        trv_Calculation.Nodes.Clear()
        Dim drcomp2() As DataRow = _dataSetSecondary.Tables(0).Select("Code_Type = 'Company2012'")

        For i As Integer = 0 To drcomp2.Length - 1
            Dim drCurrent As DataRow = drcomp2(i)
            ' An exception anywhere in one root, for example CStr on a DBNull column, skips the
            ' rest of that root, including its children. The node may already be in the grid with
            ' a partial Tag. The loop then goes on to the next root row.
            Try
                ' The node just added is read back as the last item of Nodes, which is where Add
                ' puts it.
                Dim nodeTree As AdvancedDataGridView.TreeGridNode = trv_Calculation.Nodes.Add("")
                Dim node As AdvancedDataGridView.TreeGridNode = trv_Calculation.Nodes(trv_Calculation.Nodes.Count - 1)

                ' The TreeNode only carries the title text into Cells(0). It is not attached to
                ' any control here.
                Dim myTreeNode As TreeNode = New TreeNode()
                myTreeNode.Text = CStr(drCurrent(Constants.CodeTitle))
                myTreeNode.Tag = myTreeNode.Text

                node.Tag = New ArrayList()
                node.Tag.Add(CStr(drCurrent(Constants.Code)))
                myTreeNode.Name = CStr(drCurrent(Constants.Code))

                Dim dtbrdes As DataTable = New DataTable()
                Dim dtbrrefnote As DataTable = New DataTable()
                ' ArrayList.Add returns the new index, so for a root this is 1, the first
                ' DataTable slot.
                Dim itmlst As Integer = CType(node.Tag, ArrayList).Add(dtbrdes)
                node.Tag.Add(CStr(drCurrent(Constants.CodeType)))
                node.Tag.Add(CStr(drCurrent(Constants.Orderdisplay)))
                Dim itmrefnote As Integer = CType(node.Tag, ArrayList).Add(dtbrrefnote)

                ' If setting the cell text fails, only the text is lost. The image index and the
                ' child nodes are still built.
                Try
                    node.Cells(0).Value = myTreeNode.Text
                Catch ex As Exception
                End Try

                ' Only root nodes get image index 0. PopulateTree leaves child nodes at their
                ' default.
                node.ImageIndex = 0
                PopulateTree(drCurrent, node, _dataSetSecondary.Tables(0))
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Builds the subtree depth-first. It selects the rows whose TITLE_PARAMETER_CODE_ACC_ID equals
    ''' this row's code, sorted by SORTINGCODE_241, adds a node for each, and recurses into it. For
    ''' example, a row with code 105 gives the filter "TITLE_PARAMETER_CODE_ACC_ID = 105" and
    ''' collects its direct children in sort order. Recursion stops at rows that no other row names
    ''' as parent.
    ''' </summary>
    Sub PopulateTree(dr As DataRow, pNode As AdvancedDataGridView.TreeGridNode, ByVal datatabTree As DataTable)
        ' The code goes into the filter without quotes, so it is compared as a number and must be
        ' numeric for the expression to parse. This Select is outside the per-child Try, so a
        ' failure here passes to the caller's catch: FillTree's for a root, or the parent
        ' PopulateTree's for deeper levels.
        Dim drs() As DataRow = datatabTree.Select("TITLE_PARAMETER_CODE_ACC_ID = " & CStr(dr(Constants.Code)), "SORTINGCODE_241")

        For j As Integer = 0 To drs.Length - 1
            Dim dr2 As DataRow = drs(j)
            ' An exception for one child drops that child's subtree only. Its siblings are still
            ' added.
            Try
                Dim nodeTree As AdvancedDataGridView.TreeGridNode = pNode.Nodes.Add("")
                Dim node As AdvancedDataGridView.TreeGridNode = pNode.Nodes(pNode.Nodes.Count - 1)
                Dim myTreeNode As TreeNode = New TreeNode()
                Dim dtbrdes2 As DataTable
                Dim dtbrrefnote2 As DataTable
                Dim str4 As String = CStr(dr2(Constants.CodeTitle))

                node.Tag = New ArrayList()
                node.Tag.Add(CStr(dr2(Constants.Code)))

                dtbrdes2 = New DataTable()
                dtbrrefnote2 = New DataTable()
                Dim itmlst2 As Integer = CType(node.Tag, ArrayList).Add(dtbrdes2)

                ' The test uses the cleaned value, but the raw column text is what gets stored.
                ' Only a code type whose cleaned form is empty is stored as "".
                If CStr(SessionState.Clean(dr2(Constants.CodeType))) = "" Then
                    node.Tag.Add("")
                Else
                    node.Tag.Add(CStr(dr2(Constants.CodeType)))
                End If

                node.Tag.Add(CStr(dr2(Constants.Orderdisplay)))
                Dim itmrefnote As Integer = CType(node.Tag, ArrayList).Add(dtbrrefnote2)
                ' The cleaned display title goes at index 5. Root nodes from FillTree have only
                ' five entries, so index 5 exists only on child nodes.
                Dim itmdisplay As Integer = CType(node.Tag, ArrayList).Add(SessionState.Clean(CStr(dr2(Constants.DisplayTitle))))

                Try
                    node.Cells(0).Value = str4
                Catch ex As Exception
                End Try

                ' Passes the same table down, so every level filters the full TrialData rows.
                PopulateTree(dr2, node, datatabTree)
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Runs as bkw_FillTree's DoWork on a worker thread. The data is loaded only when the grid has
    ''' no nodes yet. In that case a fresh DataSet replaces _dataSetSecondary, the connection is
    ''' initialised, and the trial data is fetched before FillTree is handed to the UI thread.
    ''' PopulateItemList runs on every call, including when the grid was already filled.
    ''' </summary>
    Private Sub LoadDataOnStart(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bkw_FillTree.DoWork
        If trv_Calculation.Nodes.Count = 0 Then
            _dataSetSecondary = New DataSet()
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & ";", Application.StartupPath, 0)
            Dim da As OleDbDataAdapter = New OleDbDataAdapter()

            ' Appends " order by ID" to Constants.TrialData, so that constant must be query text
            ' that can take a trailing ORDER BY clause.
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, Constants.TrialData & " order by ID", AppSettings.LastMessage, _dataSetSecondary, "TrialData")

            If Me.InvokeRequired Then
                ' BeginInvoke returns without waiting, so PopulateItemList below can start before
                ' FillTree has finished building the grid.
                Dim asyncResult As IAsyncResult = Me.BeginInvoke(New DoProcess(AddressOf FillTree))
            Else
                Dim invokeResult As Object = Me.Invoke(New DoProcess(AddressOf FillTree))
            End If
        End If
        PopulateItemList()
    End Sub

#Region "Master Forms"

#Region "Designation Master"
    ''' <summary>
    ''' Opens the form as a modeless MDI child of FormRegistry.MainForm. A new instance is created
    ''' when the registry field is Nothing or the previous form was disposed by closing it. When a
    ''' live instance exists, no new form is created; only its Visible value is read.
    ''' </summary>
    Private Sub ShowDesignationMaster(ByVal sender As Object, ByVal e As System.EventArgs) Handles DesignationMasterToolStripMenuItem.Click
        If FormRegistry.DesignationMasterForm Is Nothing Then
            FormRegistry.DesignationMasterForm = New Frm_Designationmas
            FormRegistry.DesignationMasterForm.MdiParent = FormRegistry.MainForm
            FormRegistry.DesignationMasterForm.Show()
            Exit Sub
        End If
        If FormRegistry.DesignationMasterForm.IsDisposed Then
            FormRegistry.DesignationMasterForm = New Frm_Designationmas
            FormRegistry.DesignationMasterForm.MdiParent = FormRegistry.MainForm
            FormRegistry.DesignationMasterForm.Show()
            Exit Sub
        End If
        Dim strvalue As Boolean = FormRegistry.DesignationMasterForm.Visible
    End Sub
#End Region

#Region "Proxy Setting"
    ''' <summary>
    ''' Uses the same rule as the designation form for when to create an instance, but shows the
    ''' form modally with ShowDialog instead of as an MDI child.
    ''' </summary>
    Private Sub ShowProxySettings(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProxySettingsToolStripMenuItem.Click
        If FormRegistry.ProxySettingsForm Is Nothing Then
            FormRegistry.ProxySettingsForm = New Frm_ProxySettings
            Dim myvar As DialogResult = FormRegistry.ProxySettingsForm.ShowDialog()
            Exit Sub
        End If
        If FormRegistry.ProxySettingsForm.IsDisposed Then
            FormRegistry.ProxySettingsForm = New Frm_ProxySettings
            Dim myvar As DialogResult = FormRegistry.ProxySettingsForm.ShowDialog()
            Exit Sub
        End If
        Dim strvalue As Boolean = FormRegistry.ProxySettingsForm.Visible
    End Sub
#End Region

#Region "Auditor"
    ''' <summary>
    ''' Applies the same Nothing-or-disposed rule as ShowProxySettings to the auditor form, shown
    ''' modally.
    ''' </summary>
    Private Sub ShowAuditor(ByVal sender As Object, ByVal e As System.EventArgs) Handles DetailsRegardingAuditorsToolStripMenuItem.Click
        If FormRegistry.AuditorForm Is Nothing Then
            FormRegistry.AuditorForm = New frm_auditor
            Dim myvar As DialogResult = FormRegistry.AuditorForm.ShowDialog()
            Exit Sub
        End If
        If FormRegistry.AuditorForm.IsDisposed Then
            FormRegistry.AuditorForm = New frm_auditor
            Dim myvar As DialogResult = FormRegistry.AuditorForm.ShowDialog()
            Exit Sub
        End If
        Dim strvalue As Boolean = FormRegistry.AuditorForm.Visible
    End Sub
#End Region

#Region "Other Settings"
    ''' <summary>
    ''' Applies the same Nothing-or-disposed rule to the other-settings form, shown modally.
    ''' </summary>
    Public Sub OtherSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OtherSettingsToolStripMenuItem.Click
        If FormRegistry.OtherSettingsForm Is Nothing Then
            FormRegistry.OtherSettingsForm = New Frm_OtherSettings
            Dim myvar As DialogResult = FormRegistry.OtherSettingsForm.ShowDialog()
            Exit Sub
        End If
        If FormRegistry.OtherSettingsForm.IsDisposed Then
            FormRegistry.OtherSettingsForm = New Frm_OtherSettings
            Dim myvar As DialogResult = FormRegistry.OtherSettingsForm.ShowDialog()
            Exit Sub
        End If
        Dim strvalue As Boolean = FormRegistry.OtherSettingsForm.Visible
    End Sub
#End Region

#End Region

#Region "Import Export Data from Previous year"
    ''' <summary>
    ''' Applies the same Nothing-or-disposed rule to the XML import form, shown modally. No Handles
    ''' clause ties it to a menu item here.
    ''' </summary>
    Private Sub ShowImportXml(ByVal sender As Object, ByVal e As System.EventArgs)
        If FormRegistry.ImportXmlForm Is Nothing Then
            FormRegistry.ImportXmlForm = New frm_ImportXML
            Dim myvar As DialogResult = FormRegistry.ImportXmlForm.ShowDialog()
            Exit Sub
        End If
        If FormRegistry.ImportXmlForm.IsDisposed Then
            FormRegistry.ImportXmlForm = New frm_ImportXML
            Dim myvar As DialogResult = FormRegistry.ImportXmlForm.ShowDialog()
            Exit Sub
        End If
        Dim strvalue As Boolean = FormRegistry.ImportXmlForm.Visible
    End Sub

    Private Sub RunMaintenanceAction(ByVal sender As Object, ByVal e As System.EventArgs)
        SessionState.CreateXMLFileForImporting()
    End Sub
#End Region

    ''' <summary>
    ''' Creates a new unit master form on every click and replaces the registry entry. SendOption is
    ''' called before ShowDialog so the form is set up before it opens.
    ''' </summary>
    Private Sub ShowUnitMaster(ByVal sender As Object, ByVal e As System.EventArgs) Handles UnitMasterToolStripMenuItem.Click
        FormRegistry.UnitMasterForm = New Frm_UnitMaster
        FormRegistry.UnitMasterForm.SendOption()
        Dim myvar As DialogResult = FormRegistry.UnitMasterForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Follows the same pattern as ShowUnitMaster: a new company selector each click, set up
    ''' through SendOption before it opens modally.
    ''' </summary>
    Private Sub ShowSelectComp(ByVal sender As Object, ByVal e As System.EventArgs) Handles UnitSelectorToolStripMenuItem.Click
        FormRegistry.SelectCompanyForm = New Frm_SelectComp
        FormRegistry.SelectCompanyForm.SendOption()
        Dim myvar As DialogResult = FormRegistry.SelectCompanyForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Each call opens another TagTrial window as an MDI child of this form. Earlier instances are
    ''' not checked for.
    ''' </summary>
    Private Sub ShowTagTrial(ByVal sender As Object, ByVal e As System.EventArgs)
        FormRegistry.TagTrialForm = New frm_TagTrial
        FormRegistry.TagTrialForm.MdiParent = Me
        FormRegistry.TagTrialForm.Show()
    End Sub

    ''' <summary>
    ''' Opens a new selector set up with option 0. SendConCompOption below uses option 1.
    ''' </summary>
    Private Sub ShowConCompSelector(ByVal sender As Object, ByVal e As System.EventArgs)
        FormRegistry.ConCompSelectorForm = New Frm_ConCompSelector
        FormRegistry.ConCompSelectorForm.SendOption(0)
        Dim myvar As DialogResult = FormRegistry.ConCompSelectorForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Each call adds another WordRev MDI child, like ShowTagTrial.
    ''' </summary>
    Private Sub ShowWordRev(ByVal sender As Object, ByVal e As System.EventArgs)
        FormRegistry.WordRevForm = New Frm_WordRev
        FormRegistry.WordRevForm.MdiParent = Me
        FormRegistry.WordRevForm.Show()
    End Sub

    ''' <summary>
    ''' Opens a new document master form modally on each click.
    ''' </summary>
    Private Sub ShowWordDoc(ByVal sender As Object, ByVal e As System.EventArgs) Handles DocumentMasterToolStripMenuItem.Click
        FormRegistry.WorddocForm = New Frm_worddoc
        Dim myvar As DialogResult = FormRegistry.WorddocForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Only replaces FormRegistry.ConCompSelectorForm with a new instance set up with option 1.
    ''' This method does not display it.
    ''' </summary>
    Private Sub SendConCompOption(ByVal sender As Object, ByVal e As System.EventArgs)
        FormRegistry.ConCompSelectorForm = New Frm_ConCompSelector
        FormRegistry.ConCompSelectorForm.SendOption(1)
    End Sub

#Region "Setup Customize Ribbon Menu"

    Private Sub ShowCustomMenu()
        CustomMenuUtilities.Visible = True
    End Sub

    Private Sub HideCustomMenu()
        CustomMenuUtilities.Visible = False
    End Sub

    ''' <summary>
    ''' Makes a fixed set of items visible and hides OtherMasterToolStripMenuItem. Items not named
    ''' here keep whatever visibility they had. Backup and restore is hidden in demo builds and
    ''' shown otherwise.
    ''' </summary>
    Sub ShowMenuForRS(Optional ByVal menu As ToolStripItem = Nothing)

        FixedAssetsToolStripMenuItem.Visible = True
        GenerateToolStripMenuItem.Visible = True
        Tuples.Visible = True
        TableMenu.Visible = True
        OtherMasterToolStripMenuItem.Visible = False
        UnitMasterToolStripMenuItem.Visible = True
        UnitSelectorToolStripMenuItem.Visible = True
        ToolStripMenuItem4.Visible = True
        TangibleAssetsToolStripMenuItem.Visible = True
        IntangibleAssetsToolStripMenuItem.Visible = True
        DetailsOfShareCapitalToolStripMenuItem1.Visible = True
        FileValidationUtilityToolStripMenuItem.Visible = True
        ImportNewExcelToolStripMenuItem.Visible = True
        ChangeYearToolStripMenuItem.Visible = True

        If XBRL.IsDemo = True Then
            BackupAndRestoreToolStripMenuItem.Visible = False
            Exit Sub
        End If
        BackupAndRestoreToolStripMenuItem.Visible = True

    End Sub

    ''' <summary>
    ''' PopulateItemList runs before the Try, so its exceptions are not caught here. Inside the Try,
    ''' a non-numeric DefaultDateFormat or ErrorText makes CDbl throw InvalidCastException. The
    ''' message is logged through ShowError, and items after the failing line keep their previous
    ''' visibility.
    ''' </summary>
    Sub ShowMenuFor2012(Optional ByVal menu As ToolStripItem = Nothing)

        NarrationMasterToolStripMenuItem.Visible = True

        PopulateItemList()
        Try
            SessionState.ShowError("Setting menu for product 2012")
            ' For example, "41" passes and shows the three items below. With "40", the three are
            ' hidden and SwitchTaxonomyToolStripMenuItem is not touched. The directors report
            ' stays hidden when FooterText equals Constants.CountryCanada.
            If CDbl(AppSettings.DefaultDateFormat) >= 41 Then

                If CStr(AppSettings.FooterText) <> Constants.CountryCanada Then
                    DirectorsReportToolStripMenuItem.Visible = True
                Else
                    DirectorsReportToolStripMenuItem.Visible = False
                End If

                ToolStripMenuItem3.Visible = True
                DesignationMasterToolStripMenuItem.Visible = True
                ' The value is already at least 41 here, so the > 40 test passes. Switch taxonomy
                ' then depends only on RowCount: for example, 2 shows it and 3 hides it.
                If AppSettings.RowCount = 1 Or AppSettings.RowCount = 2 Then
                    If CDbl(AppSettings.DefaultDateFormat) > 40 Then
                        SwitchTaxonomyToolStripMenuItem.Visible = True
                    Else
                        SwitchTaxonomyToolStripMenuItem.Visible = False
                    End If
                Else
                    SwitchTaxonomyToolStripMenuItem.Visible = False
                End If
            Else
                DesignationMasterToolStripMenuItem.Visible = False
                ToolStripMenuItem3.Visible = False
                DirectorsReportToolStripMenuItem.Visible = False
            End If

            ' Compares the parsed value exactly with 30.2. For example, "30.2" and "30.20" both
            ' show the four items, and "30" hides them. The main menu and FlowDiagram1's items
            ' always change together.
            If CDbl(AppSettings.ErrorText) = 30.2 Then
                AdditionalDetailsOfIntangibleAssetsToolStripMenuItem.Visible = True
                AdditionalDetailsOfTangibleAssetsToolStripMenuItem.Visible = True
                FlowDiagram1.AdditionalDetailsOfIntangibleAssetsToolStripMenuItem.Visible = True
                FlowDiagram1.AdditionalToolStripMenuItem.Visible = True
            Else
                AdditionalDetailsOfIntangibleAssetsToolStripMenuItem.Visible = False
                AdditionalDetailsOfTangibleAssetsToolStripMenuItem.Visible = False
                FlowDiagram1.AdditionalDetailsOfIntangibleAssetsToolStripMenuItem.Visible = False
                FlowDiagram1.AdditionalToolStripMenuItem.Visible = False
            End If

            FixedAssetsToolStripMenuItem.Visible = True
            If CInt(XBRL.ProductType) = 4 Then
                WebeMCAToolStripMenuItem.Visible = True
            Else
                WebeMCAToolStripMenuItem.Visible = False
            End If

            Tuples.Visible = True
            TableMenu.Visible = True
            OtherMasterToolStripMenuItem.Visible = True
            TangibleAssetsToolStripMenuItem.Visible = True
            IntangibleAssetsToolStripMenuItem.Visible = True
            DetailsOfShareCapitalToolStripMenuItem1.Visible = True
            FileValidationUtilityToolStripMenuItem.Visible = True
            ImportNewExcelToolStripMenuItem.Visible = True
            ChangeYearToolStripMenuItem.Visible = True
            ' Product types 2 and 3 share this branch, and only type 2 gets the shareholder and
            ' reconciliation items. The type is 2 or 3 inside this branch, so the later test for 1
            ' does not pass. All other types, such as 1 or 4, go to the Else branch, which also
            ' shows ToolStripMenuItem7.
            If CInt(XBRL.ProductType) = 2 Or CInt(XBRL.ProductType) = 3 Then

                If CInt(XBRL.ProductType) = 2 Then
                    FileValidationUtilityToolStripMenuItem.Visible = True
                    ReconcilationToolStripMenuItem1.Visible = True
                    ShareHolderToolStripMenuItem.Visible = True
                    ApplicationMoneyToolStripMenuItem1.Visible = True
                    DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem.Visible = True
                End If
                TableMenu.Visible = True
                UnitMasterToolStripMenuItem.Visible = True
                UnitSelectorToolStripMenuItem.Visible = True
                GenerateToolStripMenuItem.Visible = True
                If CInt(XBRL.ProductType) = 1 Then
                    GenerateToolStripMenuItem.Visible = True
                    TableMenu.Visible = True
                End If
            Else
                TableMenu.Visible = True
                UnitMasterToolStripMenuItem.Visible = True
                UnitSelectorToolStripMenuItem.Visible = True
                GenerateToolStripMenuItem.Visible = True
                ToolStripMenuItem7.Visible = True
            End If
            If XBRL.IsDemo = True Then
                BackupAndRestoreToolStripMenuItem.Visible = False
            Else
                BackupAndRestoreToolStripMenuItem.Visible = True
            End If
            ' CountPendingRecords is called for every product type except 3.
            If CInt(XBRL.ProductType) <> 3 Then
                Dim cnt As Integer = CountPendingRecords()
            End If

        Catch ex As Exception
            SessionState.ShowError("Setting menu for product 2012 exc" & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Sets a fixed list of items regardless of settings. The later assignment wins:
    ''' GenerateToolStripMenuItem is hidden and then shown again, so it ends up visible. Backup and
    ''' restore follows the demo flag as in the other setups.
    ''' </summary>
    Sub ShowMenuFor2011(Optional ByVal menu As ToolStripItem = Nothing)

        NarrationMasterToolStripMenuItem.Visible = True
        DirectorsReportToolStripMenuItem.Visible = True
        AdditionalDetailsOfIntangibleAssetsToolStripMenuItem.Visible = True
        AdditionalDetailsOfTangibleAssetsToolStripMenuItem.Visible = True
        FixedAssetsToolStripMenuItem.Visible = True
        WebeMCAToolStripMenuItem.Visible = True
        TangibleAssetsToolStripMenuItem.Visible = True
        IntangibleAssetsToolStripMenuItem.Visible = True
        DetailsOfShareCapitalToolStripMenuItem1.Visible = True
        FileValidationUtilityToolStripMenuItem.Visible = True
        ChangeYearToolStripMenuItem.Visible = True
        UnitMasterToolStripMenuItem.Visible = True
        UnitSelectorToolStripMenuItem.Visible = True
        GenerateToolStripMenuItem.Visible = True
        TableMenu.Visible = True
        TableMenu.Visible = True
        GenerateToolStripMenuItem.Visible = False
        ToolStripMenuItem3.Visible = True
        DesignationMasterToolStripMenuItem.Visible = True
        BackupAndRestoreToolStripMenuItem.Visible = True
        TagToolStripMenuItem.Visible = True
        TagNotesToolStripMenuItem.Visible = True

        FixedAssetsToolStripMenuItem.Visible = True
        GenerateToolStripMenuItem.Visible = True
        Tuples.Visible = True
        OtherMasterToolStripMenuItem.Visible = True
        UnitMasterToolStripMenuItem.Visible = True
        UnitSelectorToolStripMenuItem.Visible = True
        ToolStripMenuItem4.Visible = True
        TableMenu.Visible = True
        TangibleAssetsToolStripMenuItem.Visible = True
        IntangibleAssetsToolStripMenuItem.Visible = True
        DetailsOfShareCapitalToolStripMenuItem1.Visible = True
        FileValidationUtilityToolStripMenuItem.Visible = True
        TableMenu.Visible = True
        ImportNewExcelToolStripMenuItem.Visible = True
        ToolStripMenuItem4.Visible = True
        ImportXmlToolStripMenuItem.Visible = True
        ImportDataFromPreviousYearToolStripMenuItem.Visible = True
        AllYearsToolStripMenuItem.Visible = True
        PrevoiusYearToolStripMenuItem.Visible = True
        If XBRL.IsDemo = True Then
            BackupAndRestoreToolStripMenuItem.Visible = False
        Else
            BackupAndRestoreToolStripMenuItem.Visible = True
        End If

        ' Change year stays visible only for product types 0, 1 and 2. For example, type 3 hides
        ' it even though it was set visible earlier.
        If CInt(XBRL.ProductType) = 0 Or
            CInt(XBRL.ProductType) = 2 Or
            CInt(XBRL.ProductType) = 1 Then
            ChangeYearToolStripMenuItem.Visible = True
            Exit Sub
        End If
        ChangeYearToolStripMenuItem.Visible = False

    End Sub

#End Region

    Private Sub HandleWorkerDoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bkw_SelectYear.DoWork
    End Sub

    ''' <summary>
    ''' Closes every MDI child before the year dialog opens, so no child form stays open across a
    ''' year change. With ControlBox off, the dialog has no title-bar close button.
    ''' </summary>
    Private Sub OpenSelectYearDialog(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChangeYearToolStripMenuItem.Click
        CloseAllChildForm(Me)
        FormRegistry.SelectYearForm = New Frm_SelectYear
        FormRegistry.SelectYearForm.SendOption()
        FormRegistry.SelectYearForm.ControlBox = False
        Dim myvar As DialogResult = FormRegistry.SelectYearForm.ShowDialog()
        ' IsEnabled works as a one-shot flag. If it is set, it is cleared and the tables are not
        ' reset. Otherwise ResetTablesView runs. The status bar is updated with False in both
        ' cases.
        If AppSettings.IsEnabled Then
            AppSettings.IsEnabled = False
        Else
            ResetTablesView(Nothing, Nothing)
        End If
        CommonFunc.SetStatusbar(Me, False)
    End Sub

    ''' <summary>
    ''' Both branches set ProviderName to "TangibleAssets" and clear HasUnsavedChanges before
    ''' opening a form. The form is chosen in this order: SearchText against ProductTypeCanada, then
    ''' DefaultDateFormat &gt;= 41.
    ''' </summary>
    Public Sub TangibleAssetsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TangibleAssetsToolStripMenuItem.Click
        If AppSettings.SearchText = Constants.ProductTypeCanada Then
            AppSettings.ProviderName = "TangibleAssets"
            AppSettings.HasUnsavedChanges = False
            If CDbl(AppSettings.DefaultDateFormat) >= 41 Then
                ' This path creates a new form on every click, with no registry check, and calls
                ' sendOption before Show.
                Dim tangibleAssets As Frm_TangibleAsstets = New Frm_TangibleAsstets()
                tangibleAssets.MdiParent = FormRegistry.MainForm
                tangibleAssets.sendOption()
                tangibleAssets.Show()
                Try
                    ' Moves the splitter to 100 pixels above the bottom, for example 500 for a
                    ' height of 600. If the distance is invalid, such as a negative value when the
                    ' container is shorter than 100 pixels, the setter throws and the exception is
                    ' ignored.
                    tangibleAssets.SplitContainer1.SplitterDistance = tangibleAssets.SplitContainer1.Height - 100
                Catch ex As Exception
                End Try
            Else
                ' Below 41 the single FrmfixedassetsExcel3 instance is used, with the same
                ' Nothing-or-disposed rule as the master forms.
                If FormRegistry.FixedAssetsExcel3Form Is Nothing Then
                    FormRegistry.FixedAssetsExcel3Form = New FrmfixedassetsExcel3
                    FormRegistry.FixedAssetsExcel3Form.MdiParent = FormRegistry.MainForm
                    FormRegistry.FixedAssetsExcel3Form.Show()
                    Exit Sub
                End If
                If FormRegistry.FixedAssetsExcel3Form.IsDisposed Then
                    FormRegistry.FixedAssetsExcel3Form = New FrmfixedassetsExcel3
                    FormRegistry.FixedAssetsExcel3Form.MdiParent = FormRegistry.MainForm
                    FormRegistry.FixedAssetsExcel3Form.Show()
                    Exit Sub
                End If
                Dim myvtrCa As Boolean = FormRegistry.FixedAssetsExcel3Form.Visible
                Exit Sub
            End If
        Else
            AppSettings.ProviderName = "TangibleAssets"
            AppSettings.HasUnsavedChanges = False
            ' Other product types use the single frm_FixedAssetsExcel2 instance, with the same
            ' Nothing-or-disposed rule.
            If FormRegistry.FixedAssetsExcel2Form Is Nothing Then
                FormRegistry.FixedAssetsExcel2Form = New frm_FixedAssetsExcel2
                FormRegistry.FixedAssetsExcel2Form.MdiParent = FormRegistry.MainForm
                FormRegistry.FixedAssetsExcel2Form.Show()
                Exit Sub
            End If
            If FormRegistry.FixedAssetsExcel2Form.IsDisposed Then
                FormRegistry.FixedAssetsExcel2Form = New frm_FixedAssetsExcel2
                FormRegistry.FixedAssetsExcel2Form.MdiParent = FormRegistry.MainForm
                FormRegistry.FixedAssetsExcel2Form.Show()
                Exit Sub
            End If
            Dim myvtr3 As Boolean = FormRegistry.FixedAssetsExcel2Form.Visible
        End If
    End Sub

End Class
