' Menu, toolbar, timer and background-worker handlers for the main MDI window. Many menu handlers
' follow one pattern on a slot in App.FormRegistry. They create and show the form when the slot is
' empty, recreate it when FormOpenChecker reports it closed, and otherwise focus the existing
' instance. Two timers each start a BackgroundWorker whose DoWork runs off the UI thread. One
' worker queries a web service and relaunches an external program; the other downloads support
' files and, when newer, updates. ProcessReoTables drives a ReoGridForm without showing it,
' syncing and saving each qualifying table that the remote server lists.
Imports System.Data.OleDb
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Threading

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chooses among three forms from two tests: whether SearchText matches a stored string, and
    ''' then, on a match, the date-format threshold.
    ''' </summary>
    Public Sub IntangibleAssetsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IntangibleAssetsToolStripMenuItem.Click

        ' The third argument is a flag read from the manifest. A result of zero means SearchText
        ' equals the stored string, which leads to the Frm_InTangibleAsstets or
        ' FixedAssetsExcel3Form path; any other result falls to the FixedAssetsExcel2Form path.
        If App.StringComparer.CompareString(App.AppSettings.SearchText, App.ManifestDataHolder.GetString2(12221), App.ManifestKeyHolder.GetInt(189008) <> 0) = 0 Then
            ' ProviderName and HasUnsavedChanges are written before any form is created or
            ' focused, so they change even when the click only brings an existing window forward.
            App.AppSettings.ProviderName = App.ManifestDataHolder.GetString2(42105)
            App.AppSettings.HasUnsavedChanges = App.ManifestKeyHolder.GetInt(189012) <> 0

            ' DefaultDateFormat is passed through NumberConverter.Format and compared with a
            ' manifest constant. At or above it, the intangible-assets form opens; below it, the
            ' shared FixedAssetsExcel3Form slot is used.
            If App.NumberConverter.Format(App.AppSettings.DefaultDateFormat) >= App.ManifestKeyHolder.GetConstant(189016) Then
                ' This form is not kept in FormRegistry, so each click on this path opens another
                ' instance.
                Dim _2013form As New Frm_InTangibleAsstets
                App.MdiParentSetter.AttachToParent(_2013form, App.FormRegistry.MainForm)
                ' sendOption runs after the MDI parent is attached and before Show, so the form is
                ' configured before it first appears.
                _2013form.sendOption()
                App.FormShower.Show(_2013form)

                Try
                    ' The splitter is placed a manifest amount above the container's full height;
                    ' with a height of 600 and an amount of 150 the distance becomes 450. Any
                    ' failure, such as a distance the container rejects, is ignored and the form
                    ' stays open with its default layout.
                    App.SplitterDistanceSetter.SetDistance(_2013form.SplitContainer1, App.ControlHeight.GetHeight(_2013form.SplitContainer1) - App.ManifestKeyHolder.GetInt(189024))
                Catch ex As Exception
                End Try
            Else
                ' Registry pattern: create when the slot is empty, recreate when the stored form
                ' reports closed, otherwise only focus it so the open window keeps its current
                ' state.
                If App.FormRegistry.FixedAssetsExcel3Form Is Nothing Then

                    App.FormRegistry.FixedAssetsExcel3Form = New FrmfixedassetsExcel3
                    App.MdiParentSetter.AttachToParent(App.FormRegistry.FixedAssetsExcel3Form, App.FormRegistry.MainForm)
                    App.FormShower.Show(App.FormRegistry.FixedAssetsExcel3Form)
                Else
                    ' A slot that still holds a form reporting closed is refilled with a new
                    ' instance instead of being focused.
                    If App.FormOpenChecker.IsClosed(App.FormRegistry.FixedAssetsExcel3Form) Then
                        App.FormRegistry.FixedAssetsExcel3Form = New FrmfixedassetsExcel3
                        App.MdiParentSetter.AttachToParent(App.FormRegistry.FixedAssetsExcel3Form, App.FormRegistry.MainForm)
                        App.FormShower.Show(App.FormRegistry.FixedAssetsExcel3Form)
                    Else
                        Dim F As Boolean = App.ControlFocuser.Focus(App.FormRegistry.FixedAssetsExcel3Form)
                    End If
                End If
            End If
        Else
            App.AppSettings.ProviderName = App.ManifestDataHolder.GetString2(42105)
            App.AppSettings.HasUnsavedChanges = App.ManifestKeyHolder.GetInt(189028) <> 0

            ' Reached when SearchText differs from the stored string. This path always uses the
            ' FixedAssetsExcel2Form slot and never consults the date-format threshold.
            If App.FormRegistry.FixedAssetsExcel2Form Is Nothing Then

                App.FormRegistry.FixedAssetsExcel2Form = New frm_FixedAssetsExcel2
                App.MdiParentSetter.AttachToParent(App.FormRegistry.FixedAssetsExcel2Form, App.FormRegistry.MainForm)
                App.FormShower.Show(App.FormRegistry.FixedAssetsExcel2Form)
            Else
                If App.FormOpenChecker.IsClosed(App.FormRegistry.FixedAssetsExcel2Form) Then
                    App.FormRegistry.FixedAssetsExcel2Form = New frm_FixedAssetsExcel2
                    App.MdiParentSetter.AttachToParent(App.FormRegistry.FixedAssetsExcel2Form, App.FormRegistry.MainForm)
                    App.FormShower.Show(App.FormRegistry.FixedAssetsExcel2Form)
                Else
                    Dim F As Boolean = App.ControlFocuser.Focus(App.FormRegistry.FixedAssetsExcel2Form)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shares the ShareCapitalDetailsForm slot with DetailsOfShareCapitalToolStripMenuItem_Click_1,
    ''' so either menu item reaches the same window.
    ''' </summary>
    Private Sub OpenShareCapitalDetails(sender As Object, e As EventArgs) Handles DetailsOfEveryClassOfShareCapitalToolStripMenuItem.Click
        If App.FormRegistry.ShareCapitalDetailsForm Is Nothing Then

            App.FormRegistry.ShareCapitalDetailsForm = New Frm_Detailsofsharecapital
            App.MdiParentSetter.AttachToParent(App.FormRegistry.ShareCapitalDetailsForm, Me)
            ' Window state is applied before Show, so the form opens in that state rather than
            ' changing after it appears.
            App.WindowStateSetter.SetState(App.FormRegistry.ShareCapitalDetailsForm, App.ManifestKeyHolder.GetInt(189032))
            App.FormShower.Show(App.FormRegistry.ShareCapitalDetailsForm)
        Else
            If App.FormOpenChecker.IsClosed(App.FormRegistry.ShareCapitalDetailsForm) Then
                App.FormRegistry.ShareCapitalDetailsForm = New Frm_Detailsofsharecapital
                App.MdiParentSetter.AttachToParent(App.FormRegistry.ShareCapitalDetailsForm, Me)
                App.WindowStateSetter.SetState(App.FormRegistry.ShareCapitalDetailsForm, App.ManifestKeyHolder.GetInt(189036))
                App.FormShower.Show(App.FormRegistry.ShareCapitalDetailsForm)
            Else
                ' An open form is focused only when FormShownChecker reports it shown. Otherwise the
                ' click does nothing.
                If App.FormShownChecker.IsShown(App.FormRegistry.ShareCapitalDetailsForm) Then
                    Dim F As Boolean = App.ControlFocuser.Focus(App.FormRegistry.ShareCapitalDetailsForm)
                End If
            End If
        End If
    End Sub

    Private Sub OnPlaceholderClick(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' The Word document form is run through DialogRunner rather than FormShower and gets no MDI
    ''' parent; sendoption receives two manifest values before it runs.
    ''' </summary>
    Private Sub OpenWordDocument(sender As Object, e As EventArgs) Handles DocumentMasterToolStripMenuItem1.Click
        If App.FormRegistry.WorddocForm Is Nothing Then
            App.FormRegistry.WorddocForm = New Frm_worddoc
            App.FormRegistry.WorddocForm.sendoption(App.ManifestKeyHolder.GetInt(189040), App.ManifestKeyHolder.GetInt(189044))

            Dim R1 As DialogResult = App.DialogRunner.Run(App.FormRegistry.WorddocForm)
        Else
            ' A stored dialog that reports closed is replaced by a fresh instance, so a dismissed
            ' dialog is rebuilt with its options rather than reused.
            If App.FormOpenChecker.IsClosed(App.FormRegistry.WorddocForm) Then
                App.FormRegistry.WorddocForm = New Frm_worddoc
                App.FormRegistry.WorddocForm.sendoption(App.ManifestKeyHolder.GetInt(189048), App.ManifestKeyHolder.GetInt(189052))

                Dim R1 As DialogResult = App.DialogRunner.Run(App.FormRegistry.WorddocForm)
            Else
                Dim F As Boolean = App.ControlFocuser.Focus(App.FormRegistry.WorddocForm)
            End If
        End If
    End Sub

    Private Sub OpenDirectorList(sender As Object, e As EventArgs) Handles ImportDirectorToolStripMenuItem.Click

        ' There is no reuse check: each click replaces whatever DirectorListForm held with a new
        ' instance before running it.
        App.FormRegistry.DirectorListForm = New FrmDirectorList
        Dim R As DialogResult = App.DialogRunner.Run(App.FormRegistry.DirectorListForm)
    End Sub

    Public Sub ReconcilationToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ReconcilationToolStripMenuItem1.Click
        ' Uses the same DefaultDateFormat threshold test as the other handlers, with its own
        ' manifest constant. It picks between two reconciliation forms that each keep their own
        ' registry slot.
        If App.NumberConverter.Format(App.AppSettings.DefaultDateFormat) >= App.ManifestKeyHolder.GetConstant(189056) Then
            If App.FormRegistry.Reconciliation2015Form Is Nothing Then
                App.FormRegistry.Reconciliation2015Form = New frm_Reconcillation_2015
                App.MdiParentSetter.AttachToParent(App.FormRegistry.Reconciliation2015Form, Me)
                App.WindowStateSetter.SetState(App.FormRegistry.Reconciliation2015Form, App.ManifestKeyHolder.GetInt(189064))
                App.FormShower.Show(App.FormRegistry.Reconciliation2015Form)
            Else
                If App.FormOpenChecker.IsClosed(App.FormRegistry.Reconciliation2015Form) Then
                    App.FormRegistry.Reconciliation2015Form = New frm_Reconcillation_2015
                    App.MdiParentSetter.AttachToParent(App.FormRegistry.Reconciliation2015Form, Me)
                    App.WindowStateSetter.SetState(App.FormRegistry.Reconciliation2015Form, App.ManifestKeyHolder.GetInt(189068))
                    App.FormShower.Show(App.FormRegistry.Reconciliation2015Form)
                Else
                    ' Focus happens only when the open form also reports shown; a form that is
                    ' open but not shown is left untouched.
                    If App.FormShownChecker.IsShown(App.FormRegistry.Reconciliation2015Form) Then
                        Dim F As Boolean = App.ControlFocuser.Focus(App.FormRegistry.Reconciliation2015Form)
                    End If
                End If
            End If
        Else
            If App.FormRegistry.ReconciliationForm Is Nothing Then
                App.FormRegistry.ReconciliationForm = New frm_Reconcillation
                App.MdiParentSetter.AttachToParent(App.FormRegistry.ReconciliationForm, Me)
                App.WindowStateSetter.SetState(App.FormRegistry.ReconciliationForm, App.ManifestKeyHolder.GetInt(189072))
                App.FormShower.Show(App.FormRegistry.ReconciliationForm)
            Else
                If App.FormOpenChecker.IsClosed(App.FormRegistry.ReconciliationForm) Then
                    App.FormRegistry.ReconciliationForm = New frm_Reconcillation
                    App.MdiParentSetter.AttachToParent(App.FormRegistry.ReconciliationForm, Me)
                    App.WindowStateSetter.SetState(App.FormRegistry.ReconciliationForm, App.ManifestKeyHolder.GetInt(189076))
                    App.FormShower.Show(App.FormRegistry.ReconciliationForm)
                Else
                    If App.FormShownChecker.IsShown(App.FormRegistry.ReconciliationForm) Then
                        Dim F As Boolean = App.ControlFocuser.Focus(App.FormRegistry.ReconciliationForm)

                    End If
                End If
            End If
        End If
    End Sub

    Public Sub ShareHolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShareHolderToolStripMenuItem.Click


        ' Unlike its neighbours, this handler sets no window state before showing the form.
        If App.FormRegistry.ShareHoldingForm Is Nothing Then

            App.FormRegistry.ShareHoldingForm = New Frm_ShareHolding
            App.MdiParentSetter.AttachToParent(App.FormRegistry.ShareHoldingForm, Me)
            App.FormShower.Show(App.FormRegistry.ShareHoldingForm)

        Else
            If App.FormOpenChecker.IsClosed(App.FormRegistry.ShareHoldingForm) Then

                App.FormRegistry.ShareHoldingForm = New Frm_ShareHolding
                App.MdiParentSetter.AttachToParent(App.FormRegistry.ShareHoldingForm, Me)
                App.FormShower.Show(App.FormRegistry.ShareHoldingForm)

            Else
                If App.FormShownChecker.IsShown(App.FormRegistry.ShareHoldingForm) Then

                    Dim F As Boolean = App.ControlFocuser.Focus(App.FormRegistry.ShareHoldingForm)

                End If
            End If
        End If

    End Sub

    Public Sub ApplicationMoneyToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ApplicationMoneyToolStripMenuItem1.Click

        ' Window state comes from one manifest key on first creation and from another on
        ' recreation after close.
        If App.FormRegistry.AppMoneyForm Is Nothing Then
            App.FormRegistry.AppMoneyForm = New frm_AppMoney
            App.MdiParentSetter.AttachToParent(App.FormRegistry.AppMoneyForm, Me)
            App.WindowStateSetter.SetState(App.FormRegistry.AppMoneyForm, App.ManifestKeyHolder.GetInt(189080))
            App.FormShower.Show(App.FormRegistry.AppMoneyForm)
        Else
            If App.FormOpenChecker.IsClosed(App.FormRegistry.AppMoneyForm) Then
                App.FormRegistry.AppMoneyForm = New frm_AppMoney
                App.MdiParentSetter.AttachToParent(App.FormRegistry.AppMoneyForm, Me)
                App.WindowStateSetter.SetState(App.FormRegistry.AppMoneyForm, App.ManifestKeyHolder.GetInt(189084))
                App.FormShower.Show(App.FormRegistry.AppMoneyForm)
            Else
                If App.FormShownChecker.IsShown(App.FormRegistry.AppMoneyForm) Then
                    Dim F As Boolean = App.ControlFocuser.Focus(App.FormRegistry.AppMoneyForm)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirrors OpenShareCapitalDetails on the same registry slot, with its own manifest keys for
    ''' window state.
    ''' </summary>
    Public Sub DetailsOfShareCapitalToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles DetailsOfShareCapitalToolStripMenuItem.Click
        If App.FormRegistry.ShareCapitalDetailsForm Is Nothing Then
            App.FormRegistry.ShareCapitalDetailsForm = New Frm_Detailsofsharecapital
            App.MdiParentSetter.AttachToParent(App.FormRegistry.ShareCapitalDetailsForm, Me)
            App.WindowStateSetter.SetState(App.FormRegistry.ShareCapitalDetailsForm, App.ManifestKeyHolder.GetInt(189088))
            App.FormShower.Show(App.FormRegistry.ShareCapitalDetailsForm)

        Else
            If App.FormOpenChecker.IsClosed(App.FormRegistry.ShareCapitalDetailsForm) Then
                App.FormRegistry.ShareCapitalDetailsForm = New Frm_Detailsofsharecapital
                App.MdiParentSetter.AttachToParent(App.FormRegistry.ShareCapitalDetailsForm, Me)
                App.WindowStateSetter.SetState(App.FormRegistry.ShareCapitalDetailsForm, App.ManifestKeyHolder.GetInt(189092))
                App.FormShower.Show(App.FormRegistry.ShareCapitalDetailsForm)
            Else
                If App.FormShownChecker.IsShown(App.FormRegistry.ShareCapitalDetailsForm) Then
                    Dim F As Boolean = App.ControlFocuser.Focus(App.FormRegistry.ShareCapitalDetailsForm)
                End If
            End If
        End If
    End Sub

    Public Sub DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DisclosureOfShareholdingMoreThanFivePerCentInCompanyToolStripMenuItem.Click

        ' A new form is built on every click and never stored, so repeated clicks open separate
        ' windows.
        Dim f As New Frm_spreadbalancesheet
        App.WindowStateSetter.SetState(f, App.ManifestKeyHolder.GetInt(189096))

        ' At or above the threshold, the table id and third argument come from one pair of
        ' manifest keys; below it they come from another pair. The table name and the empty fourth
        ' argument are the same either way.
        If App.NumberConverter.Format(App.AppSettings.DefaultDateFormat) >= App.ManifestKeyHolder.GetConstant(189100) Then
            f.AddTables(App.ManifestKeyHolder.GetInt(189108), App.ManifestDataHolder.GetString2(29899), App.ManifestKeyHolder.GetInt(189112), "")
        Else
            f.AddTables(App.ManifestKeyHolder.GetInt(189116), App.ManifestDataHolder.GetString2(29899), App.ManifestKeyHolder.GetInt(189120), "")
        End If

        ' The MDI parent is attached only after AddTables, so the tables are added before the form
        ' joins the main window.
        App.MdiParentSetter.AttachToParent(f, Me)
        App.FormShower.Show(f)
    End Sub

    ''' <summary>
    ''' Writes its own ProviderName before touching the FixedAssetsExcel3Form slot. If that form is
    ''' already open, it is only focused and is not rebuilt for the new value.
    ''' </summary>
    Private Sub OpenFixedAssetsExcelThree(sender As Object, e As EventArgs) Handles TANEWToolStripMenuItem.Click
        App.AppSettings.ProviderName = App.ManifestDataHolder.GetString2(42057)
        App.AppSettings.HasUnsavedChanges = App.ManifestKeyHolder.GetInt(189124) <> 0
        If App.FormRegistry.FixedAssetsExcel3Form Is Nothing Then

            App.FormRegistry.FixedAssetsExcel3Form = New FrmfixedassetsExcel3
            App.MdiParentSetter.AttachToParent(App.FormRegistry.FixedAssetsExcel3Form, App.FormRegistry.MainForm)
            App.FormShower.Show(App.FormRegistry.FixedAssetsExcel3Form)
        Else
            If App.FormOpenChecker.IsClosed(App.FormRegistry.FixedAssetsExcel3Form) Then
                App.FormRegistry.FixedAssetsExcel3Form = New FrmfixedassetsExcel3
                App.MdiParentSetter.AttachToParent(App.FormRegistry.FixedAssetsExcel3Form, App.FormRegistry.MainForm)
                App.FormShower.Show(App.FormRegistry.FixedAssetsExcel3Form)
            Else
                Dim F As Boolean = App.ControlFocuser.Focus(App.FormRegistry.FixedAssetsExcel3Form)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same FixedAssetsExcel3Form slot as OpenFixedAssetsExcelThree but a different
    ''' ProviderName string, so the value left in AppSettings is the one set by whichever of these
    ''' items was clicked last.
    ''' </summary>
    Private Sub OpenFixedAssetsExcelFour(sender As Object, e As EventArgs) Handles IntangibleAssetsExtendedToolStripMenuItem.Click
        App.AppSettings.ProviderName = App.ManifestDataHolder.GetString2(42105)
        App.AppSettings.HasUnsavedChanges = App.ManifestKeyHolder.GetInt(189128) <> 0
        If App.FormRegistry.FixedAssetsExcel3Form Is Nothing Then

            App.FormRegistry.FixedAssetsExcel3Form = New FrmfixedassetsExcel3
            App.MdiParentSetter.AttachToParent(App.FormRegistry.FixedAssetsExcel3Form, App.FormRegistry.MainForm)
            App.FormShower.Show(App.FormRegistry.FixedAssetsExcel3Form)
        Else
            If App.FormOpenChecker.IsClosed(App.FormRegistry.FixedAssetsExcel3Form) Then
                App.FormRegistry.FixedAssetsExcel3Form = New FrmfixedassetsExcel3
                App.MdiParentSetter.AttachToParent(App.FormRegistry.FixedAssetsExcel3Form, App.FormRegistry.MainForm)
                App.FormShower.Show(App.FormRegistry.FixedAssetsExcel3Form)
            Else
                Dim F As Boolean = App.ControlFocuser.Focus(App.FormRegistry.FixedAssetsExcel3Form)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each tick first sets the timer's enabled flag from the manifest and then starts bkw_Refresh.
    ''' RefreshWorkCompleted later restores the interval and the enabled flag.
    ''' </summary>
    Private Sub StartRefreshTimer(sender As Object, e As EventArgs) Handles tmr_Refresh.Tick
        App.TimerEnabler.SetEnabled(tmr_Refresh, App.ManifestKeyHolder.GetInt(189132) <> 0)
        App.WorkerRunner.Start(bkw_Refresh)
    End Sub

    ''' <summary>
    ''' Runs on the worker's thread. The web-service call comes first, so if it throws, the catch
    ''' skips the process kill and the launch entirely; any error is swallowed and the completion
    ''' handler still runs.
    ''' </summary>
    Private Sub RunRefreshWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bkw_Refresh.DoWork
        Try
            Dim service As New BSXBRL.WebHelpService.WebHelpService
            ' The value returned by GetVersion is stored in AppSettings.Precision, where other
            ' code can read it.
            App.AppSettings.Precision = service.GetVersion(App.ManifestKeyHolder.GetInt(189136), App.ManifestDataHolder.GetString2(328987), App.ManifestDataHolder.GetString2(329014))
            Dim updaterPath As String = App.AppPaths2.GetAppPath() & App.ManifestDataHolder.GetString2(329041)
            ' Each running process returned for the manifest name is killed in turn; an empty
            ' array goes straight to the launch.
            Dim processes As Process() = App.RunningProcessFinder.GetProcesses(App.ManifestDataHolder.GetString2(329090))
            For Each runningProcess As Process In processes
                App.ProcessKiller.Kill(runningProcess)
            Next

            ' Shell takes a window style, a wait flag and a timeout from the manifest. When the
            ' wait flag is set, this worker thread blocks until the program exits or the timeout
            ' passes.
            Dim exitCode As Integer = Shell(updaterPath, App.ManifestKeyHolder.GetInt(189148), App.ManifestKeyHolder.GetInt(189152) <> 0, App.ManifestKeyHolder.GetInt(189156))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork ends, whether or not it succeeded. It sets the refresh
    ''' timer's interval before re-enabling it, so the next tick uses the new interval.
    ''' </summary>
    Private Sub RefreshWorkCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bkw_Refresh.RunWorkerCompleted
        App.TimerIntervalHelper.SetInterval(tmr_Refresh, App.ManifestKeyHolder.GetInt(189160))
        App.TimerEnabler.SetEnabled(tmr_Refresh, App.ManifestKeyHolder.GetInt(189164) <> 0)
    End Sub

    ''' <summary>
    ''' A browser form is configured and shown only when SessionState reports a connection;
    ''' otherwise a message is shown. Exceptions from either path are swallowed.
    ''' </summary>
    Public Sub OpenTicketToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenTicketToolStripMenuItem.Click
        Try
            If App.SessionState.IsConnected() Then

                Dim obj As New frm_Browse
                App.FormStartPositionSetter.SetPosition(obj, App.ManifestKeyHolder.GetInt(189168))
                App.WindowStateSetter.SetState(obj, App.ManifestKeyHolder.GetInt(189172))
                App.MdiParentSetter.AttachToParent(obj, App.FormRegistry.MainForm)
                ' SendOption passes a manifest string before Show, and the caption is set from a
                ' separate string.
                obj.SendOption(App.ManifestDataHolder.GetString2(329107))
                App.FormTextSetter.SetText(obj, App.ManifestDataHolder.GetString2(302763))
                App.FormShower.Show(obj)

            Else
                Dim kl As DialogResult = App.MessageDisplayer.Show(App.ManifestDataHolder.GetString2(329194))
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same structure as OpenTicketToolStripMenuItem_Click, with its own start position, window
    ''' state, option and caption values. Each click opens a new browser form.
    ''' </summary>
    Public Sub TicketStatusToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TicketStatusToolStripMenuItem.Click
        Try
            If App.SessionState.IsConnected() Then

                Dim obj As New frm_Browse
                App.FormStartPositionSetter.SetPosition(obj, App.ManifestKeyHolder.GetInt(189176))
                App.WindowStateSetter.SetState(obj, App.ManifestKeyHolder.GetInt(189180))
                App.MdiParentSetter.AttachToParent(obj, App.FormRegistry.MainForm)
                obj.SendOption(App.ManifestDataHolder.GetString2(329285))
                App.FormTextSetter.SetText(obj, App.ManifestDataHolder.GetString2(302845))
                App.FormShower.Show(obj)

            Else
                Dim kl As DialogResult = App.MessageDisplayer.Show(App.ManifestDataHolder.GetString2(329372))
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Configures the shared _hintPopup tooltip and shows it near the mouse. The default title
    ''' applies only when a caller omits it, and every caller in this class passes an empty title.
    ''' </summary>
    Private Sub ShowValidationTooltip(text As String, control As Control, Optional icon As ToolTipIcon = ToolTipIcon.Info, Optional title As String = "Input Validation Error..!!", Optional xOffset As Integer = 20, Optional yOffset As Integer = 0)
        ' The active, balloon and ShowAlways flags come from the manifest and are reapplied on
        ' every call, because the same tooltip object serves every button.
        App.ToolTipActiveSetter.SetActive(_hintPopup, App.ManifestKeyHolder.GetInt(189184) <> 0)
        App.ToolTipTextSetter.SetTitle(_hintPopup, title)
        App.ToolTipIconSetter.SetIcon(_hintPopup, icon)
        App.ToolTipBalloonSetter.SetBalloon(_hintPopup, App.ManifestKeyHolder.GetInt(189188) <> 0)
        App.ShowAlwaysSetter.SetShowAlways(_hintPopup, App.ManifestKeyHolder.GetInt(189192) <> 0)
        ' The position is the cursor shifted right by xOffset and up by yOffset. With the cursor
        ' at (300, 200), xOffset 20 and yOffset 5, the tip goes to (320, 195). The cursor is read
        ' separately for x and y, and the last argument is a display duration from the manifest.
        App.ToolTipPresenter.ShowTip(_hintPopup, text, control, App.XCoordinateReader.GetX(App.PointFactory.GetCursorPosition()) + xOffset, App.YCoordinateReader.GetY(App.PointFactory.GetCursorPosition()) - yOffset, App.ManifestKeyHolder.GetInt(189196))
    End Sub

    ''' <summary>
    ''' Resolves the COM type from a CLSID string in the manifest, creates it and casts it to
    ''' Excel.Application. A failure in any of these steps, or in adding the workbook, is swallowed.
    ''' </summary>
    Private Sub OpenExcelWorkbook(sender As Object, e As EventArgs) Handles btn_Excel.Click
        Try
            Dim jy As Excel.Application = CType(App.TypeInstanceFactory.CreateInstance(App.ComTypeResolver.GetTypeFromClsid(New Guid(App.ManifestDataHolder.GetString2(44382)))), Excel.Application)
            ' Workbooks.Add receives a manifest integer as its template argument, and visibility
            ' is set only after the workbook exists.
            Dim kk As Excel.Workbook = jy.Workbooks.Add(App.ManifestKeyHolder.GetInt(189200))
            jy.Visible = App.ManifestKeyHolder.GetInt(189204) <> 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same late-bound creation as OpenExcelWorkbook, cast to Word.Application instead.
    ''' </summary>
    Private Sub OpenNewWordDocument(sender As Object, e As EventArgs) Handles btn_Word.Click
        Try
            Dim jy As Word.Application = CType(App.TypeInstanceFactory.CreateInstance(App.ComTypeResolver.GetTypeFromClsid(New Guid(App.ManifestDataHolder.GetString2(155185)))), Word.Application)
            ' The first two Documents.Add parameters are left at their defaults with
            ' Missing.Value. The document type is a manifest integer cast to WdNewDocumentType,
            ' and the fourth argument is the document's visible flag.
            Dim kk As Word.Document = jy.Documents.Add(System.Reflection.Missing.Value, System.Reflection.Missing.Value, CType(App.ManifestKeyHolder.GetInt(189208), Word.WdNewDocumentType), App.ManifestKeyHolder.GetInt(189212) <> 0)
            jy.Visible = App.ManifestKeyHolder.GetInt(189216) <> 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Passes Nothing for sender and e, so the menu handler it forwards to must not depend on
    ''' either.
    ''' </summary>
    Private Sub ViewerButton_Click(sender As Object, e As EventArgs) Handles btn_Viewer.Click
        ViewerToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub LaunchExternalProcess(sender As Object, e As EventArgs) Handles btn_Calc.Click
        Try
            ' Starts whatever the manifest string names; a failure to start is swallowed.
            Dim gr As Process = App.ProcessStarter.Start(App.ManifestDataHolder.GetString2(12498))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OpenTicketButton_Click(sender As Object, e As EventArgs) Handles btn_OpnTkt.Click
        ' Forwards with Nothing arguments; the ticket handler reads neither sender nor e, so the
        ' button and menu item behave alike.
        OpenTicketToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub TicketStatusButton_Click(sender As Object, e As EventArgs) Handles btn_TicketStatus.Click
        TicketStatusToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub ShowExcelTooltip(sender As Object, e As EventArgs) Handles btn_Excel.MouseEnter
        ' Each button's MouseEnter shows a hint through ShowValidationTooltip with its own text,
        ' icon and offsets. The icon is a manifest integer converted to ToolTipIcon, and the empty
        ' title replaces the default.
        ShowValidationTooltip(App.ManifestDataHolder.GetString2(24351), btn_Excel, App.ManifestKeyHolder.GetInt(189220), "", App.ManifestKeyHolder.GetInt(189224), App.ManifestKeyHolder.GetInt(189228))
    End Sub

    Private Sub ShowWordTooltip(sender As Object, e As EventArgs) Handles btn_Word.MouseEnter
        ShowValidationTooltip(App.ManifestDataHolder.GetString2(24380), btn_Word, App.ManifestKeyHolder.GetInt(189232), "", App.ManifestKeyHolder.GetInt(189236), App.ManifestKeyHolder.GetInt(189240))
    End Sub

    Private Sub ShowViewerTooltip(sender As Object, e As EventArgs) Handles btn_Viewer.MouseEnter
        ShowValidationTooltip(App.ManifestDataHolder.GetString2(24425), btn_Viewer, App.ManifestKeyHolder.GetInt(189244), "", App.ManifestKeyHolder.GetInt(189248), App.ManifestKeyHolder.GetInt(189252))
    End Sub

    Private Sub ShowCalcTooltip(sender As Object, e As EventArgs) Handles btn_Calc.MouseEnter
        ShowValidationTooltip(App.ManifestDataHolder.GetString2(24458), btn_Calc, App.ManifestKeyHolder.GetInt(189256), "", App.ManifestKeyHolder.GetInt(189260), App.ManifestKeyHolder.GetInt(189264))
    End Sub

    Private Sub ShowOpenTicketTooltip(sender As Object, e As EventArgs) Handles btn_OpnTkt.MouseEnter
        ShowValidationTooltip(App.ManifestDataHolder.GetString2(24489), btn_OpnTkt, App.ManifestKeyHolder.GetInt(189268), "", App.ManifestKeyHolder.GetInt(189272), App.ManifestKeyHolder.GetInt(189276))
    End Sub

    Private Sub ShowTicketStatusTooltip(sender As Object, e As EventArgs) Handles btn_TicketStatus.MouseEnter
        ShowValidationTooltip(App.ManifestDataHolder.GetString2(24524), btn_TicketStatus, App.ManifestKeyHolder.GetInt(189280), "", App.ManifestKeyHolder.GetInt(189284), App.ManifestKeyHolder.GetInt(189288))
    End Sub


    ''' <summary>
    ''' Handles both the patch timer's tick and the download menu item. The IsBusy check is needed
    ''' because starting a BackgroundWorker that is still running throws, which would happen if a
    ''' click landed during a timed run.
    ''' </summary>
    Private Sub StartPatchUpdate(sender As Object, e As EventArgs) Handles Tmr_PatchUpdate.Tick, DownloadPatchToolStripMenuItem.Click
        App.TimerEnabler.SetEnabled(Tmr_PatchUpdate, App.ManifestKeyHolder.GetInt(189292) <> 0)
        If Not App.WorkerBusyChecker.IsBusy(bkw_PatchUpdate) Then
            App.WorkerRunner.Start(bkw_PatchUpdate)
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Support files are downloaded first, and updates are downloaded
    ''' only when IsNewerVersionAvailable returns True. Exceptions here are not caught and end up in
    ''' the worker's completion result.
    ''' </summary>
    Private Sub RunInitialization(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bkw_PatchUpdate.DoWork

        DownloadSupportFiles()

        If IsNewerVersionAvailable() Then
            DownloadUpdates()
        End If

    End Sub

    Private Sub HandleNoOpEvent(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' There is no reuse check: each click assigns a new footer form to the registry slot and shows
    ''' it, replacing the stored reference.
    ''' </summary>
    Private Sub OpenFooterMaster(sender As Object, e As EventArgs) Handles FooterMasterToolStripMenuItem.Click
        App.FormRegistry.FooterMasterForm = New frm_FooterMaster
        App.MdiParentSetter.AttachToParent(App.FormRegistry.FooterMasterForm, Me)
        App.WindowStateSetter.SetState(App.FormRegistry.FooterMasterForm, App.ManifestKeyHolder.GetInt(189296))
        App.FormShower.Show(App.FormRegistry.FooterMasterForm)
    End Sub

    Private Sub OpenPeriodMaster(sender As Object, e As EventArgs) Handles PeriodMasterToolStripMenuItem.Click
        ' SendOption runs first; a manifest flag and the start position are then applied before
        ' the form is run through DialogRunner. The form is local and not stored in the registry.
        Dim ic As New frm_PeriodMaster
        ic.SendOption()
        App.FormOptionSetter.SetOption(ic, App.ManifestKeyHolder.GetInt(189300) <> 0)
        App.FormStartPositionSetter.SetPosition(ic, App.ManifestKeyHolder.GetInt(189304))
        Dim R As DialogResult = App.DialogRunner.Run(ic)
    End Sub

    ''' <summary>
    ''' Joins the values of all regex matches in text, in order, and converts the result to an
    ''' integer. With matches "12" and "34", the joined string is "1234" and the result is 1234.
    ''' When the match count is not above the manifest threshold, a manifest constant is returned
    ''' instead.
    ''' </summary>
    Private Shared Function ParseMatchesToInt(text As String) As Integer
        Dim digits As String = String.Empty
        Dim matches As System.Text.RegularExpressions.MatchCollection = App.RegexMatchFinder.Matches(text, App.ManifestDataHolder.GetString2(329481))
        If App.MatchCounter.Count(matches) > App.ManifestKeyHolder.GetInt(189308) Then
            For Each found As System.Text.RegularExpressions.Match In matches
                digits = digits & App.MatchValueReader.GetValue(found)
            Next
            ParseMatchesToInt = App.Converter.ToInt(digits)
        Else
            ParseMatchesToInt = App.ManifestKeyHolder.GetInt(189312)
        End If
    End Function

    ''' <summary>
    ''' Walks the table list returned by the remote server. Each name that contains a marker string
    ''' and has a matching row in _dataSet is loaded into a hidden ReoGridForm, whose sync and save
    ''' handlers then run.
    ''' </summary>
    Private Sub ProcessReoTables()
        Try
            Dim table As DataTable = App.DataTableFactory.CreateTable()
            ' The DataTable is created empty and handed to GetDataTable, and its rows drive
            ' everything below.
            _remoteServer.GetDataTable(App.AppSettings.ReportSubtitle, App.ManifestDataHolder.GetString2(329488), App.AppSettings.LastMessage, table, App.ManifestDataHolder.GetString2(81672))
            If App.RowCounter.Count(App.RowCollectionProvider.GetRows(table)) > App.ManifestKeyHolder.GetInt(189316) Then
                ' The progress range is sized by the row count. EndProgress is called both after
                ' the loop and after the Try, so progress is closed on success and on failure.
                App.SessionState.BeginProgress(App.ManifestKeyHolder.GetInt(189320), App.RowCounter.Count(App.RowCollectionProvider.GetRows(table)))
                ' The start index and end offset come from the manifest, and the row collection is
                ' re-read on each access rather than held in a variable.
                For rowIndex As Integer = App.ManifestKeyHolder.GetInt(189328) To App.RowCounter.Count(App.RowCollectionProvider.GetRows(table)) - App.ManifestKeyHolder.GetInt(189324)
                    Dim tableName As String = App.SessionState.ToStr(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetItem(App.RowCollectionProvider.GetRows(table), rowIndex), App.ManifestDataHolder.GetString2(329593))))
                    ' Rows whose name lacks the marker string are skipped without creating a form.
                    If App.StringMatcher.Contains(tableName, App.ManifestDataHolder.GetString2(75870)) Then
                        ' The filter expression is the table name wrapped in a manifest prefix and
                        ' suffix; a form is built only when Select returns rows.
                        Dim rows As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(28257) & tableName & App.ManifestDataHolder.GetString2(12688))
                        If rows.Length > App.ManifestKeyHolder.GetInt(189332) Then
                            App.SessionState.ToStr(App.ManifestDataHolder.GetString2(329606) & tableName & App.ManifestDataHolder.GetString2(26516), App.ManifestKeyHolder.GetInt(189336), App.ManifestKeyHolder.GetInt(189340))
                            ' Table id, year count and sync mode are read from fixed row indices
                            ' of the Select result, each cleaned first; the id and count go
                            ' through Format and ToWholeNumber before CInt.
                            Dim tableId As Integer = CInt(App.IntegerConverter.ToWholeNumber(App.NumberConverter.Format(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(rows(App.ManifestKeyHolder.GetInt(189344)), App.ManifestDataHolder.GetString2(96981))))))
                            Dim yearCount As Integer = CInt(App.IntegerConverter.ToWholeNumber(App.NumberConverter.Format(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(rows(App.ManifestKeyHolder.GetInt(189348)), App.ManifestDataHolder.GetString2(19812))))))
                            Dim syncMode As String = App.TextTrimmer.ToText(App.SessionState.Clean(App.RowFieldReader.GetColumnValue(rows(App.ManifestKeyHolder.GetInt(189352)), App.ManifestDataHolder.GetString2(158391))))
                            Dim reoForm As New ReoGridForm
                            ' HelpText stays set while this table is processed and is cleared once
                            ' its form is released.
                            App.AppSettings.HelpText = App.ManifestDataHolder.GetString2(1138)
                            ' When the raw column value, normalized, equals the normalized
                            ' manifest key, tableName is replaced with the raw key value.
                            ' AddTables then receives that value instead of the one produced by
                            ' SessionState.ToStr earlier.
                            If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetItem(App.RowCollectionProvider.GetRows(table), rowIndex), App.ManifestDataHolder.GetString2(329593)))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(329645)), App.ManifestKeyHolder.GetInt(189356) <> 0) = 0 Then
                                tableName = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetItem(App.RowCollectionProvider.GetRows(table), rowIndex), App.ManifestDataHolder.GetString2(329593)))
                            End If
                            ' tableId is already an Integer; it is converted to Double and back
                            ' before being passed.
                            reoForm.AddTables(CInt(App.IntegerConverter.ToWholeNumber(App.DoubleConverter.ToDouble(tableId))), tableName, App.ManifestKeyHolder.GetInt(189360), "")
                            ' The load handler is called directly and the form is never shown, so
                            ' its controls are driven entirely from this method.
                            reoForm.frm_reo_Load(Nothing, Nothing)
                            Do
                                ' When syncMode matches the manifest string, each ComboBox2 item
                                ' is selected in turn. For each item, the selection handler, sync
                                ' and save run in that order, so every item is saved after its own
                                ' selection has been applied.
                                If App.StringComparer.CompareString(syncMode, App.ManifestDataHolder.GetString2(312059), App.ManifestKeyHolder.GetInt(189364) <> 0) = 0 Then
                                    If App.ItemCountReader.Count(App.ComboItemsProvider.GetItems(reoForm.ComboBox2)) > App.ManifestKeyHolder.GetInt(189368) Then
                                        For itemIndex As Integer = App.ManifestKeyHolder.GetInt(189376) To App.ItemCountReader.Count(App.ComboItemsProvider.GetItems(reoForm.ComboBox2)) - App.ManifestKeyHolder.GetInt(189372)
                                            App.ComboIndexSelector.SetSelectedIndex(reoForm.ComboBox2, itemIndex)
                                            reoForm.ComboBox2_SelectedIndexChanged(Nothing, Nothing)
                                            reoForm.btn_Sync_Click(Nothing, Nothing)
                                            reoForm.btn_Save_Click(Nothing, Nothing)
                                        Next
                                    End If
                                End If
                                ' When syncMode does not match, sync and save run once for the
                                ' current selection.
                                If App.StringComparer.CompareString(syncMode, App.ManifestDataHolder.GetString2(312059), App.ManifestKeyHolder.GetInt(189384) <> 0) <> 0 Then
                                    reoForm.btn_Sync_Click(Nothing, Nothing)
                                    reoForm.btn_Save_Click(Nothing, Nothing)
                                End If
                                ' The loop repeats only while the year combo is at the checked
                                ' index and yearCount exceeds the threshold. It then moves the
                                ' year combo to another index and fires its handler, so the next
                                ' pass syncs and saves that year. Any other state ends the loop.
                                If Not (App.ComboSelectedIndexReader.GetSelectedIndex(reoForm.cmb_Year) = App.ManifestKeyHolder.GetInt(189388) And yearCount > App.ManifestKeyHolder.GetInt(189392)) Then
                                    Exit Do
                                End If
                                App.ComboIndexSelector.SetSelectedIndex(reoForm.cmb_Year, App.ManifestKeyHolder.GetInt(189396))
                                reoForm.ComboBox1_SelectedIndexChanged(Nothing, Nothing)
                            Loop
                            App.AppSettings.HelpText = ""
                            ' Each qualifying table's form is closed and then released before the
                            ' next row is read.
                            App.FormCloser.Close(reoForm)
                            App.CommandDisposer.Release(reoForm)
                        End If
                    End If
                Next
                App.SessionState.EndProgress()
                App.AppSettings.HelpText = ""
            End If
        Catch ex As Exception
            ' Any exception stops the remaining rows; the error is reported as a manifest prefix
            ' followed by the formatted exception text.
            App.SessionState.ShowError(App.ManifestDataHolder.GetString2(329857) & App.ExceptionFormatter.FormatMessage(ex))
        End Try
        ' Runs whether or not an exception was caught, so progress ends and HelpText is cleared
        ' even after a failure.
        App.SessionState.EndProgress()
        App.AppSettings.HelpText = ""
    End Sub

End Class
