Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml
Imports RemoteClass
Imports WebControlCS
Imports App

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

#Region "Ext Table"
    ''' <summary>
    ''' Opens a table window inside the MDI host, making sure that host exists and is visible first.
    ''' Any exception is swallowed, so a failed open shows nothing to the user.
    ''' </summary>
    Public Sub ExTable_Click(sender As Object, e As EventArgs) Handles ExTables.Click
        Try
            If FormRegistry.MdiForm Is Nothing Then
                FormRegistry.MdiForm = New frm_MDI()
                FormRegistry.MdiForm.WindowState = FormWindowState.Maximized
                FormRegistry.MdiForm.Show()
                OpenTableWindow(sender, e)
            ElseIf FormRegistry.MdiForm.Visible = False Then
                ' A hidden host is not shown again. A new frm_MDI replaces the reference in
                ' FormRegistry, so the table window docks into a window the user can see.
                FormRegistry.MdiForm = New frm_MDI()
                FormRegistry.MdiForm.WindowState = FormWindowState.Maximized
                FormRegistry.MdiForm.Show()
                OpenTableWindow(sender, e)
            Else
                ' The host already exists and is visible, so the table window goes straight into
                ' it.
                OpenTableWindow(sender, e)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The sender must be a ToolStripItem. Its Name is parsed with CDbl and then CInt, so "12.0"
    ''' gives 12, and its Tag carries the sheet name. A failed cast or parse is swallowed, and no
    ''' window appears.
    ''' </summary>
    Private Sub OpenTableWindow(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim TSit = CType(sender, ToolStripItem)
            Dim Form_Obj1 = New ReoGridForm()

            Form_Obj1.WindowState = FormWindowState.Maximized
            ' The third argument is 0 only when the cleaned Tag equals GISheetName.TagsN2N.
            ' Otherwise the Tag itself goes through CInt, which only works for numeric text. In
            ' both calls the second argument is the Tag with GISheetName.TableNotes removed.
            If CStr(SessionState.Clean(TSit.Tag)) = GISheetName.TagsN2N Then
                Form_Obj1.AddTables(CInt(CDbl(TSit.Name)), CStr(TSit.Tag).Replace(GISheetName.TableNotes, ""), 0, "")    'TagCode - Sheet Name-Entity Code
            Else
                Form_Obj1.AddTables(CInt(CDbl(TSit.Name)), CStr(TSit.Tag).Replace(GISheetName.TableNotes, ""), CInt(TSit.Tag), "")    'TagCode - Sheet Name-Entity Code
            End If

            ' Docking needs FormRegistry.MdiForm to be set, which ExTable_Click ensures before
            ' calling this method.
            Form_Obj1.Show(FormRegistry.MdiForm.DockPanel1)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when no network is available or when any step throws. Otherwise it returns the
    ''' CdkeyBlock result for XBRL.CDKeyFull, converted with CBool.
    ''' </summary>
    Private Function FetchCdKeyStatus() As Boolean
        SessionState.ShowError($"Module :{System.Reflection.MethodInfo.GetCurrentMethod().Name} - start")
        Dim doc1 As New System.Xml.XmlDataDocument()
        Dim _objFs = New Scripting.FileSystemObject()
        FetchCdKeyStatus = False
        If SessionState.NetIsAvailable() Then
            Try
                Dim authHeader As New com.lansavia.www.AuthHeader()
                authHeader.UserName = "your-user-name"
                authHeader.Password = "your-password"

                Dim SMService As New com.lansavia.www.Service1()
                Dim Server As String = ""
                Dim Port As Integer = 0
                Dim ProxyUser As String = ""
                Dim ProxyPassword As String = ""
                ' GetProxyDetail fills the four variables passed by reference. A proxy is attached
                ' only when the server text is non-empty and the port is positive, so a zero port
                ' means a direct connection.
                SessionState.GetProxyDetail(Application.StartupPath, Server, Port, ProxyUser, ProxyPassword)
                If Len(Server) > 0 And Port > 0 Then
                    Dim proxy As WebProxy
                    proxy = New WebProxy(Server, Port)

                    ' Explicit proxy credentials are used only when both the user and the password
                    ' are non-empty. Otherwise the default credentials of the running process are
                    ' sent.
                    If ProxyUser <> "" And ProxyPassword <> "" Then
                        Dim networkCredential As New NetworkCredential(ProxyUser, ProxyPassword)
                        proxy.Credentials = networkCredential
                    Else
                        proxy.Credentials = CredentialCache.DefaultCredentials
                    End If
                    SMService.Proxy = proxy
                End If
                SMService.AuthHeaderValue = authHeader
                ' The auth header must be set before this call, because it travels with the
                ' service request.
                FetchCdKeyStatus = CBool(SMService.CdkeyBlock(XBRL.CDKeyFull))
            Catch ex As Exception
                FetchCdKeyStatus = False
            End Try
        Else
            FetchCdKeyStatus = False
        End If
    End Function

    ''' <summary>
    ''' Downloads the data archive, then checks it by decrypting it and parsing the result as XML.
    ''' It returns a size value that starts at GI_IintialSize and grows by that same step on each
    ''' handled failure.
    ''' </summary>
    Private Function DownloadWithRetry() As Double
        Dim objweb1 = New WebClient()
        Dim ExitLoop As Boolean = False
        Dim dblSize As Double = GI_IintialSize     '150 kb
        Do
            Try
                ' The Data\XBRL folder is created when it is absent. The download itself is
                ' written under RptTmpltAsp, and DownloadFile needs that folder to exist already.
                If Not Directory.Exists(Application.StartupPath & "\Data\XBRL") Then
                    Dim dirInfo = Directory.CreateDirectory(Application.StartupPath & "\Data\XBRL")
                End If
                Dim doc1 As XmlDocument
                Try
                    objweb1.DownloadFile(WebLinkToDownLoadZIPFromServer, Application.StartupPath & "\RptTmpltAsp\download.zip")
                    objweb1 = Nothing
                Catch ex As Exception
                    ' A failed download ends the method at once with the base size, without
                    ' retrying.
                    Return GI_IintialSize
                End Try
                ' The old .xrb file is removed first, and a failed delete is ignored. The copy
                ' below overwrites the file in any case.
                If File.Exists(Application.StartupPath & "\RptTmpltAsp\XBRLData.xrb") Then
                    Try
                        File.Delete(Application.StartupPath & "\RptTmpltAsp\XBRLData.xrb")
                    Catch ex As Exception
                    End Try
                End If
                If File.Exists(Application.StartupPath & "\RptTmpltAsp\download.zip") Then
                    ' The downloaded archive is copied byte for byte under the .xrb name.
                    ' DecryptFile then reads it as an encrypted file; it is never unzipped.
                    File.Copy(Application.StartupPath & "\RptTmpltAsp\download.zip", Application.StartupPath & "\RptTmpltAsp\XBRLData.xrb", True)
                Else
                    ExitLoop = False
                End If
                doc1 = New XmlDocument()
                Try
                    ' Success depends only on whether the decrypted text parses as XML; the parsed
                    ' document is not kept. DecryptFile returns Nothing when it fails, and that
                    ' case also ends up in the handler below.
                    doc1.LoadXml(DecryptFile(Application.StartupPath & "\RptTmpltAsp\XBRLData.xrb", "CHANGEME"))
                    ExitLoop = True
                Catch ex As Exception
                    ' On the first failure dblSize still equals GI_IintialSize, so the loop
                    ' repeats. Once dblSize has grown past that value, the next failure ends the
                    ' loop. Either way the size grows by one step, for example from S to 2S.
                    If dblSize <= GI_IintialSize Then
                        ExitLoop = False
                    Else
                        ExitLoop = True
                    End If
                    dblSize = dblSize + GI_IintialSize     '150 kb
                End Try
            Catch ex As Exception
                ' Failures outside the download and parse steps, such as creating the folder or
                ' copying the file, follow the same grow-and-repeat rule.
                If dblSize <= GI_IintialSize Then
                    ExitLoop = False
                Else
                    ExitLoop = True
                End If
                dblSize = dblSize + GI_IintialSize
            End Try
        Loop Until ExitLoop
        Return dblSize
    End Function

    'Encrypt File
    Private Sub EncryptFile(ByVal sInputFilename As String, ByVal sOutputFilename As String, ByVal sKey As String)
        ' The key and the IV both come from the ASCII bytes of sKey. DES needs exactly 8 bytes, so
        ' a key of any other length makes the setter throw, and control goes to the handler.
        Try
            Dim fsInput As New FileStream(sInputFilename, FileMode.Open, FileAccess.Read)
            Dim fsEncrypted As New FileStream(sOutputFilename, FileMode.OpenOrCreate, FileAccess.Write)
            Dim DES As New System.Security.Cryptography.DESCryptoServiceProvider()

            DES.Key = ASCIIEncoding.ASCII.GetBytes(sKey)
            DES.IV = ASCIIEncoding.ASCII.GetBytes(sKey)

            Dim desencrypt As ICryptoTransform = DES.CreateEncryptor()

            Dim cryptostream As New CryptoStream(fsEncrypted, desencrypt, CryptoStreamMode.Write)

            ' The array's upper bound is Length - 1, so the buffer holds the whole file, which is
            ' read in one call. An empty file gives a zero-length buffer and only a padding block
            ' in the output.
            Dim bytearrayinput(CInt(fsInput.Length - 1)) As Byte

            fsInput.Read(bytearrayinput, 0, bytearrayinput.Length)

            cryptostream.Write(bytearrayinput, 0, bytearrayinput.Length)

            ' Closing the crypto stream writes the final padded block. Without that close, the
            ' output would be cut short at the last full block.
            cryptostream.Close()

            fsInput.Close()

            fsEncrypted.Close()
        Catch ex As Exception
            ' On failure, paths built from StartupPath, sInputFilename and a folder name are
            ' deleted if they exist as files. Errors during these deletes are ignored.
            If File.Exists(Application.StartupPath & sInputFilename & "\ReportData") Then
                Try
                    File.Delete(Application.StartupPath & sInputFilename & "\ReportData")
                Catch ex1 As Exception
                End Try

            End If
            If File.Exists(Application.StartupPath & sInputFilename & "\RptTmpltAsp") Then
                Try
                    File.Delete(Application.StartupPath & sInputFilename & "\RptTmpltAsp")
                Catch ex2 As Exception
                End Try

            End If
        End Try
    End Sub

    'Decrypt File
    Public Function DecryptFile(ByVal sInputFilename As String,
    ByVal sKey As String) As String
        ' fsread is declared outside the Try so that the Finally block can close it. Any failure
        ' makes the function return Nothing, because the Catch has no Return of its own.
        Dim fsread As FileStream = Nothing
        Try
            Dim DES As New System.Security.Cryptography.DESCryptoServiceProvider()

            ' The key and IV must be derived the same way as in EncryptFile, or the padding check
            ' fails while reading.
            DES.Key = ASCIIEncoding.ASCII.GetBytes(sKey)
            DES.IV = ASCIIEncoding.ASCII.GetBytes(sKey)
            fsread = New FileStream(sInputFilename,
            FileMode.Open,
            FileAccess.Read)

            Dim desdecrypt As ICryptoTransform = DES.CreateDecryptor()

            Dim cryptostreamDecr As New CryptoStream(fsread,
            desdecrypt,
            CryptoStreamMode.Read)

            ' ReadToEnd drains the whole decrypted stream before Finally closes fsread, so the
            ' text is complete when it is returned.
            Return New StreamReader(cryptostreamDecr).ReadToEnd
        Catch ex As Exception
        Finally
            If fsread IsNot Nothing Then fsread.Close()
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Starts a backup through StartBackup when the action is clicked.
    ''' </summary>
    Private Sub OnActionClick(sender As Object, e As EventArgs)
        StartBackup()
    End Sub

    ''' <summary>
    ''' Closing works in two modes chosen by AppSettings.IsEnabled. When it is off, the user must
    ''' confirm, and answering No cancels the close. When it is on, the flag and the session fields
    ''' are reset, and connections are closed without asking.
    ''' </summary>
    Private Sub OnFormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If Not AppSettings.IsEnabled Then
                If MessageBox.Show(LNG_frm_Main_CloseFrmTitle, mci_INFO, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    AppSettings.WaitForm = New frm_wait()
                    AppSettings.WaitForm.Show()
                    ' DoEvents lets the wait form paint before the child forms start closing and
                    ' block the UI.
                    Application.DoEvents()
                    ' Only visible MDI children are closed. Each child's error is ignored, so one
                    ' failing form does not stop the others from closing.
                    For Each f As Form In Me.MdiChildren
                        If f.Visible Then
                            Try
                                f.Close()
                            Catch ex As Exception
                            End Try
                        End If
                    Next
                    ' When RowHeight converts to 1, the user is asked before ProcessBackup runs.
                    ' Any other value runs the backup without asking. Text that is not numeric
                    ' makes CDbl throw, and the outer handler takes over.
                    If CDbl(AppSettings.RowHeight) = 1 Then
                        If MessageBox.Show(LNG_frm_Main_SaveBrowser, mci_INFO, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                            ProcessBackup("")
                        End If
                    Else
                        ProcessBackup("")
                    End If
                    ' Connections are closed only after the backup step has finished.
                    _remoteServer.CloseConnections("")
                    AppSettings.WaitForm.Close()
                    AppSettings.ImportData = Nothing
                    AppSettings.ExportData = Nothing
                    AppSettings.DraftData = Nothing
                    GC.Collect()
                    SessionState.ShowError("Application exit")
                Else
                    e.Cancel = True
                End If
            Else
                AppSettings.IsEnabled = False
                AppSettings.GroupName = ""
                AppSettings.InputFile = ""
                SessionState.ShowError("Application closed")
                _remoteServer.CloseConnections("")
            End If
            ' Idle time is added on every path that reaches this line, including a close the user
            ' cancelled.
            If _lastActivity.HasValue Then
                _idleDuration += Now - _lastActivity.Value
            End If
        Catch ex As Exception
            _remoteServer.CloseConnections("")
            AppSettings.WaitForm.Close()
            SessionState.ShowError("frm_Main: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The local id is ExportPath plus the rounded difference between the current date number and
    ''' ImportPath. For example, 100 + Round(45000.6 - 44990) = 111, which gives the query text
    ''' "ITS111FRW".
    ''' </summary>
    Private Sub ExecuteStatusQuery()
        Dim intLocalId As Double = CDbl(AppSettings.ExportPath) + Math.Round(CDbl(UtilHelper.DateTimeToNumber(Now)) - CDbl(AppSettings.ImportPath))
        Try
            ' The message appears only when the result is not positive and LastMessage is
            ' non-empty. A conversion error is swallowed without any message.
            If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, "ITS" & intLocalId.ToString() & "FRW", AppSettings.LastMessage)) > 0 Or AppSettings.LastMessage = "") Then
                Dim result = MessageBox.Show(AppSettings.LastMessage)
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' The ElseIf chain takes the first combination that matches, so Ctrl+Shift+E is tested before
    ''' plain Ctrl+E and opens a form through OnOpenFormClick.
    ''' </summary>
    Public Sub frm_Main_KeyDown(sender As Object,
                                 e As KeyEventArgs) Handles Me.KeyDown
        If e.Control And e.Shift And e.KeyCode = Keys.C Then
            ' GI_CurrentName and GI_CurrentDefault are compared with CategoryName right after this
            ' call, and that comparison picks freeze status text 1 or 0.
            SessionState.GetCurrentTagCodeandScheme(0, GI_SchName, GI_CurrentTemplate, GI_CurrentName, GI_CurrentDefault, "")
            If AppSettings.CategoryName = GI_CurrentName Then
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & GI_DBNameSignature1, Application.StartupPath, 0)
                Dim strAllGood_Freeze As String = LNG_Execute_Freeze_Status_1_2017
                ' The message box and the early exit happen only when the call result and the
                ' empty-message test together convert to False.
                If Not CBool(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strAllGood_Freeze, AppSettings.LastMessage) Or CStr(AppSettings.LastMessage) = "") Then
                    Dim result = MessageBox.Show(AppSettings.LastMessage)
                    Exit Sub
                End If
            ElseIf AppSettings.CategoryName = GI_CurrentDefault Then
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & GI_DBNameSignature1, Application.StartupPath, 0)
                Dim strAllGood_Freeze As String = LNG_Execute_Freeze_Status_0_2017
                If Not CBool(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strAllGood_Freeze, AppSettings.LastMessage) Or CStr(AppSettings.LastMessage) = "") Then
                    Dim result = MessageBox.Show(AppSettings.LastMessage)
                    Exit Sub
                End If
            End If
        ElseIf e.Control And e.KeyCode = Keys.E And e.Shift Then
            OnOpenFormClick(Nothing, Nothing)
            Exit Sub

        ElseIf e.Control And e.KeyCode = Keys.E Then
            Try
                Dim frm_ErrorLocato = New frm_ErrorLocator()
                frm_ErrorLocato.WindowState = FormWindowState.Maximized
                ' The clipboard text is split on backslashes, and Split returns at least one
                ' element even for empty text. The last segment, usually a file name, decides
                ' whether the segments are passed on or Nothing is passed.
                Dim strcm1 As String = Clipboard.GetText()
                Dim s = strcm1.Split("\"c)
                If s.Count > 0 Then
                    Dim sName = CStr(s(s.Length - 1))
                    If sName.Contains(LNG_CSVoucher) Then
                        frm_ErrorLocato.FillListView(s)
                    Else
                        frm_ErrorLocato.FillListView(Nothing)
                    End If
                Else
                    frm_ErrorLocato.FillListView(Nothing)
                End If

                frm_ErrorLocato.Show()
            Catch ex As Exception
            End Try
        ElseIf e.Control And e.KeyCode = Keys.Oemplus Then
            ' Ctrl+= acts only for these two encodings. A visible selection form is brought to the
            ' front instead of opening a second one.
            If AppSettings.Encoding = LNG_TenXBRLK_1_2017 Or AppSettings.Encoding = LNG_TenXBRLK_1 Then
                If FormRegistry.NewSelectNodeNew2017Form Is Nothing OrElse FormRegistry.NewSelectNodeNew2017Form.Visible = False Then
                    FormRegistry.NewSelectNodeNew2017Form = New Frm_NewSelectNodeNew2017()
                    FormRegistry.NewSelectNodeNew2017Form.SendOption(ds_AllTables, Clipboard.GetText(), ds_AllTables.Tables(0), True, 1)
                    FormRegistry.NewSelectNodeNew2017Form.Show()
                    Exit Sub
                Else
                    FormRegistry.NewSelectNodeNew2017Form.BringToFront()
                    Dim x As Boolean = FormRegistry.NewSelectNodeNew2017Form.Focus()
                    Exit Sub
                End If
            End If
        ElseIf e.Alt And e.KeyCode = Keys.F11 Then
            Try
                ' After the modal year dialog closes, IsEnabled is cleared if it was set.
                ' Otherwise ResetTablesView hides ExTables and starts tmr_Start.
                GetFinacialYr(Me)
                FormRegistry.SelectYearForm = New Frm_SelectYear()
                FormRegistry.SelectYearForm.SendOption()
                FormRegistry.SelectYearForm.TopMost = True
                Dim frmYR = FormRegistry.SelectYearForm.ShowDialog()
                If AppSettings.IsEnabled Then
                    AppSettings.IsEnabled = False
                Else
                    ResetTablesView(Nothing, Nothing)
                End If
                Me.Visible = True
            Catch ex As Exception
            End Try
        ElseIf e.Alt And e.KeyCode = Keys.F12 Then
            Try
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & GI_DBNameSignature1, Application.StartupPath, 0)
                ' The year list arrives as compressed bytes and is unpacked into a DataTable for
                ' the period dialog. The query text is LNG_HSLSIC followed by DefaultDateFormat.
                Dim ds As Byte() = _remoteServer.GetDataTableNew(AppSettings.ReportSubtitle, LNG_HSLSIC & AppSettings.DefaultDateFormat, AppSettings.LastMessage)
                Dim dt_Year As DataTable
                Dim tableLength As Integer = 0
                dt_Year = DataSetCodec.DecompressDataTable(ds, tableLength)

                Dim FrmPrio = New frm_Period()
                FrmPrio.StartPosition = FormStartPosition.CenterScreen
                FrmPrio.SendOption(dt_Year)
                Dim frmYR = FrmPrio.ShowDialog()

                ' PyTimer starts after the dialog closes, except when the encoding is
                ' LNG_RE_X_1_2015.
                If AppSettings.Encoding <> LNG_RE_X_1_2015 Then
                    PyTimer.Enabled = True
                End If
            Catch ex As Exception
            End Try

        ElseIf e.Shift And e.Control And e.KeyCode = Keys.F3 Then

            FormRegistry.MandatoryElementForm = New Frm_MandatoryElement()
            Dim result = FormRegistry.MandatoryElementForm.ShowDialog()
            Exit Sub

        ElseIf e.Shift And e.Control And e.KeyCode = Keys.F5 Then

            ' Copies the chosen file's filtered text to MyDocuments under
            ' LNG_TempBackUpFolderName, using the file's base name with .xml added. For example,
            ' Report1.txt is written as Report1.xml.
            Dim flDialog = New OpenFileDialog()
            If flDialog.ShowDialog() = DialogResult.OK Then
                Dim projectFolder As Object = flDialog.FileName
                If projectFolder <> "" Then
                    Dim headerRTFolder As Object = Path.GetFileNameWithoutExtension(CStr(projectFolder)) & ".xml"
                    Dim headerRTFolderPath As String = String.Format("{0}\{1}\{2}", Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), LNG_TempBackUpFolderName, headerRTFolder)
                    Dim fileText As String = File.ReadAllText(CStr(projectFolder))
                    Dim strXml As String = FilterAllowedCharacters(fileText)

                    File.WriteAllText(CStr(headerRTFolderPath), strXml)
                    Dim result = MessageBox.Show(LNG_ShowMessage, "Information")
                    Exit Sub
                End If
            End If
        ElseIf e.Control And e.Shift And e.KeyCode = Keys.E Then

            Dim _conn As OleDbConnection = Nothing
            LoadDataTables(_conn)
            Exit Sub

        ElseIf e.Control And e.Shift And e.KeyCode = Keys.OemQuestion Then

            ' Shows the last-used-company dialog modally; its result is not used.
            Dim lastUsedCompanyForm = New Frm_LastUsedCompany()
            lastUsedCompanyForm.StartPosition = FormStartPosition.CenterScreen
            Dim frmYR = lastUsedCompanyForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Keeps only '-', '_', '.', digits and ASCII letters. For example, "A b_1.x!" becomes
    ''' "Ab_1.x", and Nothing or empty input gives an empty string. When an exception occurs, a
    ''' message is shown and Nothing is returned.
    ''' </summary>
    Private Function FilterAllowedCharacters(projectFolder As String) As String
        FilterAllowedCharacters = Nothing
        Try
            Dim r As New StringBuilder()

            If projectFolder Is Nothing Then
                Return String.Empty
            End If
            If String.Empty = projectFolder Then
                Return String.Empty
            End If
            Dim i As System.Int32

            Dim lastIndex As Integer = Len(projectFolder) - 1
            For ctr As Integer = 0 To lastIndex Step 1
                i = AscW(projectFolder(ctr))
                ' The codes are 45 '-', 95 '_', 46 '.', 48 to 57 for digits, 65 to 90 for
                ' uppercase and 97 to 122 for lowercase letters.
                If (i = 45) OrElse (i = 95) OrElse (i = 46) OrElse ((i >= 48) AndAlso (i <= 57)) OrElse
                    ((i >= 65) AndAlso (i <= 90)) OrElse ((i >= 97) AndAlso (i <= 122)) Then
                    r.Append(ChrW(i))
                End If
            Next

            Return r.ToString()
        Catch ex As Exception
            Dim result = MsgBox(LNG_EpiroteRun & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>
    ''' Runs on form Load and again after the Alt+F11 dialog. It hides ExTables and turns on
    ''' tmr_Start.
    ''' </summary>
    Private Sub ResetTablesView(sender As Object, e As EventArgs) Handles MyBase.Load
        ExTables.Visible = False
        tmr_Start.Enabled = True
    End Sub

    ''' <summary>
    ''' BackgroundWorker DoWork handler. LastMessage is cleared first, so a message shown on failure
    ''' comes only from this run. _busyCount becomes 1 when the scalar is positive and 0 otherwise.
    ''' </summary>
    Private Sub ResolveStatus(ByVal sender As Object,
        ByVal e As System.ComponentModel.DoWorkEventArgs)
        AppSettings.LastMessage = ""
        Try
            If QueryScalarValue() > 0 Then
                _busyCount = 1
            Else
                _busyCount = 0
            End If
        Catch ex As Exception
            Dim result = MessageBox.Show(AppSettings.LastMessage, mci_INFO, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Starts tmr_main when the worker finishes. Because ResolveStatus catches its own errors, this
    ''' also happens after a failed query.
    ''' </summary>
    Private Sub OnDataCheckCompleted(ByVal sender As Object,
                                            ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        tmr_main.Start()   ' Start the timer.
    End Sub
    ''' <summary>
    ''' Enables the main menu items. TagNotes is also made visible, and it is the only item whose
    ''' visibility changes here.
    ''' </summary>
    Public Sub EnableMenu()
        GenerateToolStripMenuItem.Enabled = True
        Tuples.Enabled = True
        ImportNewExcelToolStripMenuItem.Enabled = True
        MasterToolStripMenuItem.Enabled = True
        TagToolStripMenuItem.Enabled = True
        TagNotesToolStripMenuItem.Enabled = True
        TagNotesToolStripMenuItem.Visible = True
        FixedAssetsToolStripMenuItem.Enabled = True
        ToolStripMenuItemUtilities.Enabled = True
    End Sub
End Class
