' Runs the splash form's startup work: it clears and rebuilds working folders, checks activation
' and single-instance rules, and runs a license check on the bkw_Registration background worker.
' That worker first tries an online license-period query when the network is available. If the
' network is down, or the reply asks for it, or the query fails, it falls back to a local path
' that increments a counter kept in TaxAct.App_Version and reads License.txt. Results reach the
' rest of the form through AppSettings.Rate, tmr_Exit and the _exitRequested flag, which
' OnRegistrationCheckCompleted reads to arm tmr_Registration. StartupSequence, the Load handler,
' fixes the order: cleanup, then folders, then activation checks, then the update check, and only
' then bkw_Start.
Imports BSXBRL.Cls_Common
Imports System.IO
Imports System.Net
Imports System.ComponentModel
Imports App
Partial Public Class Frm_Splash
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to True once the online check reaches the license-period call, and not reset anywhere in
    ''' this file.
    ''' </summary>
    Private DevMode As Boolean

    ''' <summary>
    ''' Background work for the license check. Control jumps between two labelled blocks.
    ''' StartActivation is the online path and runs first when the network is up. CheckOffline is
    ''' the local path: it is reached directly when offline, when the service answers 2, or when the
    ''' online block throws. The Exit Sub between the blocks keeps the offline block from falling
    ''' through into the online one.
    ''' </summary>
    Private Sub RegistrationWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bkw_Registration.DoWork
        Dim myDataSet As DataSet
        Dim intval As Integer
        Dim iss_val As Double
        Dim upSyncCountData As Integer
        Dim mydata As DataSet
        Dim RemoteServer As New RemoteClass.RemoteServer
        Try
            Dim Registration As String = XBRL.RegistrationID
            Dim CDKey As String = XBRL.CDKeyFull
            If SessionState.IsNetAvailable() Then
                GoTo StartActivation
            End If
CheckOffline:
            ' The local path does anything only when the key is activated for all years; otherwise
            ' the worker ends with no change.
            If XBRL.IsActivatedForAllYears = True Then
                SessionState.ShowError("CDKEY in Activation check")
                If File.Exists(AppPath & "License.txt") Then
                    'load Activation file and set date
                    SessionState.ShowError("File Exist    ")
                    Try
                        ' The license value is converted through CStr and CDbl into
                        ' AppSettings.Rate; any failure to read, parse or convert the file leaves
                        ' the fixed fallback 20170401 and logs the message.
                        AppSettings.Rate = CDbl(CStr(LoadLicDate(File.ReadAllText(AppPath & "License.txt"))))
                    Catch ex As Exception
                        AppSettings.Rate = 20170401
                        SessionState.ShowError("load date failed from File  : " & ex.Message)
                    End Try
                Else
                    SessionState.ShowError("File Not Exist    ")
                End If

                Dim sReturnVal As String
                Dim sDbName As String = "BrasatiaSoft"
                Dim sDbPath As String = AppPath & "Data\" & sDbName
                Dim sConnString As String = "Data Source=" & sDbPath
                RemoteServer.InitialiseConn(AppSettings.Connection, sConnString, AppPath, 0)
                RemoteServer.GetDataSet(AppSettings.Connection, "Select App_Version,Dev_Version From TaxAct", AppSettings.ConnectionStatus, myDataSet, "TaxAct")
                If myDataSet IsNot Nothing Then
                    If myDataSet.Tables("TaxAct") IsNot Nothing Then
                        If myDataSet.Tables("TaxAct").Rows.Count > 0 Then
                            ' Both columns go through SessionState.Clean before conversion. If the
                            ' table is missing or empty, intval and iss_val stay 0.
                            intval = CInt(CDbl(SessionState.Clean(myDataSet.Tables("TaxAct").Rows(0)("Dev_Version"))))
                            iss_val = CDbl(SessionState.Clean(myDataSet.Tables("TaxAct").Rows(0)("App_Version")))
                        End If
                    End If
                End If
                ' Each offline run raises the stored counter by one. For example, App_Version 4
                ' becomes 5 here and 5 is written back; an empty table gives 0 + 1 = 1.
                iss_val = iss_val + 1
                SessionState.ShowError("Exp date in crashlog  :  " & iss_val.ToString())
                sReturnVal = ""
                If intval > 0 Then
                    ' Dev_Version is written back only when it was positive, so a zero or missing
                    ' value is never stored.
                    sReturnVal = "Update TaxAct Set App_Version='" & iss_val & "',Dev_Version=" & intval
                Else
                    sReturnVal = "Update TaxAct Set App_Version='" & iss_val & "'"
                End If

                ' A message box with the connection status appears only when the update affected
                ' no rows and a status text came back.
                If Not (CInt(RemoteServer.ExecuteNonQueryNew(AppSettings.Connection, sReturnVal, AppSettings.ConnectionStatus, Nothing)) > 0 Or AppSettings.ConnectionStatus = "") Then
                    Dim res As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                End If
                ' Once the counter reaches _licenseThreshold, the exit timer is started and the
                ' registration dialog, showing the key and registration ID, is shown modally.
                If iss_val >= _licenseThreshold Then
                    tmr_Exit.Enabled = True
                    Dim dlg As New frm_RegNetAvailable
                    dlg.lbl_CDKey.Text = CDKey
                    dlg.lbl_RedID.Text = Registration
                    Dim re0 As DialogResult = dlg.ShowDialog()
                End If
            End If
            Exit Sub
StartActivation:
            Try
                SessionState.ShowError("Activation Started")
                Dim at As New com.lansavia.www.AuthHeader
                at.UserName = "YOUR_USERNAME"
                at.Password = "YOUR_PASSWORD"
                Dim ws As New com.lansavia.www.Service1

                Dim ipaddr As String = ""
                Dim ipport As Integer = 0
                Dim ipuser As String = ""
                Dim ippw As String = ""

                SessionState.GetProxyServer(AppPath, ipaddr, ipport, ipuser, ippw)
                If Len(ipaddr) > 0 And ipport > 0 Then
                    Dim p As New WebProxy("http://" & ipaddr & ":" & ipport)
                    ' Explicit credentials are used only when both user and password are
                    ' non-empty; otherwise the process's default credentials go to the proxy.
                    If ipuser <> "" And ippw <> "" Then
                        Dim cred As New NetworkCredential(ipuser, ippw)
                        p.Credentials = cred
                    Else
                        p.Credentials = CredentialCache.DefaultCredentials
                    End If
                    ws.Proxy = p
                End If
                SessionState.ShowError("CDKey working here" & CDKey)
                DevMode = True
                ws.AuthHeaderValue = at
                ' The key is encrypted before it is sent, and the reply is decrypted and read as a
                ' Double. A reply that does not decrypt or parse throws, and the outer catch sends
                ' control to the offline path.
                Dim si As String = ws.CheckLicPeriod(Encrypt(CDKey, "YOUR_ENCRYPTION_KEY"))
                SessionState.ShowError("Log Return   " & si)
                Dim iss As Double = CDbl(Decrypt(si, "YOUR_ENCRYPTION_KEY"))
                SessionState.ShowError("exp date in activation   :  iss   " & iss.ToString())
                ' The reply is dispatched on its value: 0 shows the expiry dialog, 1 loads the
                ' date from License.txt, and 2 goes to the offline path. Any other number is
                ' stored as the rate, followed by a reset and an exit request.
                If iss = 0 Then
                    Try
                        ' The flag file is written in the application folder and in the common
                        ' application data folder, each only if absent. A failure at either
                        ' location is ignored so the other is still tried.
                        If Not File.Exists(AppPath & "Activated.Flag") Then
                            Try
                                Dim sw As FileStream = File.OpenWrite(AppPath & "Activated.Flag")
                            Catch ex As Exception
                            End Try
                        End If
                        If Not File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Activated.Flag") Then
                            Try
                                Dim sw As FileStream = File.OpenWrite(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Activated.Flag")
                            Catch ex As Exception
                            End Try
                        End If
                        RemoteServer.CreateFlagFiles()
                    Catch ex As Exception
                    End Try
                    ' The exit timer is armed before the modal expiry dialog opens.
                    tmr_Exit.Enabled = True
                    Dim dlg As New frmRegExpire
                    dlg.lbl_CDKey.Text = CDKey
                    dlg.lbl_RedID.Text = Registration
                    dlg.lbl_Msg.Text = "Your License is Expired." & vbCrLf & "Please Renew your Software Usage."
                    Dim re0 As DialogResult = dlg.ShowDialog()
                ElseIf iss = 1 Then
                    SessionState.ShowError("Activation success")
                    SessionState.ShowError("DestFile  :   ")
                    Try
                        AppSettings.Rate = CDbl(CStr(LoadLicDate(File.ReadAllText(AppPath & "License.txt"))))
                    Catch ex As Exception
                        AppSettings.Rate = 20170401
                        SessionState.ShowError("Write date failed        : " & ex.Message)
                    End Try
                ElseIf iss = 2 Then
                    GoTo CheckOffline
                Else
                    ' The returned number itself becomes AppSettings.Rate and is appended as a
                    ' line to crslog.txt. For example, a reply of 20250331 is stored unchanged.
                    AppSettings.Rate = iss
                    Try
                        Dim fw2 As StreamWriter = New StreamWriter(AppPath & "crslog.txt", True)
                        fw2.WriteLine(AppSettings.Rate.ToString())
                        fw2.Flush()
                        fw2.Close()
                    Catch ex As Exception
                    End Try
                    ' Every activation flag this worker creates is removed here: both local files
                    ' and whatever RemoteServer.DeleteFlagFiles handles.
                    If File.Exists(AppPath & "Activated.Flag") Then
                        Try
                            File.Delete(AppPath & "Activated.Flag")
                        Catch ex As Exception
                        End Try
                    End If
                    If File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Activated.Flag") Then
                        Try
                            File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Activated.Flag")
                        Catch ex As Exception
                        End Try
                    End If

                    RemoteServer.DeleteFlagFiles()

                    Dim strDbName As String
                    Dim strDbPath As String
                    Dim strGetConn As String
                    Dim strsetConn As String
                    strDbName = "BrasatiaSoft"
                    strDbPath = AppPath & "Data\" & strDbName
                    strGetConn = "Data Source=" & strDbPath
                    RemoteServer.InitialiseConn(AppSettings.Connection, strGetConn, AppPath, 0)
                    RemoteServer.GetDataSet(AppSettings.Connection, "Select App_Version,Dev_Version From TaxAct", AppSettings.ConnectionStatus, mydata, "TaxAct")
                    If mydata IsNot Nothing Then
                        If mydata.Tables("TaxAct") IsNot Nothing Then
                            If mydata.Tables("TaxAct").Rows.Count > 0 Then
                                upSyncCountData = CInt(CDbl(SessionState.Clean(mydata.Tables("TaxAct").Rows(0)("Dev_Version"))))
                            End If
                        End If
                    End If
                    ' App_Version is cleared to an empty string, which resets the counter the
                    ' offline path increments.
                    strsetConn = ""
                    If upSyncCountData > 0 Then
                        strsetConn = "Update TaxAct Set App_Version=''"
                    Else
                        strsetConn = "Update TaxAct Set App_Version=''"
                    End If
                    If Not (CInt(RemoteServer.ExecuteNonQueryNew(AppSettings.Connection, strsetConn, AppSettings.ConnectionStatus, Nothing)) > 0 Or AppSettings.ConnectionStatus <> "") Then
                        Dim res As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                    ' Read by OnRegistrationCheckCompleted after the worker finishes.
                    _exitRequested = True
                End If
            Catch ex As Exception
                ' Any failure in the online path, including a web service or decryption error, is
                ' logged and handled as if the machine were offline.
                SessionState.ShowError("Activation error: " & ex.Message)
                GoTo CheckOffline
            End Try
        Catch ex As Exception
            SessionState.ShowError("New ex  : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when bkw_Registration finishes. It always marks the check as done, and it arms
    ''' tmr_Registration to fire after one second only when the worker set _exitRequested.
    ''' </summary>
    Private Sub OnRegistrationCheckCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bkw_Registration.RunWorkerCompleted
        _registrationChecked = True
        If _exitRequested Then
            tmr_Registration.Interval = 1000
            tmr_Registration.Enabled = True
        End If
    End Sub

    Private Function ComputeDefaultValue(ByVal jour1 As String, ByVal jour2 As String) As Double
        Return 0
    End Function

    ''' <summary>
    ''' Removes cached and generated folders before startup. It deletes three fixed subfolders, then
    ''' top-level folders that match the pattern and contain one of the listed tokens, then Cache.
    ''' Each deletion in the two loops has its own catch, so one locked folder does not stop the
    ''' rest. A failure deleting Cache, or listing the folders, skips to the outer catch.
    ''' SessionState.ErrorLog runs in every case.
    ''' </summary>
    Private Sub CleanupTempFiles()
        Dim alldirectories() As String = Nothing
        Try
            alldirectories = New String() {AppPath & "LibraryOnline", AppPath & "Bin", AppPath & "DCT"}
            For count As Integer = 0 To alldirectories.Length - 1
                Try
                    If Directory.Exists(alldirectories(count)) Then
                        Directory.Delete(alldirectories(count), True)
                    End If
                Catch ex As Exception
                    SessionState.ShowError("First Directory.Delete   : " & ex.Message)
                End Try
            Next
            ' Only direct children of AppPath whose names match BSE_*XBRL_*_* are listed; deeper
            ' folders are not searched.
            alldirectories = Directory.GetDirectories(AppPath, "BSE_*XBRL_*_*", SearchOption.TopDirectoryOnly)
            SessionState.LogCount(0, alldirectories.Length)
            For count As Integer = 0 To alldirectories.Length - 1
                SessionState.ToStr("Step 101 - Its Step 101 Step : ", 0, 0)
                Try
                    ' Each token is a case-sensitive substring test on the whole normalized path,
                    ' not only the folder name. VB's And and Or evaluate every operand, so
                    ' Normalize runs once per token for each folder.
                    If Directory.Exists(alldirectories(count)) And
                        (TextNormalizer.Normalize(alldirectories(count)).Contains("LibraryOnline") Or
                         TextNormalizer.Normalize(alldirectories(count)).Contains("Bin") Or
                         TextNormalizer.Normalize(alldirectories(count)).Contains("DCT") Or
                         TextNormalizer.Normalize(alldirectories(count)).Contains("Samples") Or
                         TextNormalizer.Normalize(alldirectories(count)).Contains("RTXBRL") Or
                         TextNormalizer.Normalize(alldirectories(count)).Contains("Setting") Or
                         TextNormalizer.Normalize(alldirectories(count)).Contains("SS")) Then
                        Directory.Delete(alldirectories(count), True)
                    End If
                Catch ex As Exception
                    SessionState.ShowError("Second Directory.Delete   : " & ex.Message)
                End Try
            Next
            If Directory.Exists(AppPath & "Cache") Then
                Directory.Delete(AppPath & "Cache", True)
            End If
        Catch ex As Exception
            SessionState.ShowError("Third Directory.Delete   : " & ex.Message)
        End Try
        SessionState.ErrorLog()
    End Sub

    ''' <summary>
    ''' Form Load handler. The first Try covers cleanup, folder setup, activation and restore
    ''' handling, and its empty catch hides any failure there. The second Try still runs culture,
    ''' update and background start afterwards. Cleanup must come before CreateFolderStructure so
    ''' the folders it rebuilds are not deleted again.
    ''' </summary>
    Private Sub StartupSequence(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            CleanupTempFiles()
            FormRegistry.SplashForm = Me
            SessionState.ShowError("Splash Start")
            LoadAssemblyInfo()
            CreateFolderStructure()
            SessionState.ShowError("Step - 4")
            CheckRegistration()
            _progressValue = _progressValue + _progressStep
            ProgressBar1.Value = _progressValue
            ' When activation cannot be determined, the user is told to register and the process
            ' stops with End before any system or restore work.
            If Not DetermineActivation() Then
                Dim msgd As DialogResult = MessageBox.Show("Please register the software and reactivate BSE XBRL")
                End
            End If
            ' Element 1 is checked for a RESTORE marker, element 0 is passed to the update
            ' extraction, and element 2 becomes ReStoreCompMulti. A shorter array throws inside
            ' the first Try and skips the rest of that block.
            Dim sysCount() As String = GetSysDetProcessorID()
            _progressValue = _progressValue + _progressStep
            ProgressBar1.Value = _progressValue
            If CStr(SessionState.Clean(sysCount(1))) <> "" And TextNormalizer.Normalize(CStr(SessionState.Clean(sysCount(1)))).Contains("RESTORE") Then
                ' A restore request is refused while another copy is running. Only the private
                ' edition runs the activation check and update extraction, behind a wait form that
                ' is closed even if extraction throws.
                If CheckInstance() Then
                    Dim result02 As MsgBoxResult = MsgBox("Already one instance of BSE XBRL is running." & vbCrLf & "Please close the already opened instance.", MsgBoxStyle.OkOnly)
                    End
                ElseIf XBRL.Type = XbrlEnums.XbrlType.PrivateXbrl Then
                    If Not isSoftwareActivated() Then
                        Dim result03 As MsgBoxResult = MsgBox("The software could not be activated. Please reactivate BSE XBRL.", MsgBoxStyle.OkOnly)
                        End
                    End If
                    AppSettings.WaitForm = New frm_wait()
                    AppSettings.WaitForm.Show()
                    Try
                        ExtractAndApplyUpdate(sysCount(0))
                    Catch ex As Exception
                    End Try
                    AppSettings.WaitForm.Close()
                ElseIf XBRL.Type = XbrlEnums.XbrlType.PrivateXbrlFromWeb Then
                    ReStoreCompMulti = sysCount(2)
                End If
            End If
        Catch ex As Exception
        End Try
        Try
            ApplyCulture()
            ' When an update is required, LiveUpdate.exe is started hidden with /update and this
            ' process always ends, whether or not the start succeeded.
            If IsUpdateRequired() Then
                Try
                    Dim pcs As Process = New Process()
                    pcs.StartInfo.FileName = AppPath & "LiveUpdate.exe"
                    pcs.StartInfo.Arguments = "/update"
                    pcs.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                    Dim ret As Boolean = pcs.Start()
                Catch ex As Exception
                    Dim res As DialogResult = MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
                End
            End If
            MoveFiles()
            SessionState.ShowError("BackupRtData_Start")
            ' The background start work and Timer1 begin only after the update check has passed
            ' without ending the process.
            bkw_Start.RunWorkerAsync()
            Timer1.Enabled = True
            Panel1.Visible = True
            lbl_version.Text = "Version " & AppSettings.LiveUpdateVersion.ToString() & "." & AppSettings.LiveUpdateBuild.ToString()
        Catch ex As Exception
            SessionState.ShowError("backupwin.BackupRtData_Start  : " & ex.Message)
            SessionState.ErrorLog()
        End Try
    End Sub

    ''' <summary>
    ''' Counts local processes with this executable's process name, including the current one, so a
    ''' count above one means another copy is running.
    ''' </summary>
    Public Function CheckInstance() As Boolean
        CheckInstance = False
        If Process.GetProcessesByName(Process.GetCurrentProcess().ProcessName).Length > 1 Then
            CheckInstance = True
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the working folder tree under AppPath. Setting and SS are deleted and recreated
    ''' empty on every start, while Samples, RTXBRL and their subfolders are only created when
    ''' missing. Errors are swallowed only for the Setting delete and the SS work; any other failure
    ''' propagates to StartupSequence's first catch.
    ''' </summary>
    Public Sub CreateFolderStructure()
        If Directory.Exists(AppPath & "Setting") Then
            Try
                Directory.Delete(AppPath & "Setting", True)
            Catch ex As Exception
            End Try
        End If
        If Not Directory.Exists(AppPath & "Samples") Then
            Dim DIT As DirectoryInfo = Directory.CreateDirectory(AppPath & "Samples")
        End If
        If Not Directory.Exists(AppPath & "RTXBRL") Then
            Dim DIT As DirectoryInfo = Directory.CreateDirectory(AppPath & "RTXBRL")
        End If
        If Not Directory.Exists(AppPath & "RTXBRL\ItemMasterFiles") Then
            Dim DIT As DirectoryInfo = Directory.CreateDirectory(AppPath & "RTXBRL\ItemMasterFiles")
        End If
        ' If the earlier delete of Setting failed, the folder still exists and is reused with its
        ' old contents.
        If Not Directory.Exists(AppPath & "Setting") Then
            Dim DIT As DirectoryInfo = Directory.CreateDirectory(AppPath & "Setting")
        End If
        If Not Directory.Exists(AppPath & "SS") Then
            Try
                Dim DIT As DirectoryInfo = Directory.CreateDirectory(AppPath & "SS")
            Catch ex As Exception
            End Try
        Else
            Try
                Directory.Delete(AppPath & "SS", True)
                Dim DIT As DirectoryInfo = Directory.CreateDirectory(AppPath & "SS")
            Catch ex As Exception
            End Try
        End If

        ' The sample subfolders differ only by sample set and language suffix; each is created
        ' only when missing, so an existing folder and its files are left as they are.
        If Not Directory.Exists(AppPath & "Samples\syn_sampleState_en") Then
            Dim DIT As DirectoryInfo = Directory.CreateDirectory(AppPath & "Samples\syn_sampleState_en")
        End If
        If Not Directory.Exists(AppPath & "Samples\na_sft_ca_en") Then
            Dim DIT As DirectoryInfo = Directory.CreateDirectory(AppPath & "Samples\na_sft_ca_en")
        End If
        If Not Directory.Exists(AppPath & "Samples\UL_English_2014") Then
            Dim DIT As DirectoryInfo = Directory.CreateDirectory(AppPath & "Samples\UL_English_2014")
        End If
        If Not Directory.Exists(AppPath & "Samples\UL_English_2015") Then
            Dim DIT As DirectoryInfo = Directory.CreateDirectory(AppPath & "Samples\UL_English_2015")
        End If
        If Not Directory.Exists(AppPath & "Samples\LA_English_2014") Then
            Dim DIT As DirectoryInfo = Directory.CreateDirectory(AppPath & "Samples\LA_English_2014")
        End If
        If Not Directory.Exists(AppPath & "Samples\LA_English_2015") Then
            Dim DIT As DirectoryInfo = Directory.CreateDirectory(AppPath & "Samples\LA_English_2015")
        End If
        If Not Directory.Exists(AppPath & "Samples\syn_sampleState_hi") Then
            Dim DIT As DirectoryInfo = Directory.CreateDirectory(AppPath & "Samples\syn_sampleState_hi")
        End If
        If Not Directory.Exists(AppPath & "Samples\syn_sampleState_or") Then
            Dim DIT As DirectoryInfo = Directory.CreateDirectory(AppPath & "Samples\syn_sampleState_or")
        End If
        If Not Directory.Exists(AppPath & "Samples\na_sft_ca_hi") Then
            Dim DIT As DirectoryInfo = Directory.CreateDirectory(AppPath & "Samples\na_sft_ca_hi")
        End If
        If Not Directory.Exists(AppPath & "Samples\na_sft_ca_or") Then
            Dim DIT As DirectoryInfo = Directory.CreateDirectory(AppPath & "Samples\na_sft_ca_or")
        End If
        If Not Directory.Exists(AppPath & "Samples\syn_sampleState_ta") Then
            Dim DIT As DirectoryInfo = Directory.CreateDirectory(AppPath & "Samples\syn_sampleState_ta")
        End If
        If Not Directory.Exists(AppPath & "Samples\na_sft_ca_ta") Then
            Dim DIT As DirectoryInfo = Directory.CreateDirectory(AppPath & "Samples\na_sft_ca_ta")
        End If
        If Not Directory.Exists(AppPath & "Samples\syn_sampleState_te") Then
            Dim DIT As DirectoryInfo = Directory.CreateDirectory(AppPath & "Samples\syn_sampleState_te")
        End If
        If Not Directory.Exists(AppPath & "Samples\na_sft_ca_te") Then
            Dim DIT As DirectoryInfo = Directory.CreateDirectory(AppPath & "Samples\na_sft_ca_te")
        End If
        If Not Directory.Exists(AppPath & "Samples\syn_sampleState_bn") Then
            Dim DIT As DirectoryInfo = Directory.CreateDirectory(AppPath & "Samples\syn_sampleState_bn")
        End If
    End Sub

End Class
