' Drives an embedded Chromium browser through a web page: it logs in with stored values, shows a
' captcha image for the user to read, submits the typed text, and then scrapes two HTML tables
' into DataTables handed to AppSettings. Control starts in Load, which wires the browser events
' and starts BackgroundWorker2 only when both AppSettings.ImageUrl and IconName are non-empty.
' That worker's completion handler creates the browser and then either writes a combined settings
' file and closes, or fills the login fields and loads the captcha. Every page action is a
' JavaScript call built from escaped strings and evaluated in the main frame, and fixed delays
' stand in for waiting on the page. The verify button moves through states kept in CaptcheckValue,
' Attemps and IsPDS, and BackgroundWorker1's completion reruns the browser setup for a second
' captcha.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports CefSharp
Imports CefSharp.WinForms
Imports HtmlAgilityPack
Imports App

Public Class frm_Captcha_New

    ''' <summary>
    ''' Set by whichever load handler first sees a finished main-frame load and never reset here, so
    ''' cookies are read at most once per form instance, even when NextForm navigates again.
    ''' </summary>
    Private ctrlLoadFlag As Boolean = False
    Public CaptchaText As String
    ''' <summary>
    ''' When True, FormClosing asks for confirmation; every completion path sets it False before
    ''' closing or disposing so no prompt appears.
    ''' </summary>
    Private frm_DetailsValue As Boolean = False
    ''' <summary>
    ''' Created in Load but added to Controls and navigated only in InitBrowser; disposed on each
    ''' path that finishes the form.
    ''' </summary>
    Public bw As ChromiumWebBrowser
    ''' <summary>
    ''' Set through SendoptionNew; used as the search value in setDics and as the report view type
    ''' in view_select.
    ''' </summary>
    Private inputcin As String
    ''' <summary>
    ''' 0 before any search, 1 once BackgroundWorker1 has been started for a second captcha, 2 once
    ''' detail reading begins.
    ''' </summary>
    Private Attemps As Integer = 0
    Private XBRLDataSet As DataTable
    Private RoleLabelDataset As DataTable
    Private XBRLRow As DataRow
    Private LabelRow As DataRow
    ''' <summary>
    ''' True only between the reload for the second captcha and the end of detail reading; with
    ''' Attemps = 1 it makes the verify handler press btnSubmit instead of btnSearch.
    ''' </summary>
    Private IsPDS As Boolean = False
    ''' <summary>
    ''' Filled from AppSettings.ImageUrl and typed into the page's userName field by
    ''' InitializeBrowserAsync.
    ''' </summary>
    Private CstCode As String = ""
    ''' <summary>
    ''' Filled from AppSettings.IconName and typed into the page's password field by
    ''' InitializeBrowserAsync.
    ''' </summary>
    Private cdkey1 As String = ""
    ''' <summary>
    ''' Captcha stage: 0 before the first search, 1 after a search returned no error and a second
    ''' entry is asked for, 2 after BackgroundWorker1 was started to reload the captcha.
    ''' </summary>
    Private CaptcheckValue As Integer = 0

    Public Sub New()
        InitializeComponent()
        ' Double buffering is set here as a property and again as a control style in
        ' OnHandleCreated, to reduce flicker while the browser repaints.
        Me.DoubleBuffered = True
    End Sub

    Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
        MyBase.OnHandleCreated(e)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        EnableShadow(Me)
    End Sub

    ''' <summary>
    ''' The image is centered at its own size, not scaled to the picture box.
    ''' </summary>
    Public Sub SendOption(img As Image)
        Me.PictureBox1.BackgroundImage = img
        Me.PictureBox1.BackgroundImageLayout = ImageLayout.Center
    End Sub

    Public Sub SendoptionNew(cin As String)
        inputcin = cin
    End Sub

#Region "Chromim Browser"
    ''' <summary>
    ''' CEF can be initialized only once per process, so the IsInitialized guard lets NextForm call
    ''' this again after BackgroundWorker2_Completed already did.
    ''' </summary>
    Private Sub InitBrowser()
        Try
            Dim settings As New CefSharp.WinForms.CefSettings()
            settings.LogSeverity = CefSharp.LogSeverity.Error
            If Not Cef.IsInitialized Then
                Dim result As Boolean = CefSharp.Cef.Initialize(settings, performDependencyCheck:=False, browserProcessHandler:=Nothing)
            End If
        Catch ex As Exception
            SessionState.ShowError("InitBrowser" & ex.Message)
        End Try

        ' Navigation runs even if initialization above failed, because the catch only reports the
        ' error.
        bw.Load("http://veldato/xbrl")
        Me.Controls.Add(bw)
        Translation.FormTranslation(bw)
    End Sub

    ''' <summary>
    ''' Only the transition to not-loading matters; the first one posts VisitCookies to the form's
    ''' thread and the flag makes later loads do nothing.
    ''' </summary>
    Private Sub bw_LoadingStateChanged(ByVal sender As Object, ByVal e As LoadingStateChangedEventArgs)
        Try
            If e.IsLoading = True Then

            Else
                If (ctrlLoadFlag) Then
                    Return
                End If
                ctrlLoadFlag = True
                Me.BeginInvoke(New Action(AddressOf VisitCookies))
            End If
        Catch ex As Exception
            SessionState.ShowError("bw_LoadingStateChanged" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only the main frame counts, so iframe loads are ignored; this shares ctrlLoadFlag with
    ''' bw_LoadingStateChanged, so whichever event fires first starts the single cookie visit.
    ''' </summary>
    Private Sub bw_FrameLoadEnd(ByVal sender As Object, ByVal e As FrameLoadEndEventArgs)
        Try
            If e.Frame.IsMain <> True Then

            Else
                If ctrlLoadFlag Then
                    Return
                End If
                ctrlLoadFlag = True
                Dim visitor As New CookieVisitor()
                AddHandler visitor.CookieFound, AddressOf OnCookieFound
                ' The True argument includes HttpOnly cookies in the visit.
                Cef.GetGlobalCookieManager(Nothing).VisitUrlCookies("http://veldato/xbrl", True, visitor)
            End If
        Catch ex As Exception
            SessionState.ShowError("bw_FrameLoadEnd" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Visitor callbacks come from a CEF thread, so each matched cookie is posted to the form's
    ''' thread with BeginInvoke before its value is written into the page field. Names are compared
    ''' exactly and case-sensitively, unmatched cookies are ignored, and only a cookie named
    ''' REPORTTTEMP, spelled as written, reaches ReportTemp.
    ''' </summary>
    Private Sub OnCookieFound(cook As Cookie)
        Try
            If cook.Name = "DOCUMENTTYPE" Then
                Me.BeginInvoke(New Action(Sub() load_formnew("DocumentType", cook.Value)))
            ElseIf cook.Name = "ISSUERENTITYID" Then
                Me.BeginInvoke(New Action(Sub() load_formnew("IssuerEntityId", cook.Value)))
            ElseIf cook.Name = "PERIODENDDATE" Then
                Me.BeginInvoke(New Action(Sub() load_formnew("PeriodEndDate", cook.Value)))
            ElseIf cook.Name = "PERIODSTARTDATE" Then
                Me.BeginInvoke(New Action(Sub() load_formnew("PeriodStartDate", cook.Value)))
            ElseIf cook.Name = "PREPAREDBY" Then
                Me.BeginInvoke(New Action(Sub() load_formnew("PreparedBy", cook.Value)))
            ElseIf cook.Name = "RECORDNOSTART" Then
                Me.BeginInvoke(New Action(Sub() load_formnew("RecordNoStart", cook.Value)))
            ElseIf cook.Name = "REPORTTTEMP" Then
                Me.BeginInvoke(New Action(Sub() load_formnew("ReportTemp", cook.Value)))
            End If
        Catch ex As Exception
            SessionState.ShowError("OnCookieFound" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same visit as in bw_FrameLoadEnd; it is called through BeginInvoke from
    ''' bw_LoadingStateChanged.
    ''' </summary>
    Private Sub VisitCookies()
        Dim visitor As New CookieVisitor()
        AddHandler visitor.CookieFound, AddressOf OnCookieFound
        Cef.GetGlobalCookieManager(Nothing).VisitUrlCookies("http://veldato/xbrl", True, visitor)
    End Sub

    ''' <summary>
    ''' The pattern has no regex metacharacters, so this is a plain substring test on the page
    ''' source, and Multiline has no effect. Any failure returns False, which in
    ''' BackgroundWorker2_Completed leads to DirectLoad when AllowEdit is set.
    ''' </summary>
    Private Async Function DsplyTblLagel() As Task(Of Boolean)
        Try
            Dim pageSource As String = Await bw.GetBrowser().MainFrame.GetSourceAsync()
            Dim ismtch As Boolean = Regex.IsMatch(pageSource, "<div class=""span9"">", RegexOptions.Multiline)
            If ismtch = True Then
                SessionState.ShowError("<div class=""span9""> is Found in ")
            End If
            Return ismtch
        Catch ex As Exception
            SessionState.ShowError("DsplyTblLagel" & ex.Message)
            Return False
        End Try
    End Function

    Private Shared Function EscapeJs(value As String) As String
        If value Is Nothing Then Return ""
        Dim sb As New StringBuilder(value.Length)
        For Each c As Char In value
            Dim code As Integer = AscW(c)
            If c = "\"c OrElse c = "'"c OrElse c = """"c OrElse c = "<"c OrElse c = ">"c OrElse c = "&"c OrElse code < 32 OrElse code = &H2028 OrElse code = &H2029 Then
                sb.Append("\u").Append(code.ToString("x4"))
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Async Sub, so callers cannot wait for the script, and the response is not inspected.
    ''' </summary>
    Private Async Sub load_form(sender As String)
        Dim sr As String = "ReportTransfer.prototype.setInputValue('" & EscapeJs(sender) & "')"
        Dim result As JavascriptResponse = Await bw.GetBrowser().MainFrame.EvaluateScriptAsync(sr)
    End Sub

    ''' <summary>
    ''' The field name is fixed to DocumentType; .Result makes the UI thread wait until the script
    ''' returns.
    ''' </summary>
    Private Sub form_compile(sender As String)
        Dim sr As String = "setInputValue('DocumentType', '" & EscapeJs(sender) & "')"
        Dim result As JavascriptResponse = bw.GetBrowser().MainFrame.EvaluateScriptAsync(sr).Result
    End Sub

    ''' <summary>
    ''' Both page functions run in one evaluation, and the returned task is not awaited.
    ''' </summary>
    Private Sub FormLayout(sender As String)
        Dim flayout As String = "setFasola('" & EscapeJs(sender) & "');setFasolaNew('" & EscapeJs(sender) & "');"
        Dim taskFlaout As Task(Of JavascriptResponse) = bw.GetBrowser().MainFrame.EvaluateScriptAsync(flayout)
    End Sub

    ''' <summary>
    ''' Common way this form writes a named page field: both field name and value are escaped, and
    ''' .Result blocks until the script finishes, so a following step sees the field already set.
    ''' </summary>
    Private Sub load_formnew(sender As String, sdr As String)
        Dim sr As String = "ReportTransfer.prototype.setInputValue('" & EscapeJs(sender) & "', '" & EscapeJs(sdr) & "')"
        Dim result As JavascriptResponse = bw.GetBrowser().MainFrame.EvaluateScriptAsync(sr).Result
    End Sub
