' Wires the user control's buttons to context menus and passes button and menu clicks on to
' handlers on the main form, reached through FormRegistry. The Fill methods rebuild a button's
' context menu by copying a source menu tree through the recursive AddSubMenuItems. Copied items
' that carry the OpenTableReport handler read their Name, Text and Tag to open a ReoGridForm in
' the main form's dock panel. GetData loads a DataSet from the remote server and sets _isReady
' from a SafeHarbour flag. RunStartupTasks calls GetData and then SyncDataRows, and shows an error
' report when ReportPublicTable has rows.
Imports App
Imports WebControlCS

Partial Public Class FlowDiagram3
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Has an empty body, so any click routed here does nothing.
    ''' </summary>
    Private Sub HandleEmptyClick(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Fetches the generated data set, replaces its ReportsMain table with a separately fetched
    ''' copy, and then sets _isReady. The connection is initialised twice, with 114 before the main
    ''' fetch and with 128 before the SafeHarbour fetch, so each fetch follows its own
    ''' InitialiseConn call.
    ''' </summary>
    Public Sub GetData()
        ' Holds the set in use so the catch can put it back. If it was Nothing, the catch falls
        ' back to a new empty DataSet.
        Dim previousSet As DataSet = _dataSet
        Try
            ' The set is replaced before any fetch. If a later step throws, the catch puts the
            ' earlier set back and clears the ready flag.
            _dataSet = New DataSet()
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetClientId(), 114)
            ' When XBRL.Type is 1 the server returns a DataSet directly. Any other value returns
            ' bytes, which DataSetCodec decompresses with argument 1.
            If XBRL.Type = 1 Then
                _dataSet = _remoteServer.GetGenerateDataSet(AppSettings.Connection, AppSettings.ConnectionStatus)
            Else
                _dataSet = DataSetCodec.DecompressDataSet(_remoteServer.GetGenerateData(AppSettings.Connection, AppSettings.ConnectionStatus), 1)
            End If
            ' ConnectionStatus is passed to every server call. If it is non-empty at this point it
            ' is shown in an application-modal box, and loading then continues.
            If CStr(AppSettings.ConnectionStatus) <> "" Then
                Dim msgResult As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, vbApplicationModal)
            End If

            Dim mdt As DataTable
            ' The table name is set explicitly because the Contains and Remove checks below and
            ' later lookups find the table by the name "ReportsMain".
            mdt = DataSetCodec.DecompressDataTable(_remoteServer.GetDataTableNew(AppSettings.Connection, "ReportsMain", AppSettings.ConnectionStatus), 1)
            mdt.TableName = "ReportsMain"
            ' Tables.Add throws DuplicateNameException when the name is already present, so any
            ' existing ReportsMain is removed first. AcceptChanges also commits pending row
            ' changes in every remaining table.
            If _dataSet.Tables.Contains("ReportsMain") Then
                _dataSet.Tables.Remove("ReportsMain")
                _dataSet.AcceptChanges()
            End If
            _dataSet.Tables.Add(mdt)
            SessionState.RemoveClm_FrDtSet(_dataSet, "")

            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetClientId(), 128)
            Dim byt As Byte() = _remoteServer.GetDataTableNew(AppSettings.Connection, "SafeHarbour", AppSettings.ConnectionStatus)
            ' SafeHarbour comes from the first row only, and after cleaning it must equal "1"
            ' exactly. An empty table throws on Rows(0). Any exception lands in the catch, and
            ' _isReady is set to False.
            If CStr(SessionState.Clean(DataSetCodec.DecompressDataTable(byt, 1).Rows(0)("SafeHarbour"))) = "1" Then
                _isReady = True
            Else
                _isReady = False
            End If
        Catch ex As Exception
            ' The exception is logged and not rethrown, so callers such as RunStartupTasks go on
            ' with the restored set and _isReady False.
            LogException(ex)
            _dataSet = If(previousSet, New DataSet())
            _isReady = False
        End Try

    End Sub



    ''' <summary>
    ''' Rebuilds menu_Tables from the direct children of mnu and attaches it to VButton1. Only a
    ''' child with more than 20 sub-items gets a copied submenu, tooltip and tag. Any other child
    ''' becomes a text-only entry with no click handler, Name or Tag. The menu is cleared first, so
    ''' if mnu is Nothing the loop throws, the catch logs it, and the menu is left empty.
    ''' </summary>
    Public Sub FillTbleMenu(mnu As ToolStripMenuItem)
        Try
            menu_Tables.Items.Clear()

            Dim child As ToolStripItem
            For Each child In mnu.DropDownItems
                ' The cast on the next lines relies on Items.Add(String) returning a
                ' ToolStripMenuItem, which is the default item a text entry creates.
                Dim existchild As ToolStripItem = menu_Tables.Items.Add(child.Text)
                ' For example, a child with 25 sub-items gets its whole subtree copied, while a
                ' child with exactly 20 is added as text only.
                If TypeOf child Is ToolStripMenuItem AndAlso CType(child, ToolStripMenuItem).DropDownItems.Count > 20 Then
                    AddSubMenuItems(CType(child, ToolStripMenuItem), CType(existchild, ToolStripMenuItem))
                    existchild.ToolTipText = child.ToolTipText
                    existchild.Tag = child.Tag
                End If
            Next
            VButton1.ContextMenuStrip = menu_Tables
        Catch ex As Exception
            LogException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Copies the tree below mnu into existchild recursively and stops at items with no children.
    ''' Items that are not menu items, such as separators, are skipped.
    ''' Every copied item, including ones that have their own submenu, gets OpenTableReport, and
    ''' Name, Tag and ToolTipText are copied because that handler reads them.
    ''' </summary>
    Private Sub AddSubMenuItems(mnu As ToolStripMenuItem, existchild As ToolStripMenuItem)
        Try
            Dim subChild As ToolStripItem
            For Each subChild In mnu.DropDownItems
                If Not TypeOf subChild Is ToolStripMenuItem Then Continue For
                Dim existSubChild As ToolStripItem = existchild.DropDownItems.Add(subChild.Text, Nothing, AddressOf OpenTableReport)
                existSubChild.Name = subChild.Name
                existSubChild.Tag = subChild.Tag
                existSubChild.ToolTipText = subChild.ToolTipText

                AddSubMenuItems(subChild, CType(existSubChild, ToolStripMenuItem))
            Next
        Catch ex As Exception
            LogException(ex)

        End Try
    End Sub


    ''' <summary>
    ''' Follows the same pattern as FillTbleMenu but fills menu_StaticTables for
    ''' VSpBtn_StaticTables, and its threshold is 50. A child with 50 sub-items stays text-only, and
    ''' one with 51 gets its subtree copied.
    ''' </summary>
    Public Sub FillExplicitTbleMenu(mnu As ToolStripMenuItem)
        Try
            menu_StaticTables.Items.Clear()

            Dim child As ToolStripItem
            For Each child In mnu.DropDownItems
                Dim existchild As ToolStripItem = menu_StaticTables.Items.Add(child.Text)
                If TypeOf child Is ToolStripMenuItem AndAlso CType(child, ToolStripMenuItem).DropDownItems.Count > 50 Then
                    AddSubMenuItems(CType(child, ToolStripMenuItem), CType(existchild, ToolStripMenuItem))
                    existchild.ToolTipText = child.ToolTipText
                    existchild.Tag = child.Tag
                End If
            Next
            VSpBtn_StaticTables.ContextMenuStrip = menu_StaticTables
        Catch ex As Exception
            LogException(ex)

        End Try
    End Sub


    ''' <summary>
    ''' Unlike FillTbleMenu, every top-level entry gets OpenTableReport plus Name, ToolTipText and
    ''' Tag, whatever its child count, so each entry opens a report when clicked. Passing clr False
    ''' appends entries to the existing ones, which lets several source menus merge into
    ''' menu_Director.
    ''' </summary>
    Public Sub FillDirTbleMenu(mnu As ToolStripMenuItem, Optional clr As Boolean = True)
        Try
            If clr = True Then menu_Director.Items.Clear()
            ' The clear comes before the Nothing check, so a call with Nothing and clr True
            ' empties the menu. It also skips reattaching the menu to btn_Director.
            If mnu Is Nothing Then Exit Sub
            Dim child As ToolStripItem
            For Each child In mnu.DropDownItems
                Dim existchild As ToolStripItem = menu_Director.Items.Add(child.Text, Nothing, AddressOf OpenTableReport)
                If TypeOf child Is ToolStripMenuItem AndAlso CType(child, ToolStripMenuItem).DropDownItems.Count > 20 Then
                    AddSubMenuItems(CType(child, ToolStripMenuItem), CType(existchild, ToolStripMenuItem))
                End If
                ' These are copied after Add because OpenTableReport parses Name as a number and
                ' reads Tag to choose its branch.
                existchild.Name = child.Name
                existchild.ToolTipText = child.ToolTipText
                existchild.Tag = child.Tag
            Next
            btn_Director.ContextMenuStrip = menu_Director
        Catch ex As Exception
            LogException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Repeats FillDirTbleMenu for menu_Auditor, attached to VSplitButton2, with the same threshold
    ''' of 20 and the same clr and Nothing handling.
    ''' </summary>
    Public Sub FillAudTbleMenu(mnu As ToolStripMenuItem, Optional clr As Boolean = True)
        Try
            If clr = True Then menu_Auditor.Items.Clear()
            If mnu Is Nothing Then Exit Sub
            Dim child As ToolStripItem
            For Each child In mnu.DropDownItems
                Dim existchild As ToolStripItem = menu_Auditor.Items.Add(child.Text, Nothing, AddressOf OpenTableReport)
                If TypeOf child Is ToolStripMenuItem AndAlso CType(child, ToolStripMenuItem).DropDownItems.Count > 20 Then
                    AddSubMenuItems(CType(child, ToolStripMenuItem), CType(existchild, ToolStripMenuItem))
                End If
                existchild.Name = child.Name
                existchild.ToolTipText = child.ToolTipText
                existchild.Tag = child.Tag
            Next
            VSplitButton2.ContextMenuStrip = menu_Auditor
        Catch ex As Exception
            LogException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Repeats FillDirTbleMenu for menu_ShareCapital on btn_shareCapital. OnFormLoad attaches the
    ''' same menu to this button.
    ''' </summary>
    Public Sub FillSCTbleMenu(mnu As ToolStripMenuItem, Optional clr As Boolean = True)
        Try
            If clr = True Then menu_ShareCapital.Items.Clear()
            If mnu Is Nothing Then Exit Sub
            Dim child As ToolStripItem
            For Each child In mnu.DropDownItems
                Dim existchild As ToolStripItem = menu_ShareCapital.Items.Add(child.Text, Nothing, AddressOf OpenTableReport)
                If TypeOf child Is ToolStripMenuItem AndAlso CType(child, ToolStripMenuItem).DropDownItems.Count > 20 Then
                    AddSubMenuItems(CType(child, ToolStripMenuItem), CType(existchild, ToolStripMenuItem))
                End If
                existchild.Name = child.Name
                existchild.ToolTipText = child.ToolTipText
                existchild.Tag = child.Tag
            Next
            btn_shareCapital.ContextMenuStrip = menu_ShareCapital
        Catch ex As Exception
            LogException(ex)

        End Try
    End Sub

    Private Sub HandleEmptyInit(sender As Object)
    End Sub

    ''' <summary>
    ''' Opens a ReoGridForm for the clicked entry. Val reads the leading number of Name, so "12abc"
    ''' gives 12 and a non-numeric Name gives 0. For example, Text "Notes (Table)", Name "7" and Tag
    ''' "3" lead to AddTables(7, "Notes", 3, "").
    ''' </summary>
    Private Sub OpenTableReport(sender As Object, e As EventArgs)
        Try
            Dim mnu As ToolStripItem
            mnu = CType(sender, ToolStripItem)
            ' CStr(Nothing) is "", so an entry with no Tag takes the Else branch, where
            ' CInt(Nothing) is 0. A Tag that is not numeric makes CInt throw, and the outer catch
            ' logs it.
            If Trim(CStr(mnu.Tag)) = "1000" Then
                ' A Tag of "1000" passes 0 as the third argument and keeps the full trimmed Text,
                ' including any " (Table)" suffix.
                Try
                    Dim data_item_form As New ReoGridForm
                    data_item_form.WindowState = FormWindowState.Maximized
                    data_item_form.AddTables(CInt(Val(mnu.Name)), Trim(mnu.Text), 0, "")
                    ' The form opens docked inside DockPanel1 of the main MDI form.
                    data_item_form.Show(FormRegistry.MdiForm.DockPanel1)
                Catch ex As Exception
                    LogException(ex)
                End Try
            Else
                Dim data_item_form As New ReoGridForm
                data_item_form.WindowState = FormWindowState.Maximized
                data_item_form.AddTables(CInt(Val(mnu.Name)), Replace(Trim(mnu.Text), " (Table)", ""), CInt(mnu.Tag), "")
                data_item_form.Show(FormRegistry.MdiForm.DockPanel1)
            End If
        Catch ex As Exception
            LogException(ex)
        End Try
    End Sub

    Private Sub HandleEmptyMouseUp(sender As Object, e As MouseEventArgs)
    End Sub

    ''' <summary>
    ''' Attaches the fixed menus to their buttons and then builds the XML import menu. A failure in
    ''' any step is both logged and shown to the user.
    ''' </summary>
    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            btn_Masters.ContextMenuStrip = menu_Master
            VSplitButton1.ContextMenuStrip = ContextMenuStrip1
            btn_shareCapital.ContextMenuStrip = menu_ShareCapital
            btn_Director.ContextMenuStrip = menu_Director
            btn_FixedAssets.ContextMenuStrip = menu_PPE
            LoadXmlMenu()
            Dim dvcpopulated As Boolean = btn_Masters.Focus()

        Catch ex As Exception
            LogException(ex)
            ShowError("Error while loading: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clears Xml_Menu before adding its two entries. The method is public and attaches a new
    ''' handler to each new item, so calling it again replaces the entries rather than adding more.
    ''' </summary>
    Public Sub LoadXmlMenu()
        Try
            Xml_Menu.Items.Clear()
            ' With Current "A" and Original "B", the first entry reads "Import Xml of year A - B".
            Dim bakname As String = "Import Xml of year " & AppSettings.Current & " - " & AppSettings.Original
            AddHandler CType(Xml_Menu.Items.Add(bakname), ToolStripMenuItem).Click, AddressOf OnAllYearsClick
            AddHandler CType(Xml_Menu.Items.Add("Import Prevoius Xml"), ToolStripMenuItem).Click, AddressOf OnPreviousYearClick
            btn_importXmlNew.ContextMenuStrip = Xml_Menu

        Catch ex As Exception
            LogException(ex)
            ShowError("Error while loading xml menu: " & ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' The main-form handler receives Nothing for both the sender and the event arguments.
    ''' </summary>
    Private Sub OnPreviousYearClick(sender As Object, e As EventArgs)
        FormRegistry.MainForm.PrevoiusYearToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub OnAllYearsClick(sender As Object, e As EventArgs)
        FormRegistry.MainForm.AllYearsToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Runs the main form's DirectorMasterToolStripMenuItem_Click when Btn_Exit is clicked.
    ''' </summary>
    Private Sub OnDirectorMasterClick(sender As Object, e As EventArgs) Handles Btn_Exit.Click
        FormRegistry.MainForm.DirectorMasterToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Shows the attached strip at x 100 and at y equal to the button's height, in button
    ''' coordinates, which places it just below the button. OnFormLoad attaches menu_Master to this
    ''' button.
    ''' </summary>
    Private Sub OnMastersMenuOpening(sender As Object, e As EventArgs) Handles btn_Masters.Click
        btn_Masters.ContextMenuStrip.Show(btn_Masters, New System.Drawing.Point(100, btn_Masters.Size.Height))
    End Sub

    Private Sub OnFileValidationClick(sender As Object, e As EventArgs) Handles VSplitButton5.Click
        FormRegistry.MainForm.FileValidationUtilityToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub OnModifyCompanyClick(sender As Object, e As EventArgs) Handles OrganisationBackupAndRestoreToolStripMenuItem.Click
        FormRegistry.MainForm.ModifyCompanyToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub OnFixedAssetsMenuOpening(sender As Object, e As EventArgs) Handles btn_FixedAssets.Click
        btn_FixedAssets.ContextMenuStrip.Show(btn_FixedAssets, New System.Drawing.Point(100, btn_FixedAssets.Size.Height))
    End Sub

    Private Sub OnTablesMenuOpening(sender As Object, e As EventArgs) Handles VButton1.Click
        VButton1.ContextMenuStrip.Show(VButton1, New System.Drawing.Point(100, VButton1.Size.Height))
    End Sub

    Private Sub OnMenuItemTwoClick(sender As Object, e As EventArgs) Handles CompanyBackupAndRestoreToolStripMenuItem.Click
        FormRegistry.MainForm.ToolStripMenuItem2_Click(Nothing, Nothing)
    End Sub

    Private Sub OnMenuItemOneClick(sender As Object, e As EventArgs) Handles AuditorMasterToolStripMenuItem.Click
        FormRegistry.MainForm.ToolStripMenuItem1_Click(Nothing, Nothing)
    End Sub

    Private Sub OnOtherSettingsClick(sender As Object, e As EventArgs) Handles VButton4.Click
        FormRegistry.MainForm.OtherSettingsToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub OnBackupAndRestoreClick(sender As Object, e As EventArgs) Handles VButton5.Click
        FormRegistry.MainForm.BackupAndRestoreToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub OnDeleteRestoreCompanyClick(sender As Object, e As EventArgs) Handles VButton6.Click
        FormRegistry.MainForm.DeleteRestoreCompanyToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub OnTagNotesClick(sender As Object, e As EventArgs) Handles btn_NT.Click
        FormRegistry.MainForm.TagNotesToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Steps run in a fixed order: the progress bar starts, GetData loads, SyncDataRows runs, and
    ''' the report shows if needed. GetData catches its own errors, so SyncDataRows is reached even
    ''' when loading fails.
    ''' </summary>
    Private Sub RunStartupTasks(sender As Object, e As EventArgs) Handles VSplitButton4.Click
        SessionState.StartProgress(0, 100)
        SessionState.ToStr("Loading data...", 0, 100)
        GetData()
        SyncDataRows()
        ' If ReportPublicTable has rows after syncing, an error report opens with that table, the
        ' credit table, True, and the freshly loaded _dataSet.
        If ReportStateOne.ReportPublicTable.Rows.Count > 0 Then
            Dim s As New Frm_ErrReport
            s.SendOption(ReportStateOne.ReportPublicTable, ExportState.CreditTable, True, _dataSet)
            s.Show()
        End If
        SessionState.StopProgress()
    End Sub

    Private Sub OnGenerateClick(sender As Object, e As EventArgs) Handles VSplitButton3.Click
        FormRegistry.MainForm.GenerateToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub OnShareCapitalMenuOpening(sender As Object, e As EventArgs) Handles btn_shareCapital.Click
        btn_shareCapital.ContextMenuStrip.Show(btn_shareCapital, New System.Drawing.Point(100, btn_shareCapital.Size.Height))
    End Sub

    ''' <summary>
    ''' The menu shows only when FooterText equals "NO" in any letter case and the leading number of
    ''' Original is below 200. For example, "no" with "150" shows the menu, while "NO" with "250"
    ''' removes the strip so the button has no context menu.
    ''' </summary>
    Private Sub ToggleDirectorMenu(sender As Object, e As EventArgs) Handles btn_Director.Click
        If UCase(AppSettings.FooterText) = "NO" And Val(AppSettings.Original) < 200 Then
            ' Puts menu_Director back if an earlier click removed it.
            If btn_Director.ContextMenuStrip Is Nothing Then btn_Director.ContextMenuStrip = menu_Director
            btn_Director.ContextMenuStrip.Show(btn_Director, New System.Drawing.Point(100, btn_Director.Size.Height))
        Else
            If Not btn_Director.ContextMenuStrip Is Nothing Then btn_Director.ContextMenuStrip = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so, like the parameterless-looking forwarders below it, it runs only
    ''' when attached with AddHandler or called directly.
    ''' </summary>
    Private Sub OnShareCapitalDetailsClick(sender As Object, e As EventArgs)
        FormRegistry.MainForm.DetailsOfShareCapitalToolStripMenuItem_Click_1(Nothing, Nothing)
    End Sub


    Private Sub OnReconcilationClick(sender As Object, e As EventArgs)
        FormRegistry.MainForm.ReconcilationToolStripMenuItem1_Click(Nothing, Nothing)
    End Sub

    Private Sub OnShareHolderClick(sender As Object, e As EventArgs)
        FormRegistry.MainForm.ShareHolderToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub OnApplicationMoneyClick(sender As Object, e As EventArgs)
        FormRegistry.MainForm.ApplicationMoneyToolStripMenuItem1_Click(Nothing, Nothing)
    End Sub

    Private Sub OnShareholdingDisclosureClick(sender As Object, e As EventArgs)
        FormRegistry.MainForm.DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem_Click(Nothing, Nothing)
    End Sub


    Private Sub OnMenuItemNineClick(sender As Object, e As EventArgs)
        FormRegistry.MainForm.ToolStripMenuItem9_Click(Nothing, Nothing)
    End Sub

    Private Sub OnMenuItemTwelveClick(sender As Object, e As EventArgs)
        FormRegistry.MainForm.ToolStripMenuItem12_Click(Nothing, Nothing)
    End Sub

    Private Sub OnMenuItemElevenClick(sender As Object, e As EventArgs)
        FormRegistry.MainForm.ToolStripMenuItem11_Click(Nothing, Nothing)
    End Sub

    Private Sub OnPromotersShareholdingClick(sender As Object, e As EventArgs)
        FormRegistry.MainForm.DetailsOfChangeInPromotersShareholdingToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Has an empty body, so an event attached here does nothing.
    ''' </summary>
    Private Sub OnPlaceholderClick(sender As Object, e As EventArgs)
    End Sub

    Private Sub OnTagClick(sender As Object, e As EventArgs) Handles btn_FT.Click
        FormRegistry.MainForm.TagToolStripMenuItem_Click(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Has no Handles clause and forwards to the main form's
    ''' FinancialTaggingToolStripMenuItem_Click with Nothing arguments.
    ''' </summary>
    Private Sub OnFinancialTaggingClick(sender As Object, e As EventArgs)
        FormRegistry.MainForm.FinancialTaggingToolStripMenuItem_Click(Nothing, Nothing)
    End Sub
    Private Sub OnNotesTaggingClick(sender As Object, e As EventArgs)
        FormRegistry.MainForm.NotesTaggingToolStripMenuItem1_Click(Nothing, Nothing)
    End Sub

    Private Sub OnTangibleAssetsClick(sender As Object, e As EventArgs)
        FormRegistry.MainForm.TangibleAssetsToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub OnIntangibleAssetsClick(sender As Object, e As EventArgs)
        FormRegistry.MainForm.IntangibleAssetsToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub OnTangibleDetailsClick(sender As Object, e As EventArgs)
        FormRegistry.MainForm.AdditionalDetailsOfTangibleAssetsToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

End Class
