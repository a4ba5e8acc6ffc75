' Many buttons and menu items here forward to handlers on FormRegistry.MainForm, passing Nothing
' for sender and event args, so the target cannot tell which control raised it. The one local
' feature is a data check: VSplitButton4 has GetData load a DataSet into TDS through RemoteServer,
' then Get_Previous_Changes scans TDS and fills ReportStateOne.ReportPublicTable, which goes to an
' error report form when it has rows. FillExplicitTbleMenu and FillTbleMenu copy a menu passed in
' into context strips that split buttons show on click, and each copied leaf opens a grid form for
' the table number held in its Name. Mouse-enter handlers share one balloon ToolTip through
' PerformAction.
Imports App

Public Class FlowDiagram2
    ''' <summary>
    ''' One proxy serves the whole instance, and GetData calls InitialiseConn on it before each
    ''' group of queries, so no other member has to open the connection first.
    ''' </summary>
    Dim RemoteServer As New RemoteClass.RemoteServer
    ''' <summary>
    ''' Filled by GetData, then read by Get_Previous_Changes and GetPeriodTotal and handed to the
    ''' error report form. It stays Nothing until GetData first runs, so a check run before that
    ''' fails inside the check's Try block.
    ''' </summary>
    Dim TDS As DataSet
    ''' <summary>
    ''' Set by GetData from the company row. When True, the element and company passes check only
    ''' the current period, as they do for rows whose flag is 1.
    ''' </summary>
    Dim IsSme As Boolean = False
    ''' <summary>
    ''' All mouse-enter hints share this one instance. PerformAction sets its title, icon and
    ''' balloon style again on every call, so the most recent caller's settings apply.
    ''' </summary>
    Private ToolTip1 As New System.Windows.Forms.ToolTip

    Public Sub New()
        InitializeComponent()
        ' Double buffering is turned on after InitializeComponent, so the designer-built controls
        ' already exist. Painting then goes to an off-screen buffer first, which reduces flicker
        ' on redraw.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Private Sub FlowDiagram1_Paint(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Loads everything the check needs into TDS: the generated data set, SCHMT stored as DEXCH,
    ''' and the SME flag. Every exception is shown as a warning. A failure part way leaves TDS partly filled,
    ''' and IsSme keeps its earlier value.
    ''' </summary>
    Public Sub GetData()
        Try
            ' A fresh DataSet is assigned before any remote call, so TDS is not Nothing even if
            ' the connection or fetch below throws. On success the fetched set replaces it.
            TDS = New DataSet
            ' The connection must be initialised before any fetch. The same arguments are passed
            ' again before the company query further down.
            RemoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetBSEDB(), 60)
            Dim dt As DataTable
            ' NSE systems receive a ready DataSet. Every other system type receives compressed
            ' bytes, which DataSetCodec unpacks starting at offset 0.
            If XBRL.Type = enmSYSTEM_TYPE.NSE Then
                TDS = RemoteServer.GetGenerateDataSet(AppSettings.ReportSubtitle, AppSettings.LastMessage)
            Else
                TDS = WebControlCS.DataSetCodec.DecompressDataSet(RemoteServer.GetGenerateData(AppSettings.ReportSubtitle, AppSettings.LastMessage), 0)
            End If
            ' CStr of Nothing compares equal to an empty string in VB, so a missing message shows
            ' no box. Style 0+48+0 is an OK button with the exclamation icon, and loading carries
            ' on after the user closes it.
            If CStr(AppSettings.LastMessage) <> "" Then
                Dim result As MsgBoxResult = MsgBox(AppSettings.LastMessage, 0 + 48 + 0)
            End If

            Dim data As Byte() = RemoteServer.GetDataTableNew(AppSettings.ReportSubtitle, "Select * from SCHMT", AppSettings.LastMessage)
            dt = WebControlCS.DataSetCodec.DecompressDataTable(data, 0)
            ' The table is renamed before it is added, so every later lookup in the check finds
            ' the SCHMT rows under the name DEXCH.
            dt.TableName = "DEXCH"
            ' DataTableCollection.Add throws when a table with the same name is already present.
            ' Any DEXCH that came with the fetched set is therefore removed before the SCHMT copy
            ' goes in. AcceptChanges then commits row states across the whole set, not just this
            ' table.
            If TDS.Tables.Contains("DEXCH") Then
                TDS.Tables.Remove("DEXCH")
                TDS.AcceptChanges()
            End If

            TDS.Tables.Add(dt)

            SessionState.DeleteColumn(TDS, "")

            ' The connection is initialised a second time with the same arguments before the
            ' Company query.
            RemoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetBSEDB(), 60)
            Dim Q As Byte() = RemoteServer.GetDataTableNew(AppSettings.ReportSubtitle, "Select * from [Company]", AppSettings.LastMessage)
            ' Only the first Company row counts. After Clean, a blank MCARE sets IsSme to True and
            ' any other text sets it to False. An empty Company table makes Rows(0) throw
            ' IndexOutOfRangeException, which is caught below.
            If CStr(SessionState.Clean(WebControlCS.DataSetCodec.DecompressDataTable(Q, 0).Rows(0)("MCARE"))) = "" Then
                IsSme = True
            Else
                IsSme = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, 0 + 48 + 0)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the View Financials menu from the top level of mnu, replacing the designer items.
    ''' Only entries that have children get a submenu, copied one level deep; entries without
    ''' children are added with no click handler. A non-menu entry such as a separator is copied
    ''' by text only, and non-menu children are skipped.
    ''' </summary>
    Public Sub FillExplicitTbleMenu(mnu As ToolStripMenuItem)
        ' The catch is empty. If the loop throws, the strip is left partly filled and
        ' VSplitButton1 keeps whatever strip it had, because the assignment comes after the loop.
        Try
            ' Clearing first means a repeated call rebuilds the strip instead of adding
            ' duplicates.
            ContextMenuStrip2.Items.Clear()
            For Each tmnu As ToolStripItem In mnu.DropDownItems
                Dim NewItm As ToolStripItem = ContextMenuStrip2.Items.Add(tmnu.Text)
                ' AndAlso skips the cast when the entry is not a ToolStripMenuItem. With And, the
                ' cast would also run for a separator and throw.
                If TypeOf tmnu Is ToolStripMenuItem AndAlso CType(tmnu, ToolStripMenuItem).DropDownItems.Count > 0 Then
                    ' This two-argument overload only copies the children of tmnu into the submenu
                    ' of NewItm. It raises no click.
                    ContextMenuStrip2_ItemClicked(CType(tmnu, ToolStripMenuItem), CType(NewItm, ToolStripMenuItem))
                    ' Only entries that have a submenu get their tooltip copied. Plain entries
                    ' keep an empty tooltip.
                    NewItm.ToolTipText = tmnu.ToolTipText
                End If
            Next
            ' Attaching the strip also makes it open on right-click. VSplitButton1_Click shows the
            ' same strip on left-click.
            VSplitButton1.ContextMenuStrip = ContextMenuStrip2
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Does the same copy as FillExplicitTbleMenu, but into ContextMenuStrip5 for VButton1. Every
    ''' top-level entry gets its text copied, and entries with children get a one-level submenu
    ''' whose items open grid forms. Errors are swallowed, and VButton1 keeps its old strip if the
    ''' loop throws.
    ''' </summary>
    Public Sub FillTbleMenu(mnu As ToolStripMenuItem)
        Try
            ContextMenuStrip5.Items.Clear()
            For Each tmnu As ToolStripItem In mnu.DropDownItems
                Dim NewItm As ToolStripItem = ContextMenuStrip5.Items.Add(tmnu.Text)
                If TypeOf tmnu Is ToolStripMenuItem AndAlso CType(tmnu, ToolStripMenuItem).DropDownItems.Count > 0 Then
                    ' Uses the same submenu copier as the explicit menu, so leaves from both
                    ' strips reach the same click handler.
                    ContextMenuStrip2_ItemClicked(CType(tmnu, ToolStripMenuItem), CType(NewItm, ToolStripMenuItem))
                    NewItm.ToolTipText = tmnu.ToolTipText
                End If
            Next
            ' VButton1_Click shows whichever strip was attached here most recently.
            VButton1.ContextMenuStrip = ContextMenuStrip5
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies one level of e's children into f's submenu. Name, Tag and ToolTipText go with each
    ''' copy because the click handler reads Name as the table number and Tag to choose the form.
    ''' Grandchildren are not copied, so any deeper source levels are lost in the copy.
    ''' </summary>
    Private Sub ContextMenuStrip2_ItemClicked(e As ToolStripMenuItem, f As ToolStripMenuItem)
        Try
            For Each tmnu As ToolStripItem In e.DropDownItems
                If Not TypeOf tmnu Is ToolStripMenuItem Then Continue For
                ' The Add overload used here needs an EventHandler, so AddressOf binds to the
                ' overload that takes sender and EventArgs, not the one-argument overload.
                Dim NewItm As ToolStripItem = f.DropDownItems.Add(tmnu.Text, Nothing, AddressOf ContextMenuStrip2_ItemClicked)
                NewItm.Name = tmnu.Name
                NewItm.Tag = tmnu.Tag
                NewItm.ToolTipText = tmnu.ToolTipText
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ContextMenuStrip2_ItemClicked(sender As Object)

    End Sub

    ''' <summary>
    ''' Runs for every copied leaf. The Name is read with Val, which takes leading digits: "12" and
    ''' "12abc" both give table 12, and a name that does not start with a number gives 0. The
    ''' trimmed item text becomes the caption. Every error is swallowed without a message, including
    ''' a sender that is not a ToolStripItem.
    ''' </summary>
    Private Sub ContextMenuStrip2_ItemClicked(sender As Object, e As EventArgs)
        Try
            Dim tmnu As ToolStripItem = CType(sender, ToolStripItem)
            ' VB's Trim returns an empty string for Nothing, so an item with no Tag takes the
            ' spreadsheet branch.
            If Trim(CStr(tmnu.Tag)) = "Statutory Auditor & Director details" Then
                Dim _Frm = New ReoGridForm()
                _Frm.WindowState = FormWindowState.Maximized
                _Frm.AddTables(CInt(Val(tmnu.Name)), Trim(tmnu.Text), 0, "")
                ' This grid is shown as a document in the main window's dock panel, not as an MDI
                ' child.
                _Frm.Show(FormRegistry.MdiForm.DockPanel1)

            Else
                Dim _Frm = New Frm_spreadbalancesheet()
                _Frm.WindowState = FormWindowState.Maximized
                _Frm.AddTables(CInt(Val(tmnu.Name)), Trim(tmnu.Text), 0, "")
                ' The spreadsheet form opens as an MDI child of MainForm. Both branches create a
                ' new instance on every click, so repeated clicks open separate windows.
                _Frm.MdiParent = FormRegistry.MainForm
                _Frm.Show()

            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub ContextMenuStrip2_MouseClick(sender As Object, e As MouseEventArgs)

    End Sub

    Private Sub FlowDiagram2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The masters menu is attached on Load. btn_Masters_Click reads this property
            ' directly, so it depends on Load having run.
            btn_Masters.ContextMenuStrip = ContextMenuStrip1
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Clicking Btn_Exit runs MainForm's DirectorMasterToolStripMenuItem_Click. Like the other
    ''' MainForm forwards in this class, it passes Nothing for both arguments.
    ''' </summary>
    Private Sub DirectorMasterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Btn_Exit.Click
        FormRegistry.MainForm.DirectorMasterToolStripMenuItem_Click(Nothing, Nothing)

    End Sub


    Private Sub ContextMenuStrip1_Opened(sender As Object, e As EventArgs)

    End Sub

    Private Sub btn_Masters_Click(sender As Object, e As EventArgs) Handles btn_Masters.Click
        ' The point (0, Height) is in button coordinates, so the menu drops from the button's
        ' bottom-left corner. A left-click therefore opens the same menu that right-click opens.
        btn_Masters.ContextMenuStrip.Show(btn_Masters, New Point(0, btn_Masters.Size.Height))

    End Sub

    Private Sub VSplitButton5_Click(sender As Object, e As EventArgs) Handles VSplitButton5.Click
        FormRegistry.MainForm.FileValidationUtilityToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub OrganisationBackupAndRestoreToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles OrganisationBackupAndRestoreToolStripMenuItem.Click
        FormRegistry.MainForm.ModifyCompanyToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub CompanyMasterToolStripMenuItem1_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub VButton1_Click(sender As Object, e As EventArgs) Handles VButton1.Click
        ' Reads ContextMenuStrip directly and shows it below the button, so FillTbleMenu must have
        ' attached a strip first.
        VButton1.ContextMenuStrip.Show(VButton1, New Point(0, VButton1.Size.Height))

    End Sub

    Private Sub CompanyBackupAndRestoreToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CompanyBackupAndRestoreToolStripMenuItem.Click
        FormRegistry.MainForm.ToolStripMenuItem2_Click(Nothing, Nothing)

    End Sub

    Private Sub AuditorMasterToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AuditorMasterToolStripMenuItem.Click
        FormRegistry.MainForm.ToolStripMenuItem1_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' VButton4's click goes to MainForm's OtherSettings handler. The local handler name matches
    ''' the target, not the button that raises it.
    ''' </summary>
    Private Sub OtherSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VButton4.Click
        FormRegistry.MainForm.OtherSettingsToolStripMenuItem_Click(Nothing, Nothing)

    End Sub

    Private Sub BackupAndRestoreToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VButton5.Click
        FormRegistry.MainForm.BackupAndRestoreToolStripMenuItem_Click(Nothing, Nothing)
    End Sub
    Private Sub DeleteRestoreCompanyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VButton6.Click
        FormRegistry.MainForm.DeleteRestoreCompanyToolStripMenuItem_Click(Nothing, Nothing)
    End Sub
    Private Sub TagNotesToolStripMenuItem_Click(sender As Object, e As EventArgs)
        FormRegistry.MainForm.TagNotesToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The company and user variables have to exist before GetData and the check run, and the user
    ''' variables are freed afterwards. GetData and Get_Previous_Changes catch their own errors,
    ''' so the free step is still reached when loading fails.
    ''' </summary>
    Private Sub VSplitButton4_Click(sender As Object, e As EventArgs) Handles VSplitButton4.Click
        SessionState.MakeCompVariables(AppSettings.CompanyId, AppSettings.DatabaseName)
        SessionState.MakeUserVariables(AppSettings.UserName, 0, 0)
        GetData()
        Get_Previous_Changes()
        ' An empty result means no mismatch was found, and no form opens.
        If ReportStateOne.ReportPublicTable.Rows.Count > 0 Then
            Dim ErrorReportForm As Frm_ErrReport = New Frm_ErrReport()
            ' Show is modeless and returns at once, so the user variables below are freed while
            ' the report is still open. The form receives the mismatch table,
            ' ExportState.CreditTable, False and the loaded TDS.
            ErrorReportForm.SendOption(ReportStateOne.ReportPublicTable, ExportState.CreditTable, False, TDS)
            ErrorReportForm.Show()
        End If
        SessionState.FreeUserVariables()

    End Sub

    Private Sub VSplitButton3_Click(sender As Object, e As EventArgs) Handles VSplitButton3.Click
        FormRegistry.MainForm.GenerateToolStripMenuItem_Click(Nothing, Nothing)

    End Sub

    Private Sub DetailsOfShareCapitalToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles DetailsOfShareCapitalToolStripMenuItem.Click
        FormRegistry.MainForm.DetailsOfShareCapitalToolStripMenuItem_Click_1(Nothing, Nothing)

    End Sub


    Private Sub ReconcilationToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ReconcilationToolStripMenuItem1.Click
        FormRegistry.MainForm.ReconcilationToolStripMenuItem1_Click(Nothing, Nothing)

    End Sub

    Private Sub ShareHolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShareHolderToolStripMenuItem.Click
        FormRegistry.MainForm.ShareHolderToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub ApplicationMoneyToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ApplicationMoneyToolStripMenuItem1.Click
        FormRegistry.MainForm.ApplicationMoneyToolStripMenuItem1_Click(Nothing, Nothing)
    End Sub

    Private Sub DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem.Click
        FormRegistry.MainForm.DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub CompanyToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem9.Click
        FormRegistry.MainForm.ToolStripMenuItem9_Click(Nothing, Nothing)
    End Sub

    Private Sub StatutoryAuditorAndDirectortoolstripToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem12.Click

        FormRegistry.MainForm.ToolStripMenuItem12_Click(Nothing, Nothing)

    End Sub

    Private Sub AuditorMasterToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub AuditorToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem11.Click
        FormRegistry.MainForm.ToolStripMenuItem11_Click(Nothing, Nothing)
    End Sub

    Private Sub DetailsOfChangeInPromotersShareholdingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DetailsOfChangeInPromotersShareholdingToolStripMenuItem.Click
        FormRegistry.MainForm.DetailsOfChangeInPromotersShareholdingToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub FinancialTaggingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles btn_FT.Click
        FormRegistry.MainForm.TagToolStripMenuItem_Click(Nothing, Nothing)

    End Sub

    Private Sub NotesTaggingToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles Btn_XML.Click
        FormRegistry.MainForm.NotesTaggingToolStripMenuItem1_Click(Nothing, Nothing)

    End Sub

    Private Sub PropertyPlantAndEquipmentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FinancialTaggingToolStripMenuItem.Click
        FormRegistry.MainForm.TangibleAssetsToolStripMenuItem_Click(Nothing, Nothing)

    End Sub

    Private Sub IntangibleAssetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IntangibleAssetsToolStripMenuItem.Click
        FormRegistry.MainForm.IntangibleAssetsToolStripMenuItem_Click(Nothing, Nothing)
    End Sub


    Private Sub AdditionalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AdditionalToolStripMenuItem.Click

        FormRegistry.MainForm.AdditionalDetailsOfTangibleAssetsToolStripMenuItem_Click(Nothing, Nothing)
    End Sub
    Private Sub AdditionalDetailsOfIntangibleAssetsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AdditionalDetailsOfIntangibleAssetsToolStripMenuItem.Click

        FormRegistry.MainForm.AdditionalDetailsOfIntangibleAssetsToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Shows a 2000 ms balloon near the cursor over btn. MousePosition is in screen coordinates, so
    ''' PointToClient converts it to btn's coordinates before the offsets apply. Ypos is added to X
    ''' and Xpos is subtracted from Y. Example: a cursor at client (10, 5) with the defaults 20 and
    ''' 0 puts the tip at (30, 5).
    ''' </summary>
    Private Sub PerformAction(ToolTipMsg As String, btn As Control, Optional Icon As ToolTipIcon = ToolTipIcon.Info, Optional Title As String = "Input Validation Error..!!", Optional Ypos As Integer = 20, Optional Xpos As Integer = 0)
        ToolTip1.IsBalloon = True
        ToolTip1.ToolTipTitle = Title
        ToolTip1.ToolTipIcon = Icon
        ' With ShowAlways False, the balloon appears only while the form is active.
        ToolTip1.ShowAlways = False
        ToolTip1.UseAnimation = True
        Dim pt As Point = btn.PointToClient(MousePosition)
        ToolTip1.Show(ToolTipMsg, btn, pt.X + Ypos, pt.Y - Xpos, 2000)

    End Sub

    Private Sub btn_Excel_Click(sender As Object, e As EventArgs) Handles btn_Excel.Click
        Try
            ' Starts explorer.exe with a fixed argument. A failure to start is shown as a warning.
            Dim ExcelApp As Process = Process.Start("explorer.exe", "glsset=firsttask")
        Catch ex As Exception
            MsgBox(ex.Message, 0 + 48 + 0)
        End Try

    End Sub

    Private Sub btnn_Word_Click(sender As Object, e As EventArgs) Handles btn_Word.Click
        Try
            ' Process.Start is given a fixed web address here and opens it through the shell's
            ' default handler. A failure is shown as a warning.
            Dim ExcelApp As Process = Process.Start("http://docs.google.com/viewer?url=http://www.training-manuals.example/wp-content/uploads/2012/04/Sample-Training-Manual.pdf&embedded=true")

        Catch ex As Exception
            MsgBox(ex.Message, 0 + 48 + 0)
        End Try
    End Sub

    Private Sub btn_Viewer_Click(sender As Object, e As EventArgs) Handles btn_Viewer.Click
        FormRegistry.MainForm.ViewerToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub btn_Calc_Click(sender As Object, e As EventArgs) Handles btn_Calc.Click
        Try
            ' A failure to start the calculator is shown as a warning.
            Dim Calc As Process = Process.Start("calc.exe")
        Catch ex As Exception
            MsgBox(ex.Message, 0 + 48 + 0)
        End Try

    End Sub

    Private Sub btn_OpnTkt_Click(sender As Object, e As EventArgs) Handles btn_OpnTkt.Click
        FormRegistry.MainForm.OpenTicketToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub btn_TicketStatus_Click(sender As Object, e As EventArgs) Handles btn_TicketStatus.Click
        FormRegistry.MainForm.TicketStatusToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub btn_Excel_MouseEnter(sender As Object, e As EventArgs) Handles btn_Excel.MouseEnter
        ' Each hint passes only text and control, so every one uses the info icon and the default
        ' title.
        PerformAction("Open Excel File", btn_Excel)
    End Sub

    Private Sub btn_Word_MouseEnter(sender As Object, e As EventArgs) Handles btn_Word.MouseEnter
        PerformAction("Open Word File", btn_Word)
    End Sub

    Private Sub btn_Viewer_MouseEnter(sender As Object, e As EventArgs) Handles btn_Viewer.MouseEnter
        PerformAction("Open Viewers Window", btn_Viewer)
    End Sub

    Private Sub btn_Calc_MouseEnter(sender As Object, e As EventArgs) Handles btn_Calc.MouseEnter
        PerformAction("Open Calculator Window", btn_Calc)
    End Sub

    Private Sub btn_OpnTkt_MouseEnter(sender As Object, e As EventArgs) Handles btn_OpnTkt.MouseEnter
        PerformAction("Open a Ticket", btn_OpnTkt)
    End Sub

    Private Sub btn_TicketStatus_MouseEnter(sender As Object, e As EventArgs) Handles btn_TicketStatus.MouseEnter
        PerformAction("Check The Status Of Your Ticket", btn_TicketStatus)
    End Sub

    ''' <summary>
    ''' Rebuilds the mismatch list from TDS in three passes: node rows, element rows, then company
    ''' rows, with the period-total comparisons in between. TDS must already hold the generated
    ''' tables and DEXCH, so GetData has to run first. Any failure is shown as a warning and leaves whatever
    ''' rows were added so far.
    ''' </summary>
    Private Sub Get_Previous_Changes()
        Try
            ' A new table replaces the old one on every run, so results never pile up across
            ' checks. Any reference held to the previous table keeps its old rows.
            ReportStateOne.ReportPublicTable = New DataTable
            ' The five columns are, in order, description, category, key, number and status. Every
            ' Rows.Add below passes values by position, so adding or reordering a column shifts
            ' every call.
            Dim colDescription As DataColumn = ReportStateOne.ReportPublicTable.Columns.Add("", System.Type.GetType(""))
            Dim colCategory As DataColumn = ReportStateOne.ReportPublicTable.Columns.Add("", System.Type.GetType(""))
            Dim colKey As DataColumn = ReportStateOne.ReportPublicTable.Columns.Add("", System.Type.GetType(""))
            Dim colNumber As DataColumn = ReportStateOne.ReportPublicTable.Columns.Add("", System.Type.GetType(""))
            Dim colStatus As DataColumn = ReportStateOne.ReportPublicTable.Columns.Add("", System.Type.GetType(""))
            Dim emptyValue As String = ""
            ' First pass: each node row is tested against DEXCH, the SCHMT copy that GetData
            ' added.
            Dim nodeRows As DataRow() = TDS.Tables("").Select("" & emptyValue & "")
            For Each nodeRow As DataRow In nodeRows
                ' A row with a non-empty key is listed only when DEXCH holds exactly one match.
                ' The outer test needs at least one match and the inner test at most one, so zero
                ' matches or several matches add nothing.
                If CStr(SessionState.Clean(nodeRow(""))) <> "" Then
                    If TDS.Tables("DEXCH").Select("" & SessionState.ToStr(nodeRow("")) & "").Length > 0 Then
                        If TDS.Tables("DEXCH").Select("" & SessionState.ToStr(nodeRow("")) & "").Length <= 1 Then
                            ' Mid from position 1 copies the whole text. The next line keeps it up
                            ' to and including the first occurrence of the searched text: if that
                            ' text starts at position 4, four characters remain. If InStr finds
                            ' nothing it returns 0, and Mid then gives an empty heading.
                            Dim heading As String = Mid(CStr(nodeRow("")), 1)
                            heading = Mid(heading, 1, InStr(heading, ""))
                            ' Node rows are listed with number 0 and the node value as key.
                            ReportStateOne.ReportPublicTable.Rows.Add("" & heading & "", "", nodeRow(""), 0, "")
                        End If
                    End If
                ElseIf TDS.Tables("DEXCH").Select("" & SessionState.ToStr(nodeRow("")) & "").Length <> 0 Then
                    Dim section As String = Mid(CStr(nodeRow("")), 1)
                    section = Mid(section, 1, InStr(section, ""))
                    ' In this ElseIf chain only the first section test that holds runs, so a
                    ' section matching several tests is checked once, by the earliest branch. Each
                    ' branch lists the row only when a table is empty or a filter finds nothing.
                    If section = "" Then
                        If TDS.Tables("").Rows.Count = 0 Then
                            ReportStateOne.ReportPublicTable.Rows.Add("" & section & "", "", nodeRow(""), 0, "")
                        End If
                    ElseIf section = "" Then
                        If TDS.Tables("").Select("" & SessionState.ToStr("") & "").Length = 0 Then
                            ' This branch and the next three list the section with a blank key
                            ' instead of the node value.
                            ReportStateOne.ReportPublicTable.Rows.Add("" & section & "", "", "", 0, "")
                        End If
                    ElseIf section = "" Then
                        If TDS.Tables("").Select("" & SessionState.ToStr("") & "").Length = 0 Then
                            ReportStateOne.ReportPublicTable.Rows.Add("" & section & "", "", "", 0, "")
                        End If
                    ElseIf section = "" Then
                        If TDS.Tables("").Rows.Count = 0 Then
                            ReportStateOne.ReportPublicTable.Rows.Add("" & section & "", "", "", 0, "")
                        End If
                    ElseIf section = "" Then
                        If TDS.Tables("").Rows.Count = 0 Then
                            ReportStateOne.ReportPublicTable.Rows.Add("" & section & "", "", "", 0, "")
                        End If
                    ElseIf section = "" Then
                        ' These branches search DEXCH for a formatted value and list the node when
                        ' nothing matches.
                        If TDS.Tables("DEXCH").Select("" & SessionState.FormatValue("") & "").Length = 0 Then
                            ReportStateOne.ReportPublicTable.Rows.Add("" & section & "", "", nodeRow(""), 0, "")
                        End If
                    ElseIf section = "" Then
                        If TDS.Tables("DEXCH").Select("" & SessionState.FormatValue("") & "").Length = 0 Then
                            ReportStateOne.ReportPublicTable.Rows.Add("" & section & "", "", nodeRow(""), 0, "")
                        End If
                    ElseIf section = "" Then
                        If TDS.Tables("DEXCH").Select("" & SessionState.FormatValue("") & "").Length = 0 Then
                            ReportStateOne.ReportPublicTable.Rows.Add("" & section & "", "", nodeRow(""), 0, "")
                        End If
                    ElseIf section = "" Then
                        ' And does not short-circuit, so both DEXCH queries always run. The node
                        ' is listed only when both return no rows.
                        If TDS.Tables("DEXCH").Select("" & SessionState.FormatValue("") & "").Length = 0 And TDS.Tables("DEXCH").Select("" & SessionState.FormatValue("") & "").Length = 0 Then
                            ReportStateOne.ReportPublicTable.Rows.Add("" & section & "", "", nodeRow(""), 0, "")
                        End If
                    ElseIf section = "" Then
                        If TDS.Tables("DEXCH").Select("" & SessionState.FormatValue("") & "").Length = 0 And TDS.Tables("DEXCH").Select("" & SessionState.FormatValue("") & "").Length = 0 Then
                            ReportStateOne.ReportPublicTable.Rows.Add("" & section & "", "", nodeRow(""), 0, "")
                        End If
                    End If
                End If
            Next

            ' Second pass: four total comparisons, each in its own Try, so a failure in one does
            ' not stop the others. Errors here are dropped without a message.
            Try
                Try
                    Dim firstElement As String = ""
                    Dim secondElement As String = ""
                    ' Current totals use AppSettings.DefaultDateFormat and previous totals use
                    ' AppSettings.DefaultNumberFormat as the period text added to each filter.
                    Dim firstCurrent As String = GetPeriodTotal(firstElement, AppSettings.DefaultDateFormat)
                    Dim firstPrevious As String = GetPeriodTotal(firstElement, AppSettings.DefaultNumberFormat)
                    Dim secondCurrent As String = GetPeriodTotal(secondElement, AppSettings.DefaultDateFormat)
                    Dim secondPrevious As String = GetPeriodTotal(secondElement, AppSettings.DefaultNumberFormat)
                    ' Totals are compared as strings. Example: current "125" against "125" and
                    ' previous "90" against "80" add one row. A single row is added even when both
                    ' periods differ.
                    If firstCurrent <> secondCurrent Or firstPrevious <> secondPrevious Then
                        ReportStateOne.ReportPublicTable.Rows.Add("", "", "", 0, "")
                    End If
                Catch ex As Exception
                End Try
                Try
                    Dim firstElement As String = ""
                    Dim secondElement As String = ""
                    Dim firstCurrent As String = GetPeriodTotal(firstElement, AppSettings.DefaultDateFormat)
                    Dim firstPrevious As String = GetPeriodTotal(firstElement, AppSettings.DefaultNumberFormat)
                    Dim secondCurrent As String = GetPeriodTotal(secondElement, AppSettings.DefaultDateFormat)
                    Dim secondPrevious As String = GetPeriodTotal(secondElement, AppSettings.DefaultNumberFormat)
                    If firstCurrent <> secondCurrent Or firstPrevious <> secondPrevious Then
                        ReportStateOne.ReportPublicTable.Rows.Add("", "", "", 0, "")
                    End If
                Catch ex As Exception
                End Try
                Try
                    Dim firstElement As String = ""
                    Dim secondElement As String = ""
                    Dim firstCurrent As String = GetPeriodTotal(firstElement, AppSettings.DefaultDateFormat)
                    Dim firstPrevious As String = GetPeriodTotal(firstElement, AppSettings.DefaultNumberFormat)
                    Dim secondCurrent As String = GetPeriodTotal(secondElement, AppSettings.DefaultDateFormat)
                    Dim secondPrevious As String = GetPeriodTotal(secondElement, AppSettings.DefaultNumberFormat)
                    If firstCurrent <> secondCurrent Or firstPrevious <> secondPrevious Then
                        ReportStateOne.ReportPublicTable.Rows.Add("", "", "", 0, "")
                    End If
                Catch ex As Exception
                End Try
                Try
                    Dim firstElement As String = ""
                    Dim secondElement As String = ""
                    Dim firstCurrent As String = GetPeriodTotal(firstElement, AppSettings.DefaultDateFormat)
                    Dim firstPrevious As String = GetPeriodTotal(firstElement, AppSettings.DefaultNumberFormat)
                    Dim secondCurrent As String = GetPeriodTotal(secondElement, AppSettings.DefaultDateFormat)
                    Dim secondPrevious As String = GetPeriodTotal(secondElement, AppSettings.DefaultNumberFormat)
                    If firstCurrent <> secondCurrent Or firstPrevious <> secondPrevious Then
                        ReportStateOne.ReportPublicTable.Rows.Add("", "", "", 0, "")
                    End If
                Catch ex As Exception
                End Try
            Catch ex As Exception
            End Try

            ' Third pass: element rows, read in the sort order given as Select's second argument.
            Dim elementRows As DataRow() = TDS.Tables("").Select("", "")
            For Each xx As DataRow In elementRows
                ' FooterText decides which rows are skipped. When it is set, rows whose flag is 0
                ' are skipped; when it is blank, rows whose flag is 1 are skipped. Flag values
                ' other than 0 and 1 are never skipped.
                If Trim(AppSettings.FooterText) <> "" Then
                    If Val(SessionState.Clean(xx(""))) = 0 Then
                        Continue For
                    End If
                Else
                    If Val(SessionState.Clean(xx(""))) = 1 Then
                        Continue For
                    End If
                End If
                ' Each row has its own Try with an empty catch, so a failing row is dropped and
                ' the loop moves on. Rows already added for that row stay in the table.
                Try
                    ' A non-empty field sends the row through value lookups. Rows with an empty
                    ' field fall to the presence-only checks further down.
                    If CStr(SessionState.Clean(xx(""))) <> "" Then
                        If Trim(CStr(SessionState.Clean(xx("")))) = UCase("") Then
                            ' Flag 1 or an SME company means only the current period is checked.
                            ' Otherwise both the current and the previous period are checked.
                            If Val(SessionState.Clean(xx(""))) = 1 Or IsSme Then
                                ' The row is listed when its first current match has a blank value
                                ' after Trim and DEXCH has no entry for it either.
                                Dim yr As DataRow() = TDS.Tables("").Select("" & SessionState.ToStr(SessionState.Clean(xx(""))) & "" & AppSettings.DefaultDateFormat)
                                If yr.Length <> 0 Then
                                    If Trim(CStr(SessionState.Clean(yr(0)("")))) = "" Then
                                        yr = TDS.Tables("DEXCH").Select("" & CStr(SessionState.ToStr(SessionState.Clean(xx("")))) & "" & AppSettings.DefaultDateFormat)
                                        If yr.Length = 0 Then
                                            ' CInt on the number field throws for non-numeric
                                            ' text. The inner catch then skips the rest of this
                                            ' row.
                                            ReportStateOne.ReportPublicTable.Rows.Add("" & xx("") & "" & xx("") & "", CStr(xx("")), xx(""), CInt(xx("")), "")
                                        End If
                                    End If
                                End If
                            Else
                                Dim yy As DataRow() = TDS.Tables("").Select("" & CStr(SessionState.ToStr(SessionState.Clean(xx("")))) & "" & AppSettings.DefaultDateFormat)
                                If yy.Length <> 0 Then
                                    If Trim(CStr(SessionState.Clean(yy(0)("")))) = "" Then
                                        yy = TDS.Tables("DEXCH").Select("" & CStr(SessionState.ToStr(SessionState.Clean(xx("")))) & "" & AppSettings.DefaultDateFormat)
                                        If yy.Length = 0 Then
                                            ReportStateOne.ReportPublicTable.Rows.Add("" & xx("") & "" & xx("") & "", CStr(xx("")), xx(""), CInt(xx("")), "")
                                        End If
                                    End If
                                End If
                                ' The previous period is checked on its own, so one element can
                                ' add two rows, one for each period.
                                Dim previousRows As DataRow() = TDS.Tables("").Select("" & SessionState.ToStr(SessionState.Clean(xx(""))) & "" & AppSettings.DefaultNumberFormat)
                                If previousRows.Length <> 0 Then
                                    If Trim(CStr(SessionState.Clean(previousRows(0)("")))) = "" Then
                                        previousRows = TDS.Tables("DEXCH").Select("" & CStr(SessionState.ToStr(SessionState.Clean(xx("")))) & "" & AppSettings.DefaultNumberFormat)
                                        If previousRows.Length = 0 Then
                                            ReportStateOne.ReportPublicTable.Rows.Add("" & xx("") & "" & xx("") & "", CStr(xx("")), xx(""), CInt(xx("")), "")
                                        End If
                                    End If
                                End If
                            End If
                        ElseIf Trim(CStr(SessionState.Clean(xx("")))) = UCase("") Then
                            ' In this branch the fallback lookup searches another table of the set
                            ' rather than DEXCH, and rows are listed with number 0.
                            If Val(SessionState.Clean(xx(""))) = 1 Or IsSme Then
                                Dim currentRows As DataRow() = TDS.Tables("").Select("" & SessionState.ToStr(SessionState.Clean(xx(""))) & "" & AppSettings.DefaultDateFormat)
                                If currentRows.Length <> 0 Then
                                    If Trim(CStr(SessionState.Clean(currentRows(0)("")))) = "" Then
                                        currentRows = TDS.Tables("").Select("" & CStr(SessionState.FormatValue(SessionState.Clean(xx("")))) & "" & AppSettings.DefaultDateFormat)
                                        If currentRows.Length = 0 Then
                                            ReportStateOne.ReportPublicTable.Rows.Add("" & xx("") & "" & xx("") & "", CStr(xx("")), xx(""), 0, "")
                                        End If
                                    End If
                                End If
                            Else
                                Dim currentRows As DataRow() = TDS.Tables("").Select("" & SessionState.ToStr(SessionState.Clean(xx(""))) & "" & AppSettings.DefaultDateFormat)
                                If currentRows.Length <> 0 Then
                                    If Trim(CStr(SessionState.Clean(currentRows(0)("")))) = "" Then
                                        currentRows = TDS.Tables("").Select("" & CStr(SessionState.ToStr(SessionState.Clean(xx("")))) & "" & AppSettings.DefaultDateFormat)
                                        If currentRows.Length = 0 Then
                                            ReportStateOne.ReportPublicTable.Rows.Add("" & xx("") & "" & xx("") & "", CStr(xx("")), xx(""), 0, "")
                                        End If
                                    End If
                                End If
                                Dim previousRows As DataRow() = TDS.Tables("").Select("" & SessionState.ToStr(SessionState.Clean(xx(""))) & "" & AppSettings.DefaultNumberFormat)
                                If previousRows.Length <> 0 Then
                                    If Trim(CStr(SessionState.Clean(previousRows(0)("")))) = "" Then
                                        previousRows = TDS.Tables("").Select("" & CStr(SessionState.ToStr(SessionState.Clean(xx("")))) & "" & AppSettings.DefaultNumberFormat)
                                        If previousRows.Length = 0 Then
                                            ReportStateOne.ReportPublicTable.Rows.Add("" & xx("") & "" & xx("") & "", CStr(xx("")), xx(""), 0, "")
                                        End If
                                    End If
                                End If
                            End If
                        ElseIf Trim(CStr(SessionState.Clean(xx("")))) = UCase("") Then
                            If Val(SessionState.Clean(xx(""))) = 1 Or IsSme Then
                                Dim currentRows As DataRow() = TDS.Tables("").Select("" & SessionState.ToStr(SessionState.Clean(xx(""))) & "" & AppSettings.DefaultDateFormat)
                                If currentRows.Length <> 0 Then
                                    If Trim(CStr(SessionState.Clean(currentRows(0)("")))) = "" Then
                                        currentRows = TDS.Tables("").Select("" & CStr(SessionState.ToStr(SessionState.Clean(xx("")))) & "" & AppSettings.DefaultDateFormat)
                                        If currentRows.Length = 0 Then
                                            ReportStateOne.ReportPublicTable.Rows.Add("" & xx("") & "" & xx("") & "", CStr(xx("")), xx(""), CInt(xx("")), "")
                                        End If
                                    End If
                                End If
                            Else
                                Dim currentRows As DataRow() = TDS.Tables("").Select("" & SessionState.ToStr(SessionState.Clean(xx(""))) & "" & AppSettings.DefaultDateFormat)
                                If currentRows.Length <> 0 Then
                                    If Trim(CStr(SessionState.Clean(currentRows(0)("")))) = "" Then
                                        currentRows = TDS.Tables("").Select("" & CStr(SessionState.ToStr(SessionState.Clean(xx("")))) & "" & AppSettings.DefaultDateFormat)
                                        If currentRows.Length = 0 Then
                                            ReportStateOne.ReportPublicTable.Rows.Add("" & xx("") & "" & xx("") & "", CStr(xx("")), xx(""), CInt(xx("")), "")
                                        End If
                                    End If
                                End If
                                Dim previousRows As DataRow() = TDS.Tables("").Select("" & SessionState.ToStr(SessionState.Clean(xx(""))) & "" & AppSettings.DefaultNumberFormat)
                                If previousRows.Length <> 0 Then
                                    If Trim(CStr(SessionState.Clean(previousRows(0)("")))) = "" Then
                                        previousRows = TDS.Tables("").Select("" & CStr(SessionState.ToStr(SessionState.Clean(xx("")))) & "" & AppSettings.DefaultNumberFormat)
                                        If previousRows.Length = 0 Then
                                            ReportStateOne.ReportPublicTable.Rows.Add("" & xx("") & "" & xx("") & "", CStr(xx("")), xx(""), CInt(xx("")), "")
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    ElseIf Trim(CStr(SessionState.Clean(xx("")))) = UCase("") Then
                        ' Rows with an empty field are tested by presence only. When DEXCH has no
                        ' entry for the period, the row is listed without any value being read.
                        If Val(SessionState.Clean(xx(""))) = 1 Or IsSme Then
                            If TDS.Tables("DEXCH").Select("" & CStr(SessionState.ToStr(SessionState.Clean(xx("")))) & "" & AppSettings.DefaultDateFormat).Length = 0 Then
                                ReportStateOne.ReportPublicTable.Rows.Add("" & xx("") & "", CStr(xx("")), xx(""), CInt(xx("")), "")
                            End If
                        Else
                            If TDS.Tables("DEXCH").Select("" & CStr(SessionState.ToStr(SessionState.Clean(xx("")))) & "" & AppSettings.DefaultDateFormat).Length = 0 Then
                                ReportStateOne.ReportPublicTable.Rows.Add("" & xx("") & "", CStr(xx("")), xx(""), CInt(xx("")), "")
                            End If
                            ' Outside the flag-1 and SME case, a row can be listed twice here,
                            ' once for each missing period.
                            If TDS.Tables("DEXCH").Select("" & CStr(SessionState.ToStr(SessionState.Clean(xx("")))) & "" & AppSettings.DefaultNumberFormat).Length = 0 Then
                                ReportStateOne.ReportPublicTable.Rows.Add("" & xx("") & "", CStr(xx("")), xx(""), CInt(xx("")), "")
                            End If
                        End If
                    ElseIf Trim(CStr(SessionState.Clean(xx("")))) = UCase("") Then
                        If Val(SessionState.Clean(xx(""))) = 1 Or IsSme Then
                            If TDS.Tables("").Select("" & CStr(SessionState.ToStr(SessionState.Clean(xx("")))) & "" & AppSettings.DefaultDateFormat).Length = 0 Then
                                ReportStateOne.ReportPublicTable.Rows.Add("" & xx("") & "", CStr(xx("")), xx(""), CInt(xx("")), "")
                            End If
                        Else
                            If TDS.Tables("").Select("" & CStr(SessionState.ToStr(SessionState.Clean(xx("")))) & "" & AppSettings.DefaultDateFormat).Length = 0 Then
                                ReportStateOne.ReportPublicTable.Rows.Add("" & xx("") & "", CStr(xx("")), xx(""), CInt(xx("")), "")
                            End If
                            If TDS.Tables("").Select("" & CStr(SessionState.ToStr(SessionState.Clean(xx("")))) & "" & AppSettings.DefaultNumberFormat).Length = 0 Then
                                ReportStateOne.ReportPublicTable.Rows.Add("" & xx("") & "", CStr(xx("")), xx(""), CInt(xx("")), "")
                            End If
                        End If
                    ElseIf Trim(CStr(SessionState.Clean(xx("")))) = UCase("") Then
                        If Val(SessionState.Clean(xx(""))) = 1 Or IsSme Then
                            If TDS.Tables("").Select("" & CStr(SessionState.ToStr(SessionState.Clean(xx("")))) & "" & AppSettings.DefaultDateFormat).Length = 0 Then
                                ReportStateOne.ReportPublicTable.Rows.Add("" & xx("") & "", CStr(xx("")), xx(""), CInt(xx("")), "")
                            End If
                        Else
                            If TDS.Tables("").Select("" & CStr(SessionState.ToStr(SessionState.Clean(xx("")))) & "" & AppSettings.DefaultDateFormat).Length = 0 Then
                                ReportStateOne.ReportPublicTable.Rows.Add("" & xx("") & "", CStr(xx("")), xx(""), CInt(xx("")), "")
                            End If
                            If TDS.Tables("").Select("" & CStr(SessionState.ToStr(SessionState.Clean(xx("")))) & "" & AppSettings.DefaultNumberFormat).Length = 0 Then
                                ReportStateOne.ReportPublicTable.Rows.Add("" & xx("") & "", CStr(xx("")), xx(""), CInt(xx("")), "")
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next

            ' Fourth pass: company rows, listed when neither DEXCH nor the other table holds an
            ' entry for the period.
            Dim companyRows As DataRow() = TDS.Tables("").Select("")
            For Each cxy As DataRow In companyRows
                ' Rows with flag 0 are skipped only when FooterText is set. Unlike the element
                ' pass, a blank FooterText skips nothing here.
                If Trim(AppSettings.FooterText) <> "" Then
                    If Val(SessionState.Clean(cxy(""))) = 0 Then
                        Continue For
                    End If
                End If
                If Val(SessionState.Clean(cxy(""))) = 1 Or IsSme Then
                    If TDS.Tables("DEXCH").Select("" & SessionState.ToStr(SessionState.Clean(cxy(""))) & "" & AppSettings.DefaultDateFormat).Length = 0 Then
                        If TDS.Tables("").Select("" & SessionState.ToStr(SessionState.Clean(cxy(""))) & "" & AppSettings.DefaultDateFormat).Length = 0 Then
                            ' Company rows are listed with a blank category and number 0.
                            ReportStateOne.ReportPublicTable.Rows.Add(cxy("") & "", "", cxy(""), 0, "")
                        End If
                    End If
                Else
                    If TDS.Tables("DEXCH").Select("" & SessionState.ToStr(SessionState.Clean(cxy(""))) & "" & AppSettings.DefaultDateFormat).Length = 0 Then
                        If TDS.Tables("").Select("" & SessionState.ToStr(SessionState.Clean(cxy(""))) & "" & AppSettings.DefaultDateFormat).Length = 0 Then
                            ReportStateOne.ReportPublicTable.Rows.Add(cxy("") & "", "", cxy(""), 0, "")
                        End If
                    End If
                    ' The previous period is checked only when the field contains the upper-cased
                    ' text. String.Contains is case-sensitive, so a field holding the lower-case
                    ' form never matches.
                    If Trim(CStr(SessionState.Clean(cxy("")))).Contains(UCase("")) Then
                        If TDS.Tables("DEXCH").Select("" & SessionState.ToStr(SessionState.Clean(cxy(""))) & "" & AppSettings.DefaultNumberFormat).Length = 0 Then
                            If TDS.Tables("").Select("" & SessionState.ToStr(SessionState.Clean(cxy(""))) & "" & AppSettings.DefaultNumberFormat).Length = 0 Then
                                ReportStateOne.ReportPublicTable.Rows.Add(cxy("") & "", "", cxy(""), 0, "")
                            End If
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' An error outside the inner Try blocks ends the check here. Rows already listed stay,
            ' and the caller still shows them if there are any.
            MsgBox(ex.Message, 0 + 48 + 0)
        End Try

    End Sub

    ''' <summary>
    ''' Sums one element for one period. The base is the value from the first matching row of the
    ''' first table only; any further matches there are ignored. Each matching DEXCH row is then
    ''' added through Val, which reads leading digits, so text that is not a number counts as 0.
    ''' Example: a base of 100 with DEXCH rows of 20 and 5 gives "125". With no match in either
    ''' table, total is never assigned and Nothing is returned, which VB string comparison treats as
    ''' an empty string.
    ''' </summary>
    Private Function GetPeriodTotal(ByVal elementName As String, ByVal period As String) As String
        Dim total As String
        ' The period text is added to the filter, so the same element returns different rows for
        ' the current and previous settings.
        Dim rows As DataRow() = TDS.Tables("").Select("" & SessionState.ToStr(elementName) & "" & period)
        If rows.Length > 0 Then
            total = CStr(Val(SessionState.Clean(rows(0)(""))))
        End If
        rows = TDS.Tables("DEXCH").Select("" & SessionState.ToStr(elementName) & "" & period)
        If rows.Length > 0 Then
            For Each row As DataRow In rows
                ' The running sum is kept as a string and read again with Val for each DEXCH row.
                total = CStr(Val(SessionState.Clean(total)) + Val(SessionState.Clean(row(""))))
            Next
        End If
        Return total
    End Function

    Private Sub VSplitButton1_Click(sender As Object, e As EventArgs) Handles VSplitButton1.Click
        ' Shows the strip that FillExplicitTbleMenu attached, anchored under the button's
        ' bottom-left corner.
        VSplitButton1.ContextMenuStrip.Show(VSplitButton1, New Point(0, VSplitButton1.Size.Height))
    End Sub

    Private Sub btn_WhatsNew_Click(sender As Object, e As EventArgs) Handles btn_WhatsNew.Click
        Try
            ' The page is always loaded, but the panel is shown only when AllowSorting is set.
            ' Errors are swallowed without a message.
            FormRegistry.MainForm.UpdateFlash1.LoadWebPage()
            If AppSettings.AllowSorting Then
                FormRegistry.MainForm.UpdateFlash1.Show()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btn_WhatsNew_MouseEnter(sender As Object, e As EventArgs) Handles btn_WhatsNew.MouseEnter

    End Sub

End Class
