' Event handlers for a user control that works as a launch panel. Most buttons and menu items just
' call a handler on FormRegistry.MainForm, passing Nothing for both sender and arguments. The Load
' handler binds four buttons to their context menus, and their click handlers then pop those menus
' open just below each button. FillTbleMenu mirrors a menu into ContextMenuStrip5 for VButton1,
' and clicking a mirrored sub-item opens a report form chosen by that item's Tag. The
' VSplitButton4 path runs GetData into _dataStore, then BuildFlowRecords, then shows an error form
' built from the loaded tables.
Imports System.Data.DataTable
Imports System.Data.DataColumn
Imports System.Data.OleDb
Imports System.Data.SqlTypes
Imports System.Windows.Forms.BindingSource
Imports System.Data.DataRow
Imports System.Drawing.Design
Imports System.Drawing.Imaging
Imports System.IO.Directory
Imports System.IO.File
Imports System.Math
Imports System.Array

Imports System.DirectoryServices
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports Microsoft.Web.WebUtilClient
Imports WebControlCS

Imports WeifenLuo.WinFormsUI.Docking
Imports unvell.ReoGrid
Imports App

Partial Public Class FlowDiagram
    Inherits System.Windows.Forms.UserControl

#Region "Dim"


#End Region
    Private Sub OnEmptyEvent(sender As Object, e As EventArgs)

    End Sub
    ''' <summary>
    ''' Loads the generated statement data and the error master table into _dataStore, then sets
    ''' _isInitialized from the company master. Any exception is shown in a message. Because
    ''' _dataStore is replaced first, an early failure leaves an empty or partly filled DataSet,
    ''' and _isInitialized keeps its previous value.
    ''' </summary>
    Public Sub GetData()
        Try
            _dataStore = New DataSet()

            ' The connection is set up with the report subtitle, a filter built from the report
            ' file name and input file, the MDB path and 0. The same call is repeated before the
            ' company master read.
            _remoteServerLink.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(AppSettings.ReportFileName, AppSettings.InputFile), GetMDBPath(), 0)
            Dim tmp_dt As DataTable
            ' XBRL.Type picks the transfer format: 0 returns a DataSet directly, and any other
            ' value returns compressed data that DataSetCodec expands.
            If XBRL.Type = 0 Then
                _dataStore = _remoteServerLink.GetGenerateDataSet(AppSettings.ReportSubtitle, AppSettings.LastMessage)
            Else
                _dataStore = DataSetCodec.DecompressDataSet(_remoteServerLink.GetGenerateData(AppSettings.ReportSubtitle, AppSettings.LastMessage))
            End If


            ' AppSettings.LastMessage is passed to each fetch call and shown only when it is not
            ' empty. It is checked after the statement data and before the error master is
            ' fetched.
            If CStr(AppSettings.LastMessage) <> "" Then
                Dim ds As MsgBoxResult = MsgBox(AppSettings.LastMessage)
            End If

            tmp_dt = DataSetCodec.DecompressDataTable(_remoteServerLink.GetDataTableNew(AppSettings.ReportSubtitle, "XBRL_Errors_Masters", AppSettings.LastMessage))

            SetNewID_dt(tmp_dt, "ErrorNo")

            ' A table can belong to only one DataSet and names must be unique within it, so any
            ' existing ErrorNo table is removed before the freshly fetched one is added.
            If _dataStore.Tables.Contains("ErrorNo") Then
                _dataStore.Tables.Remove("ErrorNo")
                _dataStore.AcceptChanges()
            End If

            _dataStore.Tables.Add(tmp_dt)

            ClearDS(_dataStore, "")
            _remoteServerLink.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(AppSettings.ReportFileName, AppSettings.InputFile), GetMDBPath(), 0)

            ' Only row 0 of the company master is read. An empty table throws, which ends in the
            ' Catch below. The test is case-sensitive, so "Yes" sets _isInitialized to True, while
            ' "yes" or "YES" sets it to False.
            If CStr(SessionState.Clean(DataSetCodec.DecompressDataTable(_remoteServerLink.GetDataTableNew(AppSettings.ReportSubtitle, "Mst_CompanyMaster", AppSettings.LastMessage)).Rows(0).Item("CORPMF_YesNo"))) = "Yes" Then
                _isInitialized = True
            Else
                _isInitialized = False
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the top-level items of mnu into ContextMenuStrip5 and nests one level of sub-items.
    ''' Top-level items that are not ToolStripMenuItems are copied by text only, without sub-items.
    ''' </summary>
    Public Sub FillTbleMenu(ByVal mnu As ToolStripMenuItem)
        Try
            Dim nmy As ToolStripItem
            ' The strip is cleared first so that repeated calls replace its items instead of
            ' piling them up.
            ContextMenuStrip5.Items.Clear()
            For Each mnuItm As ToolStripItem In mnu.DropDownItems
                nmy = ContextMenuStrip5.Items.Add(mnuItm.Text)
                ' Only items with sub-items get their Name copied and a submenu. A top-level item
                ' with no children is added by text alone and gets no click handler, so clicking
                ' it does nothing.
                If TypeOf mnuItm Is ToolStripMenuItem AndAlso CType(mnuItm, ToolStripMenuItem).DropDownItems.Count > 0 Then
                    AddSubMenuItems(mnuItm, nmy)
                    nmy.Name = mnuItm.Name
                End If
            Next
            ' ShowVButton1Menu opens whatever strip is attached here, so VButton1 shows the
            ' mirrored menu only after this method has run.
            VButton1.ContextMenuStrip = ContextMenuStrip5
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Copies only one level. Separators and other non-menu items are skipped, and grandchildren of
    ''' mnu are not carried over.
    ''' </summary>
    Private Sub AddSubMenuItems(ByVal mnu As ToolStripMenuItem, ByVal nMnu As ToolStripMenuItem)
        Try
            Dim subMnu As ToolStripItem
            For Each mnuItm As ToolStripItem In mnu.DropDownItems
                If Not TypeOf mnuItm Is ToolStripMenuItem Then Continue For
                ' Each copy is wired to OpenMenuReport. That handler reads the Tag and ToolTipText
                ' copied below, so both must come from the source item.
                subMnu = nMnu.DropDownItems.Add(mnuItm.Text, Nothing, AddressOf OpenMenuReport)
                subMnu.ToolTipText = mnuItm.ToolTipText
                subMnu.Tag = mnuItm.Tag
                subMnu.Name = mnuItm.Name
            Next
        Catch ex As Exception

        End Try

    End Sub


    Private Sub OnEmptyObjectEvent(ByVal sender As Object)

    End Sub

    Private Sub OpenMenuReport(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim objMnu As ToolStripItem = CType(sender, ToolStripItem)
            ' Trim on a Tag of Nothing yields an empty string, so an item without a Tag opens
            ' Frm_spreadbalancesheet. Only a Tag that trims to exactly "(A)" opens ReoGridForm.
            If Trim(objMnu.Tag) = "(A)" Then
                Dim z As New ReoGridForm
                z.WindowState = FormWindowState.Maximized
                ' Both branches pass the item's ToolTipText as the first argument and its Text as
                ' the second, so these two properties of the source menu item decide what the form
                ' loads.
                z.AddTables(objMnu.ToolTipText, objMnu.Text, 0, "")

                ' This form is shown inside the MDI form's DockPanel1. The other branch instead
                ' makes its form an MDI child of MainForm.
                z.Show(FormRegistry.MdiForm.DockPanel1)
            Else
                Dim frmS As New Frm_spreadbalancesheet
                frmS.WindowState = FormWindowState.Maximized
                frmS.AddTables(objMnu.ToolTipText, objMnu.Text, 0, "")

                frmS.MdiParent = FormRegistry.MainForm
                frmS.Show()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub OnEmptyMouseEvent(ByVal sender As Object, ByVal e As MouseEventArgs)

    End Sub
    ''' <summary>
    ''' Runs on Load, before any button click. The Show*Menu handlers call Show on the attached
    ''' strip, so these bindings must exist first.
    ''' </summary>
    Private Sub RefreshMenuButtons(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            btn_Masters.ContextMenuStrip = ContextMenuStrip1
            btn_shareCapital.ContextMenuStrip = ContextMenuStrip2
            btn_Director.ContextMenuStrip = ContextMenuStrip3
            btn_FixedAssets.ContextMenuStrip = ContextMenuStrip4
            Dim a As Boolean = IsFormOpen(btn_WhatsNew)
            Setstatuslabel()

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Clicking Btn_Exit calls MainForm's DirectorMasterToolStripMenuItem_Click.
    ''' </summary>
    Private Sub OnDirectorMasterClick(sender As Object, e As EventArgs) Handles Btn_Exit.Click
        FormRegistry.MainForm.DirectorMasterToolStripMenuItem_Click(Nothing, Nothing)

    End Sub

    Private Sub OnPlaceholderClick1(sender As Object, e As EventArgs)

    End Sub

    Private Sub ShowMastersMenu(sender As Object, e As EventArgs) Handles btn_Masters.Click
        ' The point is in the button's own coordinates, so (0, Height) puts the menu's top-left
        ' corner at the button's bottom-left corner. For example, a 30-pixel-tall button gets its
        ' menu at (0, 30).
        btn_Masters.ContextMenuStrip.Show(btn_Masters, New Point(0, btn_Masters.Size.Height))
    End Sub


    Private Sub OnFileValidationClick(sender As Object, e As EventArgs) Handles VSplitButton5.Click
        FormRegistry.MainForm.FileValidationUtilityToolStripMenuItem_Click(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' The OrganisationBackupAndRestore item calls MainForm's ModifyCompanyToolStripMenuItem_Click.
    ''' </summary>
    Private Sub OnModifyCompanyClick(sender As Object, e As EventArgs) Handles OrganisationBackupAndRestoreToolStripMenuItem.Click
        FormRegistry.MainForm.ModifyCompanyToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub OnPlaceholderClick2(sender As Object, e As EventArgs)

    End Sub

    Private Sub ShowFixedAssetsMenu(sender As Object, e As EventArgs) Handles btn_FixedAssets.Click
        btn_FixedAssets.ContextMenuStrip.Show(btn_FixedAssets, New Point(0, btn_FixedAssets.Size.Height))
    End Sub

    Private Sub ShowVButton1Menu(sender As Object, e As EventArgs) Handles VButton1.Click
        VButton1.ContextMenuStrip.Show(VButton1, New Point(0, VButton1.Size.Height))
    End Sub

    ''' <summary>
    ''' The CompanyBackupAndRestore item calls MainForm's ToolStripMenuItem2_Click.
    ''' </summary>
    Private Sub OnToolStripItem2Click(sender As Object, e As EventArgs) Handles CompanyBackupAndRestoreToolStripMenuItem.Click
        FormRegistry.MainForm.ToolStripMenuItem2_Click(Nothing, Nothing)

    End Sub

    Private Sub OnToolStripItem1Click(sender As Object, e As EventArgs) Handles AuditorMasterToolStripMenuItem.Click
        FormRegistry.MainForm.ToolStripMenuItem1_Click(Nothing, Nothing)

    End Sub
    Private Sub OnOtherSettingsClick(sender As Object, e As EventArgs) Handles VButton4.Click
        FormRegistry.MainForm.OtherSettingsToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub OnBackupRestoreClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles VButton5.Click
        FormRegistry.MainForm.BackupAndRestoreToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub OnDeleteRestoreCompanyClick(sender As Object, e As EventArgs) Handles VButton6.Click
        FormRegistry.MainForm.DeleteRestoreCompanyToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub OnTagNotesClick(sender As Object, e As EventArgs) Handles btn_NT.Click
        FormRegistry.MainForm.TagNotesToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The globals are reset before GetData. GetData catches its own errors, so BuildFlowRecords
    ''' still runs after a failed load. The error form opens only when ReportPublicTable has rows.
    ''' </summary>
    Private Sub LoadAndReportErrors(sender As Object, e As EventArgs) Handles VSplitButton4.Click

        ' PRE_FILLED_BSMDS_ALLSHEETS is zeroed both before the load and again after it, so every
        ' run starts and ends with the flag cleared.
        BALSHEET_NOTES_ONLY = 0
        PRE_FILLED_BSMDS_ALLSHEETS = 0

        GetData()

        BuildFlowRecords()

        ' ReportPublicTable is checked only after BuildFlowRecords has run on the newly loaded
        ' _dataStore.
        If ReportStateOne.ReportPublicTable.Rows.Count > 0 Then
            Dim xbrlErr As New Frm_ErrReport()
            ' The error form gets the freshly loaded _dataStore, so it sees the ErrorNo table that
            ' GetData added.
            xbrlErr.SendOption(ReportStateOne.ReportPublicTable, ExportState.CreditTable, True, _dataStore)
            xbrlErr.Show()
        End If


        ' IS_DS_Presh_Loaded is cleared whether or not the error form opened.
        IS_DS_Presh_Loaded = False
        PRE_FILLED_BSMDS_ALLSHEETS = 0

    End Sub

    Private Sub OnGenerateClick(ByVal sender As Object, ByVal e As EventArgs) Handles VSplitButton3.Click
        FormRegistry.MainForm.GenerateToolStripMenuItem_Click(Nothing, Nothing)

    End Sub

    Private Sub ShowShareCapitalMenu(sender As Object, e As EventArgs) Handles btn_shareCapital.Click
        btn_shareCapital.ContextMenuStrip.Show(btn_shareCapital, New Point(0, btn_shareCapital.Size.Height))
    End Sub

    Private Sub ToggleDirectorMenu(sender As Object, e As EventArgs) Handles btn_Director.Click
        ' Because this uses And rather than AndAlso, CDbl always runs, and it throws if
        ' DefaultDateFormat is not numeric. For example, "YES" with "10.5" shows the menu, while
        ' "yes" with "11" takes the Else branch.
        If LCase(AppSettings.FooterText) = "yes" And CDbl(AppSettings.DefaultDateFormat) < 11 Then
            ' The strip is reattached here because the Else branch may have removed it on an
            ' earlier click.
            If btn_Director.ContextMenuStrip Is Nothing Then btn_Director.ContextMenuStrip = ContextMenuStrip3
            btn_Director.ContextMenuStrip.Show(btn_Director, New Point(0, btn_Director.Size.Height))
        Else
            ' Detaching the strip also stops right-clicks from showing the Director menu until a
            ' click that passes the test.
            If btn_Director.ContextMenuStrip IsNot Nothing Then btn_Director.ContextMenuStrip = Nothing
        End If

    End Sub

    Private Sub OnShareCapitalDetailsClick(sender As Object, e As EventArgs) Handles DetailsOfShareCapitalToolStripMenuItem.Click
        FormRegistry.MainForm.DetailsOfShareCapitalToolStripMenuItem_Click_1(Nothing, Nothing)
    End Sub

    Private Sub OnReconcilationClick(sender As Object, e As EventArgs) Handles ReconcilationToolStripMenuItem1.Click
        FormRegistry.MainForm.ReconcilationToolStripMenuItem1_Click(Nothing, Nothing)

    End Sub

    Private Sub OnShareHolderClick(sender As Object, e As EventArgs) Handles ShareHolderToolStripMenuItem.Click
        FormRegistry.MainForm.ShareHolderToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub OnApplicationMoneyClick(sender As Object, e As EventArgs) Handles ApplicationMoneyToolStripMenuItem1.Click
        FormRegistry.MainForm.ApplicationMoneyToolStripMenuItem1_Click(Nothing, Nothing)

    End Sub

    Private Sub OnShareholdingDisclosureClick(sender As Object, e As EventArgs) Handles DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem.Click
        FormRegistry.MainForm.DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub OnToolStripItem9Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem9.Click
        FormRegistry.MainForm.ToolStripMenuItem9_Click(Nothing, Nothing)
    End Sub

    Private Sub OnToolStripItem12Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem12.Click
        FormRegistry.MainForm.ToolStripMenuItem12_Click(Nothing, Nothing)
    End Sub

    Private Sub OnToolStripItem11Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem11.Click
        FormRegistry.MainForm.ToolStripMenuItem11_Click(Nothing, Nothing)
    End Sub

    Private Sub OnPromoterShareholdingClick(sender As Object, e As EventArgs) Handles DetailsOfChangeInPromotersShareholdingToolStripMenuItem.Click
        FormRegistry.MainForm.DetailsOfChangeInPromotersShareholdingToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub OnPlaceholderClick3(sender As Object, e As EventArgs)

    End Sub

    Private Sub OnTagClick(sender As Object, e As EventArgs) Handles btn_FT.Click
        FormRegistry.MainForm.TagToolStripMenuItem_Click(Nothing, Nothing)
    End Sub
    Private Sub OnFinancialTaggingClick(sender As Object, e As EventArgs)
        FormRegistry.MainForm.FinancialTaggingToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub OnNotesTaggingClick(sender As Object, e As EventArgs) Handles Btn_XML.Click
        FormRegistry.MainForm.NotesTaggingToolStripMenuItem1_Click(Nothing, Nothing)
    End Sub


    ''' <summary>
    ''' The FinancialTaggingToolStripMenuItem click calls MainForm's
    ''' TangibleAssetsToolStripMenuItem_Click.
    ''' </summary>
    Private Sub OnTangibleAssetsClick(sender As Object, e As EventArgs) Handles FinancialTaggingToolStripMenuItem.Click
        FormRegistry.MainForm.TangibleAssetsToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub OnIntangibleAssetsClick(sender As Object, e As EventArgs) Handles IntangibleAssetsToolStripMenuItem.Click
        FormRegistry.MainForm.IntangibleAssetsToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The AdditionalToolStripMenuItem click calls MainForm's
    ''' AdditionalDetailsOfTangibleAssetsToolStripMenuItem_Click.
    ''' </summary>
    Private Sub OnTangibleDetailsClick(sender As Object, e As EventArgs) Handles AdditionalToolStripMenuItem.Click
        FormRegistry.MainForm.AdditionalDetailsOfTangibleAssetsToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub OnIntangibleDetailsClick(sender As Object, e As EventArgs) Handles AdditionalDetailsOfIntangibleAssetsToolStripMenuItem.Click
        FormRegistry.MainForm.AdditionalDetailsOfIntangibleAssetsToolStripMenuItem_Click(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' ShiftShorz moves the balloon right and ShiftVert moves it up from the control's top-left
    ''' corner. For example, the defaults give (20, 0) in the control's own coordinates.
    ''' </summary>
    Private Sub ShowValidationError(ByVal msg As String, ByVal ctrl As Control, Optional icon As ToolTipIcon = ToolTipIcon.Info, Optional msgTitle As String = "Input Validation Error..!!", Optional ShiftShorz As Integer = 20, Optional ShiftVert As Integer = 0)

        ' Every setting is written on the shared _helpTips before each Show, so the title and icon
        ' of the last call stay in effect for any later use of the same tooltip.
        _helpTips.IsBalloon = True
        _helpTips.ToolTipTitle = msgTitle
        _helpTips.ToolTipIcon = icon
        _helpTips.ShowAlways = True
        _helpTips.UseAnimation = True
        _helpTips.Show(msg, ctrl, ShiftShorz, -ShiftVert)
    End Sub

    ''' <summary>
    ''' Process.Start with a web address hands it to the shell's default handler. Any failure, such
    ''' as no registered handler, is caught and ignored. The same holds for the two handlers below.
    ''' </summary>
    Private Sub OpenExternalLink1(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim ObjWebSite As Process = System.Diagnostics.Process.Start("https://www.taxsutra.com/sarvotsav")

        Catch ex As Exception

        End Try
    End Sub
    Private Sub OpenExternalLink2(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim ObjWebSite As Process = System.Diagnostics.Process.Start("http://www.taxsutra.com/")

        Catch ex As Exception

        End Try

    End Sub
    Private Sub OpenExternalLink3(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim ObjWebSite As Process = System.Diagnostics.Process.Start("http://www.gstsutra.com/")

        Catch ex As Exception

        End Try
    End Sub
    Private Sub OnOpenTicketClick(sender As Object, e As EventArgs) Handles btn_OpnTkt.Click
        FormRegistry.MainForm.OpenTicketToolStripMenuItem_Click(Nothing, Nothing)

    End Sub
    Private Sub OnPlaceholderClick4(Sender As Object, e As EventArgs)
    End Sub
    Private Sub OnPlaceholderClick5(sender As Object, e As EventArgs)
    End Sub

    Private Sub OnPlaceholderClick6(sender As Object, e As EventArgs)

    End Sub

    Private Sub OnPlaceholderClick7(sender As Object, e As EventArgs)

    End Sub

    Private Sub OnPlaceholderClick8(sender As Object, e As EventArgs)

    End Sub

End Class