#End Region

#Region "Captch"
    ''' <summary>
    ''' The browser object exists from here on, but without both settings no handlers are attached
    ''' and no worker starts, so the form shows no page.
    ''' </summary>
    Public Sub frm_Captcha_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Dim errform As Boolean = CheckForm(Me)
        bw = New ChromiumWebBrowser()
        Try
            If (AppSettings.ImageUrl <> "") Then
                If (AppSettings.IconName <> "") Then
                    CstCode = AppSettings.ImageUrl.ToString()
                    cdkey1 = AppSettings.IconName.ToString()
                    SessionState.ShowError("Successfully transfered")
                    AddHandler bw.LoadingStateChanged, AddressOf bw_LoadingStateChanged
                    AddHandler bw.FrameLoadEnd, AddressOf bw_FrameLoadEnd
                    BackgroundWorker2.RunWorkerAsync()
                End If
            End If
        Catch ex As Exception
            SessionState.ShowError("frm_Captcha_Load " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Yes sets AllowEdit and IsSilentMode before closing; No cancels the close.
    ''' </summary>
    Private Sub frm_Captcha_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If (frm_DetailsValue = True) Then
            Dim dlgrslt As DialogResult = MessageBox.Show("Are you want to close this form", "Captch Form", MessageBoxButtons.YesNo, MessageBoxIcon.Information)

            If CInt(dlgrslt) = DialogResult.Yes Then
                AppSettings.AllowEdit = True
                AppSettings.IsSilentMode = True
            ElseIf CInt(dlgrslt) = DialogResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing until the browser is initialized, so it cannot touch a page that was never
    ''' created.
    ''' </summary>
    Private Sub CloseUi(sender As String)
        If bw.IsBrowserInitialized Then
            Dim sr As String = String.Format("CloseForm('{0}')", EscapeJs(sender))
            Dim result As JavascriptResponse = bw.GetBrowser().MainFrame.EvaluateScriptAsync(sr).Result
        End If
    End Sub

    ''' <summary>
    ''' Layout is set before setFasola, and each script is waited for in turn; NextForm uses this to
    ''' put inputcin into the search layout.
    ''' </summary>
    Private Sub setDics(sender As String, sdr As String)
        If bw.IsBrowserInitialized Then
            Dim OsoftLayout As String = String.Format("setOsoftStandardLayout('{0}','{1}')", EscapeJs(sender), EscapeJs(sdr))
            Dim flayout As String = String.Format("setFasola('{0}')", EscapeJs(sender))
            Dim layoutResult As JavascriptResponse = bw.GetBrowser().MainFrame.EvaluateScriptAsync(OsoftLayout).Result
            Dim flayoutResult As JavascriptResponse = bw.GetBrowser().MainFrame.EvaluateScriptAsync(flayout).Result
        End If
    End Sub

    ''' <summary>
    ''' Asks the page for the captcha as a data URL and decodes the part after the first comma.
    ''' Example: "data:image/png;base64,QUJD" splits into two parts and part 1, "QUJD", is decoded.
    ''' The sender argument is not in the script because the format string has no placeholder.
    ''' </summary>
    Private Async Sub LoadCaptcha(sender As String)
        Try
            PictureBox1.BackgroundImage = Nothing
            Dim sr As String = String.Format("ReportTransfer.setCaptchaHTML()", sender)
            ' The response is late-bound, so Success, Result and Message are resolved at run time.
            Dim response As Object = bw.GetBrowser().MainFrame.EvaluateScriptAsync(sr).Result
            Application.DoEvents()
            Await Task.Delay(1000)
            If response.Success AndAlso response.Result IsNot Nothing Then
                Dim cin As String = CStr(response.Result)
                ' A result without a comma, or with bad Base64, throws here, and the catch leaves
                ' the picture empty and shows a message.
                Dim imageBytes As Byte() = Convert.FromBase64String(cin.Split(","c)(1))
                ' The stream stays open for the image's lifetime, as Image.FromStream requires.
                Dim imageStream As New MemoryStream(imageBytes, 0, imageBytes.Length)
                PictureBox1.BackgroundImage = Image.FromStream(imageStream, True)
            Else
                ' An unsuccessful evaluation or a null result goes to the catch below, which
                ' clears the picture and tells the user.
                Throw New Exception("No captcha image returned " & CStr(response.Message))
            End If
            Application.DoEvents()
            Txt_Captch.Focus()
        Catch ex As Exception
            PictureBox1.BackgroundImage = Nothing
            SessionState.ShowError("LoadCaptcha " & ex.Message)
            MessageBox.Show("Unable to load the captcha image. Please close this form and try again.", "Captch Form", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same call as the first script in setDics, without setFasola; the verify handler uses it to
    ''' put the captcha text into the CaptchaCode field.
    ''' </summary>
    Private Sub SetFieldValue(sender As String, sdr As String)
        If bw.IsBrowserInitialized Then
            Dim sr As String = String.Format("setOsoftStandardLayout('{0}','{1}')", EscapeJs(sender), EscapeJs(sdr))
            Dim result As JavascriptResponse = bw.GetBrowser().MainFrame.EvaluateScriptAsync(sr).Result
        End If
    End Sub

    ''' <summary>
    ''' Callers pass a button id (btnLogin, btnSubmit or btnSearch), and LocalRptView is evaluated
    ''' with it.
    ''' </summary>
    Private Sub view_set(sender As String)
        If bw.IsBrowserInitialized Then
            Dim type As String = String.Format("LocalRptView('{0}')", EscapeJs(sender))
            Dim vresult As JavascriptResponse = bw.GetBrowser().MainFrame.EvaluateScriptAsync(type).Result
        End If
    End Sub

    ''' <summary>
    ''' Called with inputcin just before the detail page is read.
    ''' </summary>
    Private Sub view_select(sender As String)
        If bw.IsBrowserInitialized Then
            Dim type As String = String.Format("SetReportViewType('{0}')", EscapeJs(sender))
            Dim vresult As JavascriptResponse = bw.GetBrowser().MainFrame.EvaluateScriptAsync(type).Result
        End If
    End Sub
#End Region

#Region "Taxonomy"
    ''' <summary>
    ''' Builds both tables fresh on each call, replacing the field references, so each detail read
    ''' starts empty. The column names must match the ones the verify handler writes.
    ''' </summary>
    Private Sub DatamapCode()
        XBRLDataSet = CreateTable("XBRL_RoleDefination_Table")
        Dim lngData As Data.DataColumn = CreateColumn(XBRLDataSet.Columns, "Lng_columns", GetType(System.Int32))
        Dim Root_menu As Data.DataColumn = CreateColumn(XBRLDataSet.Columns, "Root_menu", GetType(System.String))
        Dim ParentName As Data.DataColumn = CreateColumn(XBRLDataSet.Columns, "ParentName", GetType(System.String))
        Dim RoleID As Data.DataColumn = CreateColumn(XBRLDataSet.Columns, "RoleID", GetType(System.String))
        Dim mnuparent As Data.DataColumn = CreateColumn(XBRLDataSet.Columns, "Mnu_Parent", GetType(System.String))
        CreateTableDB(XBRLDataSet)

        RoleLabelDataset = CreateTable("XBRL_Label_Table")
        Dim Role_ID As Data.DataColumn = CreateColumn(RoleLabelDataset.Columns, "RoleID", GetType(System.String))
        Dim roleURI As Data.DataColumn = CreateColumn(RoleLabelDataset.Columns, "Role_URI", GetType(System.String))
        Dim label_text As Data.DataColumn = CreateColumn(RoleLabelDataset.Columns, "Label_Text", GetType(System.String))
        Dim label_url As Data.DataColumn = CreateColumn(RoleLabelDataset.Columns, "Label_URL", GetType(System.String))
        Dim concept As Data.DataColumn = CreateColumn(RoleLabelDataset.Columns, "Concept", GetType(System.String))
        Dim parent_name As Data.DataColumn = CreateColumn(RoleLabelDataset.Columns, "ParentName", GetType(System.String))
        Dim parent_sname As Data.DataColumn = CreateColumn(RoleLabelDataset.Columns, "ParentSName", GetType(System.String))
        Dim label As Data.DataColumn = CreateColumn(RoleLabelDataset.Columns, "LabelRole", GetType(System.String))
        Dim alabel As Data.DataColumn = CreateColumn(RoleLabelDataset.Columns, "AbstractLabel", GetType(System.String))
        Dim mnu_enable As Data.DataColumn = CreateColumn(RoleLabelDataset.Columns, "Mnu_Enable", GetType(System.Double))
        Dim mnu_order As Data.DataColumn = CreateColumn(RoleLabelDataset.Columns, "Mnu_Order", GetType(System.Double))
        CreateTableDB(RoleLabelDataset)
    End Sub
#End Region

    ''' <summary>
    ''' Runs after BackgroundWorker1, which the verify handler starts for a second captcha. It
    ''' renavigates, refills the search with inputcin and loads a new image, and ctrlLoadFlag, still
    ''' True, keeps the cookies from being read again.
    ''' </summary>
    Private Async Sub NextForm(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Try
            Await Task.Delay(1000)
            Label1.Visible = False
            InitBrowser()
            Await Task.Delay(2000)
            Application.DoEvents()
            setDics("Search", inputcin)
            Await Task.Delay(2000)
            Label1.Visible = False
            LoadCaptcha("imgCaptcha")
        Catch ex As Exception
            Label1.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Decides the path once the page has loaded: no span9 block and AllowEdit set means
    ''' DirectLoad; otherwise, with both login values present, the login is filled in. Example: with
    ''' AllowEdit False the login path is always taken when both values are set.
    ''' </summary>
    Private Async Sub BackgroundWorker2_Completed(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        Try
            Await Task.Delay(1000)
            Label1.Visible = False
            Application.DoEvents()
            InitBrowser()
            Await Task.Delay(2000)
            Dim isCaptchaPage As Boolean = Await DsplyTblLagel()
            If Not isCaptchaPage AndAlso AppSettings.AllowEdit Then
                DirectLoad()
            ElseIf Not (String.IsNullOrEmpty(CstCode) OrElse String.IsNullOrEmpty(cdkey1)) Then
                Await InitializeBrowserAsync()
            End If
        Catch ex As Exception
            Label1.Visible = False
            SessionState.ShowError("BackgroundWorker2_Completed" & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: user name, then password, then the login click, with waits so the page can
    ''' react; the captcha is read only after the 3-second wait for the login response.
    ''' </summary>
    Private Async Function InitializeBrowserAsync() As Task
        IsPDS = False
        load_formnew("userName", CstCode)
        Await Task.Delay(1000)
        bw.Focus()
        load_formnew("password", cdkey1)
        Await Task.Delay(1000)
        bw.Focus()
        SessionState.ShowError("Login Details Submitted")
        view_set("btnLogin")
        Await Task.Delay(3000)
        Label1.Visible = False
        LoadCaptcha("imgCaptcha")
    End Function

    ''' <summary>
    ''' frm_DetailsValue is cleared before Close so FormClosing does not prompt, and the settings
    ''' file is written before the browser and form go away.
    ''' </summary>
    Private Sub DirectLoad()
        PassOneSetting()
        frm_DetailsValue = False
        AppSettings.AllowEdit = False
        bw.Dispose()
        Me.Close()
        Try
            ' Same file name pattern that PassOneSetting writes, keyed by XBRL.CDKey.
            Dim settingFile As Object = String.Format("Setting_{0}.dat", XBRL.CDKey)
            Dim settingPath As Object = Path.Combine(Application.StartupPath, "Output\Setting", CStr(settingFile))
            If File.Exists(CStr(settingPath)) Then
                Dim dt As Object = SessionState.ToStr(File.ReadAllText(CStr(settingPath)), settingFile)
            End If
        Catch ex As Exception
            SessionState.ShowError("DirectLoad " & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Reads up to seven JSON files in a fixed order, skipping missing or empty ones, joins them
    ''' with "|" and stores the UTF-8 text as Base64. Example: only GeneralInfo.json = {} and
    ''' Notes.json = [] gives "{}|[]", which is written as e318W10=. A missing folder makes
    ''' WriteAllText throw, and that is only reported.
    ''' </summary>
    Private Sub PassOneSetting()
        Try
            Dim settingFolder As String = Path.Combine(Application.StartupPath, "Output\Setting")
            Dim fileNames As String() = New String() {"EntityFormInput.json", "GeneralInfo.json", "BalanceSheet.json", "ProfitLoss.json", "CashFlow.json", "Notes.json", "Auditor.json"}
            Dim settingValues As New List(Of String)
            Dim joined As String
            Dim encoded As String
            For Each fileName As String In fileNames
                Dim filePath As String = Path.Combine(settingFolder, fileName)
                If File.Exists(filePath) Then
                    Dim content As String = File.ReadAllText(filePath).ToString()
                    If Not String.IsNullOrEmpty(content) Then
                        settingValues.Add(content)
                    End If
                End If
            Next
            joined = String.Join("|", settingValues)
            encoded = Convert.ToBase64String(Encoding.UTF8.GetBytes(joined))
            File.WriteAllText(Path.Combine(settingFolder, "Setting_" & XBRL.CDKey & ".dat"), encoded)
        Catch ex As Exception
            SessionState.ShowError("PassOneSetting " & ex.ToString())
        End Try
    End Sub

#Region " PRIVATE PROCEDURES "

    ''' <summary>
    ''' Usual sequence: first click (CaptcheckValue 0) searches, and with no error asks for a second
    ''' entry; the second click (1) submits and either hands off or starts BackgroundWorker1; the
    ''' third click (2 with Attemps 1) submits again and reads the details.
    ''' </summary>
    Private Async Sub Btn_VerifyImage_Click(sender As Object, e As EventArgs) Handles Btn_VerifyImage.Click
        CaptchaText = ""
        Try
            If (Me.Txt_Captch.Text = "") Then
                CaptchaText = Txt_Captch.Text.ToString()
                frm_DetailsValue = False
                Dim msgResult As DialogResult = MessageBox.Show("Please Enter Captcha Text", "Captcha", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim checkAttempt As Boolean = False
                Dim readDetails As Boolean = False

                ' Stage 1 always ends in the checkAttempt branch below, without reading the page
                ' for errors.
                If (CaptcheckValue = 1) Then
                    load_formnew("CaptchaCode", Txt_Captch.Text)
                    Await Task.Delay(1000)
                    bw.Focus()
                    view_set("btnSubmit")
                    Await Task.Delay(2000)
                    Txt_Captch.Text = ""
                    Txt_Captch.Focus()
                    SessionState.ShowError("Submitting Captha Text")
                    Label3.Text = ""
                    Label1.Text = "Attempts Failed. Please Click On Reload for new Captcha Image."
                    checkAttempt = True
                Else
                    ' The second-captcha round is checked for an error here, and a clean result
                    ' goes straight to reading details, skipping the search block.
                    If CaptcheckValue = 2 AndAlso Attemps = 1 Then
                        SetFieldValue("CaptchaCode", Txt_Captch.Text)
                        SessionState.ShowError("First Time Try CaptchaCode")
                        view_set("btnSubmit")
                        Await Task.Delay(3000)
                        ' If the page has no element with id errorMessage, reading InnerText
                        ' throws and the outer catch only reports it.
                        Dim firstSource As Object = bw.GetBrowser().MainFrame.GetSourceAsync().Result
                        Dim firstDocument As Object = New HtmlAgilityPack.HtmlDocument()
                        firstDocument.LoadHtml(firstSource)
                        Dim firstError As Object = firstDocument.GetElementbyId("errorMessage")
                        Txt_Captch.Text = ""
                        If firstError.InnerText <> "" Then
                            MessageBox.Show(firstError.InnerText, "Captch Form")
                            Txt_Captch.Text = ""
                            Txt_Captch.Focus()
                            Return
                        End If
                        If firstError.InnerText = "" Then
                            readDetails = True
                        End If
                    Else
                        SessionState.ShowError("Every Time Try CaptchaCode")
                        SetFieldValue("CaptchaCode", Txt_Captch.Text)
                    End If

                    ' Reached for stage 0, and for stage 2 when Attemps is not 1.
                    If Not readDetails Then
                        Await Task.Delay(2000)
                        ' The details submit is used only during the second-captcha round;
                        ' otherwise the search button is pressed.
                        If IsPDS = True And Attemps = 1 Then
                            SessionState.ShowError("Submitting Details")
                            view_set("btnSubmit")
                        Else
                            SessionState.ShowError("Submitting Search")
                            view_set("btnSearch")
                        End If
                        SessionState.ShowError("Reading Response")
                        Await Task.Delay(3000)
                        Dim pageSource As Object = bw.GetBrowser().MainFrame.GetSourceAsync().Result
                        Dim pageDocument As Object = New HtmlAgilityPack.HtmlDocument()
                        pageDocument.LoadHtml(pageSource)
                        Dim errorNode As Object = pageDocument.GetElementbyId("errorMessage")
                        Txt_Captch.Text = ""
                        ' A clean first search does not finish: the stage moves to 1, the image is
                        ' cleared, and the user is asked to enter text again.
                        If CaptcheckValue = 0 Then
                            If errorNode.InnerText = "" Then
                                Label1.Visible = False
                                PictureBox1.BackgroundImage = Nothing
                                Txt_Captch.Text = ""
                                Txt_Captch.Focus()
                                CaptcheckValue = 1
                                SessionState.ShowError("Enter Captcha Again")
                                Label1.Visible = True
                                Label3.Text = "Enter Captcha Text Again"
                                Label1.Text = "Please enter the new captcha shown above."
                                Return
                            End If
                        End If
                        If errorNode.InnerText <> "" Then
                            MessageBox.Show(errorNode.InnerText, "Captch Form")
                            Txt_Captch.Text = ""
                            Txt_Captch.Focus()
                            Return
                        End If
                        ' Attemps 0 leads to checkAttempt, and Attemps 1 leads straight to the
                        ' detail read.
                        If errorNode.InnerText = "" AndAlso Attemps = 0 Then
                            checkAttempt = True
                        ElseIf errorNode.InnerText = "" AndAlso Attemps = 1 Then
                            readDetails = True
                        End If
                    End If
                End If

                ' With stage 1 this either hands off or reloads; any other stage falls through to
                ' reading details.
                If checkAttempt Then
                    If CaptcheckValue = 1 Then
                        ' Without AllowEdit the tables are handed off as they stand, without
                        ' scraping, and the form is disposed.
                        If Not AppSettings.AllowEdit Then
                            PictureBox1.BackgroundImage = Nothing
                            IsPDS = False
                            AppSettings.SummaryTable = XBRLDataSet
                            AppSettings.DetailTable = RoleLabelDataset
                            Label1.Visible = False
                            frm_DetailsValue = False
                            AppSettings.AllowEdit = True
                            bw.Dispose()
                            Me.Dispose()
                            Return
                        End If
                        ' NextForm runs after this worker completes and loads the second captcha;
                        ' these state values route the next click to the stage-2 branch.
                        BackgroundWorker1.RunWorkerAsync()
                        SessionState.ShowError("Reloading Captcha")
                        CaptcheckValue = 2
                        Attemps = 1
                        IsPDS = True
                        Return
                    End If
                    readDetails = True
                End If

                ' Scraping uses the last table on the page for summary rows and the first table
                ' for label/value pairs.
                If readDetails Then
                    SessionState.ShowError("Loading Details ...")
                    Await Task.Delay(2000)
                    view_select(inputcin)
                    PictureBox1.BackgroundImage = Nothing
                    Label1.Visible = False
                    Await Task.Delay(3000)
                    Dim detailSource As Object = bw.GetBrowser().MainFrame.GetSourceAsync().Result
                    Dim detailDocument As Object = New HtmlAgilityPack.HtmlDocument()
                    ' Set before parsing so the state already shows that details were read, even
                    ' if parsing fails.
                    Attemps = 2
                    detailDocument.LoadHtml(detailSource)
                    Dim tables As Object = detailDocument.DocumentNode.SelectNodes("//table")
                    Dim tableCount As Integer = 0
                    If tables IsNot Nothing Then
                        tableCount = CInt(tables.Count)
                    End If
                    SessionState.ShowError("Table Count : " & tableCount)
                    Try
                        DatamapCode()
                        If tableCount > 0 Then
                            ' Each row needs at least five td cells; a row with none, such as a
                            ' header of th cells, makes SelectNodes return Nothing and throws. The
                            ' catch below then reports it, and rows added so far stay in the
                            ' table.
                            Dim table As HtmlNode = CType(detailDocument.DocumentNode.SelectNodes("//table")(tables.Count - 1), HtmlNode)
                            For Each rowNode As HtmlNode In table.SelectNodes(".//tr")
                                Dim cells As Object = rowNode.SelectNodes("td")
                                ' InnerText keeps entities as written, so &nbsp; is removed as
                                ' literal text.
                                Dim col1 As Object = cells(0).InnerText.Replace("&nbsp;", "").Trim()
                                Dim col2 As Object = cells(1).InnerText.Replace("&nbsp;", "").Trim()
                                Dim col3 As Object = cells(2).InnerText.Replace("&nbsp;", "").Trim()
                                Dim col4 As Object = cells(3).InnerText.Replace("&nbsp;", "").Trim()
                                Dim col5 As Object = cells(4).InnerText.Replace("&nbsp;", "").Trim()
                                XBRLRow = XBRLDataSet.NewRow()
                                ' The first column must parse as an integer, or the row throws.
                                XBRLRow("Lng_columns") = CInt(col1)
                                XBRLRow("Root_menu") = col2
                                XBRLRow("ParentName") = col3
                                XBRLRow("RoleID") = col4
                                XBRLDataSet.Rows.Add(XBRLRow)
                            Next

                            ' A single LabelRow collects every recognized label in the first
                            ' table, so one detail page yields one label row.
                            table = CType(detailDocument.DocumentNode.SelectNodes("//table")(0), HtmlNode)
                            LabelRow = RoleLabelDataset.NewRow()
                            For Each rowNode As HtmlNode In table.SelectNodes(".//tr")
                                Dim cells As Object = rowNode.SelectNodes("td")
                                ' The label cell is normalized and trimmed, like the value cell,
                                ' so surrounding spaces do not stop it from matching a Case.
                                Dim labelName As String = CStr(cells(0).InnerText).Normalize().Replace("&nbsp;", "").Trim()
                                Dim cellValue As String = CStr(cells(1).InnerText.Replace("&nbsp;", "").Trim())
                                ' Labels not listed here are ignored, and a repeated label
                                ' overwrites the earlier value.
                                Select Case labelName
                                    Case "Role ID"
                                        LabelRow("RoleID") = cellValue
                                    Case "Role URI"
                                        LabelRow("Role_URI") = cellValue
                                    Case "Label"
                                        ' Splits from the end on the last four pipes: Label_Text,
                                        ' Concept, ParentName and ParentSName come after them, and
                                        ' the role is everything before. Example: "r|T|C|P|S"
                                        ' gives pipes at 1, 3, 5 and 7, so role r, text T, concept
                                        ' C, parent P, short name S. With "a|b|T|C|P|S" the role
                                        ' is "a|b". Fewer than four pipes throws, and the whole
                                        ' string goes into LabelRole.
                                        Dim labelData As String = SessionState.GetNormalString(cellValue).ToString()
                                        Try
                                            Dim lastPos As Integer = labelData.LastIndexOf("|"c)
                                            Dim thirdPos As Integer = labelData.LastIndexOf("|"c, lastPos - 1)
                                            Dim secondPos As Integer = labelData.LastIndexOf("|"c, thirdPos - 1)
                                            Dim firstPos As Integer = labelData.LastIndexOf("|"c, secondPos - 1)
                                            Dim labelRole As String = labelData.Substring(0, firstPos).ToString()
                                            Dim labelValue As String = labelData.Substring(firstPos + 1, secondPos - firstPos - 1).ToString()
                                            Dim conceptValue As String = labelData.Substring(secondPos + 1, thirdPos - secondPos - 1).ToString()
                                            Dim parentValue As String = labelData.Substring(thirdPos + 1, lastPos - thirdPos - 1).ToString()
                                            Dim parentShort As String = labelData.Substring(lastPos + 1).ToString()
                                            LabelRow("Label_Text") = labelValue.ToString()
                                            LabelRow("Concept") = conceptValue.ToString()
                                            LabelRow("ParentName") = parentValue.ToString()
                                            LabelRow("ParentSName") = parentShort.ToString()
                                            LabelRow("LabelRole") = labelRole.ToString()
                                        Catch ex As Exception
                                            LabelRow("LabelRole") = labelData.ToString()
                                        End Try
                                    Case "Abstract Label"
                                        LabelRow("AbstractLabel") = cellValue
                                    Case "Enable"
                                        ' A non-numeric Enable or Order value throws to the outer
                                        ' catch, skipping Rows.Add, so no label row is kept.
                                        LabelRow("Mnu_Enable") = CDbl(cellValue)
                                    Case "Order"
                                        LabelRow("Mnu_Order") = CDbl(cellValue)
                                End Select
                            Next
                            RoleLabelDataset.Rows.Add(LabelRow)
                            SessionState.ShowError("Details Loaded")
                        End If
                    Catch ex As Exception
                        SessionState.ShowError("Read Details " & ex.Message)
                        Dim dlgResult As DialogResult = MessageBox.Show("Unable to read the details.", "Captch Form", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                    ' The hand-off runs whether or not parsing succeeded, so AppSettings may
                    ' receive partly filled or empty tables.
                    PictureBox1.BackgroundImage = Nothing
                    IsPDS = False
                    AppSettings.SummaryTable = XBRLDataSet
                    AppSettings.DetailTable = RoleLabelDataset
                    Label1.Visible = False
                    frm_DetailsValue = False
                    bw.Dispose()
                    Me.Dispose()
                End If
            End If
        Catch ex As Exception
            SessionState.ShowError("Btn_VerifyImage_Click" & ex.Message)
        End Try
    End Sub
#End Region

End Class
